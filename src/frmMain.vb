' Main window of a gate-control program. It starts and shuts down the shared subsystems (log, key
' lock, database, camera, plate engine, two serial ports and three network ports), runs the timers
' that poll the devices, and turns each camera capture into an access decision. Device data
' arrives as text written into text boxes. Their TextChanged handlers wait for a terminating
' character pair, pass the whole frame to a protocol parser and then clear the box. A "SAVE"
' capture goes through the plate engine into lf_Access_Data, which classifies the plate, fills the
' record structures, updates the grid and panel, saves to the database, drives the barrier and the
' LED sign, and forwards the result to the network hosts. Form_Activated calls Form_Start once,
' and Form_Stop and Form_Reset reuse the same open and close steps.
Option Explicit On
Imports System.Threading
Public Class frmMain

    ''' <summary>
    ''' Upper-cased form name, used as the section tag on every log line this form writes.
    ''' </summary>
    Dim SectionName As String = String.Empty

    ''' <summary>
    ''' Set on the first Activated event so that the start-up sequence runs only once, even though
    ''' Activated fires every time the window regains focus.
    ''' </summary>
    Dim lbShow As Boolean = False

    ''' <summary>
    ''' Updates the on-screen clock once per second.
    ''' </summary>
    Public WithEvents FormTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Every 10 seconds asks the I/O board and the LED sign for status and arms AliveTimer. It
    ''' stays idle until Form_Start or Form_Reset starts it.
    ''' </summary>
    Public WithEvents CheckTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' One-shot timer. Alive_Timer stops it on every tick, so the health icons are refreshed once,
    ''' 3 seconds after each check.
    ''' </summary>
    Public WithEvents AliveTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Forces a garbage collection every 10 minutes.
    ''' </summary>
    Public WithEvents GCTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' When running, fires a "SAVE" capture every second. Form_Load leaves it stopped and this form
    ''' never starts it.
    ''' </summary>
    Public WithEvents AgingTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Requests a "LUMA" capture every 5 minutes in camera gain modes 1 and 2. It is restarted
    ''' after every SAVE capture, so the 5 minutes count from the last capture.
    ''' </summary>
    Public WithEvents AutoRawTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' One-shot timer that restores the idle sign text once an access message has been shown for
    ''' the configured number of seconds.
    ''' </summary>
    Public WithEvents LEDTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Shown in the notification area only while the main window is hidden by cmdTrayIcon.
    ''' </summary>
    Public WithEvents TrayIcon As NotifyIcon

    ''' <summary>
    ''' Builds every subsystem and timer but opens no connections. Connections are opened by
    ''' Form_Start on first activation.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SectionName = UCase(Me.Name)

        ' Log, AES and key lock are created outside the Try, so a failure in them escapes this
        ' handler unlogged. The log comes first so that every later step can write to it.
        Call gf_Log_Create()
        Call gf_Aes_Create()
        Call gf_USBLOCK_Create()
        Call gf_USBLOCK_Check()

        Try

            Call gf_Log_Keep(SectionName, "============================================================================================")
            Call gf_Log_Keep(SectionName, "시스템 로드를 실행하였습니다.")
            Call gf_Log_Keep(SectionName, "============================================================================================")

            Call gf_App_Create()
            Call gf_Code_Create()

            Call gf_Database_Create()

            Call gf_Image_Create()
            Call gf_Gate_Create()
            Call gf_Display_Create()
            Call gf_Camera_Create()
            Call gf_Engine_Create()

            ' Ports are addressed by index. In this form, serial 1 carries the I/O board
            ' (gf_EPLSIOB_*) and serial 2 the LED sign (gf_EPLSLED_*). Network 1 and 2 are the
            ' hosts fed by gf_EPLSLPR_*, and network 3 is parsed by gf_EPLSLIO_RX.
            Call gf_ComPort_Create(1)
            Call gf_ComPort_Create(2)

            Call gf_LanPort_Create(1)
            Call gf_LanPort_Create(2)
            Call gf_LanPort_Create(3)

            Call Form_Title()

            ' Only FormTimer and GCTimer start here. CheckTimer and AliveTimer wait for
            ' Form_Start, so no status polling happens before the ports are open.
            FormTimer = New System.Windows.Forms.Timer()
            FormTimer.Interval = 1000
            FormTimer.Start()

            CheckTimer = New System.Windows.Forms.Timer()
            CheckTimer.Interval = 10000
            CheckTimer.Stop()

            AliveTimer = New System.Windows.Forms.Timer()
            AliveTimer.Interval = 3000
            AliveTimer.Stop()

            GCTimer = New System.Windows.Forms.Timer()
            GCTimer.Interval = 600000
            GCTimer.Start()

            AgingTimer = New System.Windows.Forms.Timer()
            AgingTimer.Interval = 1000
            AgingTimer.Stop()

            LEDTimer = New System.Windows.Forms.Timer()
            ' Seconds are converted to milliseconds, with 8 seconds as the fallback. For example,
            ' gnLEDShowTime 5 gives 5000 and 0 gives 8000. f_Access_Display applies the same rule
            ' again before each use.
            LEDTimer.Interval = IIf(gnLEDShowTime > 0, gnLEDShowTime * 1000, 8000)
            LEDTimer.Stop()

            AutoRawTimer = New System.Windows.Forms.Timer()
            AutoRawTimer.Interval = 300000
            AutoRawTimer.Stop()

            ' The tray icon takes the form's icon and title. It stays invisible until the window
            ' is sent to the tray.
            TrayIcon = New NotifyIcon()
            TrayIcon.Icon = Me.Icon
            TrayIcon.Text = Me.Text

            Call gf_Log_Keep(SectionName, "시스템 로드에 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "시스템 로드에 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub


    ''' <summary>
    ''' A modal exit dialog decides the outcome through the global gbAppExit. If the flag is still
    ''' False afterwards, the close is cancelled and nothing is disposed.
    ''' </summary>
    Private Sub Form_Closing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            Call gf_Log_Keep(SectionName, "============================================================================================")
            Call gf_Log_Keep(SectionName, "시스템 닫기를 시도하였습니다.")
            Call gf_Log_Keep(SectionName, "============================================================================================")

            With frmSystemExit
                ' Centres the dialog on this form. For example, with this form at Left 100 and
                ' Width 1000 and a dialog 400 wide: 100 + 500 - 200 = 400.
                .Left = CInt(Me.Left + (Me.Width / 2.0) - (.Width / 2.0))
                .Top = CInt(Me.Top + (Me.Height / 2.0) - (.Height / 2.0))
                .ShowDialog()
            End With

            If Not gbAppExit Then
                e.Cancel = True
                Call gf_Log_Keep(SectionName, "시스템 닫기를 취소하였습니다.")
                Exit Sub
            End If

            Call gf_Log_Keep(SectionName, "============================================================================================")
            Call gf_Log_Keep(SectionName, "시스템 닫기를 실행하였습니다.")
            Call gf_Log_Keep(SectionName, "============================================================================================")

            ' Teardown follows the same subsystem order as Form_Load, then disposes the timers so
            ' that no tick can reach a disposed port.
            Call gf_Aes_Dispose()
            Call gf_USBLOCK_Dispose()

            Call gf_App_Dispose()
            Call gf_Code_Dispose()

            Call gf_Database_Dispose()

            Call gf_Image_Dispose()
            Call gf_Gate_Dispose()
            Call gf_Display_Dispose()
            Call gf_Camera_Dispose()
            Call gf_Engine_Dispose()

            Call gf_ComPort_Dispose(1)
            Call gf_ComPort_Dispose(2)

            Call gf_LanPort_Dispose(1)
            Call gf_LanPort_Dispose(2)
            Call gf_LanPort_Dispose(3)

            FormTimer.Dispose()
            CheckTimer.Dispose()
            AliveTimer.Dispose()
            GCTimer.Dispose()
            AgingTimer.Dispose()
            LEDTimer.Dispose()
            AutoRawTimer.Dispose()

            GC.Collect()

            Call gf_Log_Keep(SectionName, "시스템 닫기에 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "시스템 닫기에 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    Private Sub Form_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

        ' Activated fires on every focus change, so only the first activation starts the system.
        If lbShow Then Exit Sub
        lbShow = True

        Try

            Call gf_Log_Keep(SectionName, "============================================================================================")
            Call gf_Log_Keep(SectionName, "시스템 활성화를 실행하였습니다.")
            Call gf_Log_Keep(SectionName, "============================================================================================")

            ' Form_Start runs in Finally, so the devices start even if opening the database
            ' throws. Form_Start also calls gf_Database_Open itself.
            Call gf_Database_Open()

            Call gf_Log_Keep(SectionName, "시스템 활성화에 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "시스템 활성화에 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")


        Finally

            Call Form_Start()

        End Try

    End Sub

    ''' <summary>
    ''' Sets the window title to description and version, and the header label to that title
    ''' followed by the gate name and mode in brackets, e.g. "Desc 1.0 - [Gate] [Mode]". Errors are
    ''' swallowed silently.
    ''' </summary>
    Public Sub Form_Title()

        Try

            Me.Text = gsAppDesc & Space(1) & gsAppVers
            labTitle.Text = Me.Text & " - [" & gsGateName & "]" & Space(1) & "[" & gsGateModeName & "]"

        Catch objError As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens every connection in dependency order. The camera is opened and capturing before its
    ''' gain is set and triggering begins. The ports are open before status requests are sent over
    ''' them. The check cycle starts last.
    ''' </summary>
    Public Sub Form_Start()

        Try

            Call gf_Log_Keep(SectionName, "============================================================================================")
            Call gf_Log_Keep(SectionName, "시스템 시작을 실행하였습니다.")
            Call gf_Log_Keep(SectionName, "============================================================================================")

            ' Device code and description come from entry 1 of gsCodeDevices, split by the gf_Str
            ' helpers.
            gsDeviceCode = gf_Str_StrToCode(gsCodeDevices(1))
            gsDeviceName = gf_Str_StrToDesc(gsCodeDevices(1))

            Call gf_Database_Open()

            Call CameraPort.CameraOpen()
            Call CameraPort.CameraCapture()

            ' Gain modes 1 and 2 restart AutoRawTimer, and Stop before Start resets the countdown
            ' to a full 5 minutes. Mode 3 stops it, and any other value leaves it unchanged.
            Select Case CameraPort.GainMode
                Case 1
                    AutoRawTimer.Stop()
                    AutoRawTimer.Start()
                Case 2
                    AutoRawTimer.Stop()
                    AutoRawTimer.Start()
                Case 3
                    AutoRawTimer.Stop()
            End Select

            ' Modes 1 and 2 both apply the manual gain once at start. Mode 3 applies nothing.
            Select Case CameraPort.GainMode
                Case 1
                    Call gf_Camera_ManualRaw()
                Case 2
                    Call gf_Camera_ManualRaw()
                Case 3
            End Select

            Call CameraPort.CameraTriggerStart()

            Call ComPort(1).PortOpen()
            Call ComPort(2).PortOpen()

            Call LanPort(1).PortOpen()
            Call LanPort(2).PortOpen()
            Call LanPort(3).PortOpen()

            ' First status requests go to I/O board device 1 and LED device 2, before the sign is
            ' powered on and configured.
            Call gf_EPLSIOB_TX_Status(1)
            Call gf_EPLSLED_TX_Status(2)

            Call gf_EPLSLED_TX_PowerOn(2)
            Call gf_EPLSLED_TX_Setting(2)

            ' Puts the idle text on the sign.
            Call gf_Display_Keep()

            ' Restarting CheckTimer resets its 10-second countdown. The direct Check_Timer call
            ' runs the first check now, and that check arms AliveTimer to paint the icons 3
            ' seconds later.
            AliveTimer.Stop()
            CheckTimer.Stop()
            CheckTimer.Start()

            Call Check_Timer(Nothing, EventArgs.Empty)

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "시스템 시작에 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    ''' <summary>
    ''' Closes the database, camera and ports without disposing them, so Form_Start or Form_Reset
    ''' can reopen them.
    ''' </summary>
    Public Sub Form_Stop()

        Try

            Call gf_Log_Keep(SectionName, "============================================================================================")
            Call gf_Log_Keep(SectionName, "시스템 정지를 실행하였습니다.")
            Call gf_Log_Keep(SectionName, "============================================================================================")

            Call gf_Database_Close()

            Call CameraPort.CameraTriggerStop()
            Call CameraPort.CameraClose()

            ' The sign is powered off while serial port 2, which carries it, is still open.
            Call gf_EPLSLED_TX_PowerOff(2)

            Call ComPort(1).PortClose()
            Call ComPort(2).PortClose()

            Call LanPort(1).PortClose()
            Call LanPort(2).PortClose()
            Call LanPort(3).PortClose()

            CheckTimer.Stop()
            AliveTimer.Stop()

            ' Called directly so the icons are repainted after everything is closed. It still
            ' returns early when gbAppSet is True.
            Call Alive_Timer(Nothing, EventArgs.Empty)

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "시스템 정지에 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    ''' <summary>
    ''' Reloads the title, then closes and reopens each connection in turn, so new settings take
    ''' effect without restarting the program. Each port is closed before it is reopened.
    ''' </summary>
    Public Sub Form_Reset()

        Try

            Call gf_Log_Keep(SectionName, "============================================================================================")
            Call gf_Log_Keep(SectionName, "시스템 초기화를 실행하였습니다.")
            Call gf_Log_Keep(SectionName, "============================================================================================")

            Call Form_Title()

            Call gf_Database_Close()
            Call gf_Database_Open()

            Call ComPort(1).PortClose()
            Call ComPort(2).PortClose()
            Call ComPort(1).PortOpen()
            Call ComPort(2).PortOpen()

            Call LanPort(1).PortClose()
            Call LanPort(2).PortClose()
            Call LanPort(3).PortClose()

            Call LanPort(1).PortOpen()
            Call LanPort(2).PortOpen()
            Call LanPort(3).PortOpen()

            Call gf_EPLSLED_TX_PowerOn(2)
            Call gf_Display_Keep()

            Call CameraPort.CameraTriggerStop()
            Call CameraPort.CameraClose()
            Call CameraPort.CameraOpen()
            Call CameraPort.CameraCapture()

            Select Case CameraPort.GainMode
                Case 1
                    AutoRawTimer.Stop()
                    AutoRawTimer.Start()
                Case 2
                    AutoRawTimer.Stop()
                    AutoRawTimer.Start()
                Case 3
                    AutoRawTimer.Stop()
            End Select

            Select Case CameraPort.GainMode
                Case 1
                    Call gf_Camera_ManualRaw()
                Case 2
                    Call gf_Camera_ManualRaw()
                Case 3
            End Select

            Call CameraPort.CameraTriggerStart()

            ' The brightness labels are refreshed here because a camera restart can change them.
            labLuma.Text = "명암 : " & CameraPort.Luma.ToString
            labGainRaw.Text = "밝기 : " & CameraPort.GainRaw.ToString
            labExposureTimeRaw.Text = "셔터 : " & CameraPort.ExposureTimeRaw.ToString
            labWeather.Text = "날씨 : " & CameraPort.WeatherDesc.ToString

            ' Same check-cycle restart as in Form_Start.
            AliveTimer.Stop()
            CheckTimer.Stop()
            CheckTimer.Start()

            Call Check_Timer(Nothing, EventArgs.Empty)

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "시스템 초기화에 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    Private Sub Form_Timer(sender As Object, e As EventArgs) Handles FormTimer.Tick

        Try

            labTimer.Text = Format(Now(), "yyyy-MM-dd HH:mm:ss")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "폼화면 타이머 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try


    End Sub

    ''' <summary>
    ''' Periodic device check. While gbAppSet is True it does nothing, and that includes the direct
    ''' calls from Form_Start and Form_Reset.
    ''' </summary>
    Private Sub Check_Timer(sender As Object, e As EventArgs) Handles CheckTimer.Tick

        If gbAppSet Then Exit Sub

        Try

            Call gf_Log_Keep(SectionName, "폼체크 타이머 실행하였습니다.")

            ' The status replies come back through the TextChanged handlers. AliveTimer then
            ' evaluates the connections 3 seconds after these requests.
            Call gf_EPLSIOB_TX_Status(1)
            Call gf_EPLSLED_TX_Status(2)

            AliveTimer.Stop()
            ' Stop then Start resets AliveTimer to a full 3 seconds even if it was already
            ' running.
            AliveTimer.Start()

            Call gf_Log_Keep(SectionName, "폼체크 타이머 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "폼체크 타이머 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    Private Sub Alive_Timer(sender As Object, e As EventArgs) Handles AliveTimer.Tick

        ' Stopping first makes this timer one-shot. It stays stopped even when the gbAppSet check
        ' returns early.
        AliveTimer.Stop()

        If gbAppSet Then Exit Sub

        Try

            Call gf_Log_Keep(SectionName, "폼상태 타이머 실행하였습니다.")

            ' picIco4 and picIco5 are the good and bad images copied into each status icon. A
            ' failed database check also triggers a reconnect attempt.
            If gf_Database_Check() Then
                picDB.Image = picIco4.Image
            Else
                picDB.Image = picIco5.Image
                Call gf_Database_Open()
            End If

            ' Serial ports 1 and 2 paint the I/O board and LED icons.
            Call gf_ComPort_SetAlive(1, picIOB)
            Call gf_ComPort_SetAlive(2, picLED)

            ' When gf_LanPort_NullCheck(3) is true, network port 3 repaints the same two icons.
            ' Because this runs after the serial calls, its result replaces theirs.
            If gf_LanPort_NullCheck(3) Then
                Call gf_LanPort_SetAlive(3, picIOB, True)
                Call gf_LanPort_SetAlive(3, picLED, True)
            End If

            Call gf_LanPort_SetAlive(1, picHost1, False)
            Call gf_LanPort_SetAlive(2, picHost2, False)

            ' A camera that reports no status goes through the same full restart and gain sequence
            ' as Form_Start.
            If CameraPort.CameraStatus() Then
                picCAM.Image = picIco4.Image
            Else

                picCAM.Image = picIco5.Image
                Call CameraPort.CameraTriggerStop()
                Call CameraPort.CameraClose()
                Call CameraPort.CameraOpen()
                Call CameraPort.CameraCapture()

                Select Case CameraPort.GainMode
                    Case 1
                        AutoRawTimer.Stop()
                        AutoRawTimer.Start()
                    Case 2
                        AutoRawTimer.Stop()
                        AutoRawTimer.Start()
                    Case 3
                        AutoRawTimer.Stop()
                End Select

                Select Case CameraPort.GainMode
                    Case 1
                        Call gf_Camera_ManualRaw()
                    Case 2
                        Call gf_Camera_ManualRaw()
                    Case 3
                End Select

                Call CameraPort.CameraTriggerStart()

            End If

            ' Labels show the camera's current luma, gain, exposure and weather values.
            labLuma.Text = "명암 : " & CameraPort.Luma.ToString
            labGainRaw.Text = "밝기 : " & CameraPort.GainRaw.ToString
            labExposureTimeRaw.Text = "셔터 : " & CameraPort.ExposureTimeRaw.ToString
            labWeather.Text = "날씨 : " & CameraPort.WeatherDesc.ToString

            Call gf_Log_Keep(SectionName, "폼상태 타이머 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "폼상태 타이머 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try


    End Sub

    ''' <summary>
    ''' Forced collection every 10 minutes. Failures are only logged.
    ''' </summary>
    Private Sub GCTimer_Timer(sender As Object, e As EventArgs) Handles GCTimer.Tick

        Try

            Call gf_Log_Keep(SectionName, "가비지 타이머 실행하였습니다.")

            GC.Collect()

            Call gf_Log_Keep(SectionName, "가비지 타이머 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "가비지 타이머 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    ''' <summary>
    ''' Aging test capture. It is skipped while gbAppSet is True.
    ''' </summary>
    Private Sub Aging_Timer(sender As Object, e As EventArgs) Handles AgingTimer.Tick

        If gbAppSet Then Exit Sub

        Try

            Call gf_Log_Keep(SectionName, "에이징 타이머 실행하였습니다.")

            ' Sets the Grab word first and then sends a loop pulse to I/O board device 1. "SAVE",
            ' "LUMA" and "STOP" are the same words txtCamera_TextChanged dispatches on.
            CameraPort.Grab = "SAVE"

            Call gf_EPLSIOB_TX_Loop(1, 1, 0)

            Call gf_Log_Keep(SectionName, "에이징 타이머 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "에이징 타이머 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    ''' <summary>
    ''' Returns the sign to its idle text and stops itself, so it runs once per access message.
    ''' </summary>
    Private Sub LED_Timer(sender As Object, e As EventArgs) Handles LEDTimer.Tick

        Try

            Call gf_Log_Keep(SectionName, "전광판 타이머 실행하였습니다.")

            Call gf_Display_Keep()

            LEDTimer.Stop()

            Call gf_Log_Keep(SectionName, "전광판 타이머 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "전광판 타이머 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    ''' <summary>
    ''' Periodic brightness capture with Grab "LUMA". It is started only in gain modes 1 and 2.
    ''' </summary>
    Private Sub AutoRaw_Timer(sender As Object, e As EventArgs) Handles AutoRawTimer.Tick

        Try

            Call gf_Log_Keep(SectionName, "자동 밝기 타이머 실행하였습니다.")

            CameraPort.Grab = "LUMA"

            Call gf_EPLSIOB_TX_Loop(1, 1, 0)

            Call gf_Log_Keep(SectionName, "자동 밝기 타이머 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "자동 밝기 타이머 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    ''' <summary>
    ''' Manual version of the brightness capture. It writes the same log lines as AutoRaw_Timer.
    ''' </summary>
    Private Sub cmdGainCheck_Click(sender As Object, e As EventArgs) Handles cmdGainCheck.Click

        Try

            Call gf_Log_Keep(SectionName, "자동 밝기 타이머 실행하였습니다.")

            CameraPort.Grab = "LUMA"

            Call gf_EPLSIOB_TX_Loop(1, 1, 0)

            Call gf_Log_Keep(SectionName, "자동 밝기 타이머 성공하였습니다.")

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "자동 밝기 타이머 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    ''' <summary>
    ''' Non-modal, owned by this form, and centred the same way as the exit dialog.
    ''' </summary>
    Private Sub cmdLock_Click(sender As Object, e As EventArgs) Handles cmdLock.Click

        With frmSystemLock
            .Left = CInt(Me.Left + (Me.Width / 2.0) - (.Width / 2.0))
            .Top = CInt(Me.Top + (Me.Height / 2.0) - (.Height / 2.0))
            .Show(Me)
        End With

    End Sub

    ''' <summary>
    ''' Hides the window and shows the tray icon. Double-clicking the icon reverses this.
    ''' </summary>
    Private Sub cmdTrayIcon_Click(sender As Object, e As EventArgs) Handles cmdTrayIcon.Click

        TrayIcon.Visible = True

        Me.Visible = False

    End Sub

    Private Sub TrayIcon_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseDoubleClick

        TrayIcon.Visible = False

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Records where a drag starts and arms PlateMouseSw, which MouseUp requires.
    ''' </summary>
    Private Sub picCamera_MouseDown(sender As Object, e As MouseEventArgs) Handles picCamera.MouseDown

        Try

            PlateMouseDw.X = e.X
            PlateMouseDw.Y = e.Y
            PlateMouseSw = True

        Catch objError As Exception

        End Try

    End Sub

    Private Sub picCamera_MouseUp(sender As Object, e As MouseEventArgs) Handles picCamera.MouseUp

        Try

            ' The drag is accepted only while gbAppLock is True and after a MouseDown on this
            ' picture.
            If Not gbAppLock Then Exit Sub
            If Not PlateMouseSw Then Exit Sub

            PlateMouseSw = False
            PlateMouseUp.X = e.X
            PlateMouseUp.Y = e.Y

            ' Rejects drags that go left or up, or that are under 50 pixels in either direction,
            ' and rejects them when no plate image file is set. For example, dragging from (10,20)
            ' to (110,90) gives 100 by 70, so it passes.
            If PlateMouseDw.X > PlateMouseUp.X Then Exit Sub
            If PlateMouseDw.Y > PlateMouseUp.Y Then Exit Sub
            If (PlateMouseUp.X - PlateMouseDw.X) < 50 Then Exit Sub
            If (PlateMouseUp.Y - PlateMouseDw.Y) < 50 Then Exit Sub
            If Len(gsPlateFilePath) < 1 Then Exit Sub

            ' Coordinates are doubled before being stored. The drag above becomes Left 20, Top 40,
            ' Right 220, Bottom 180. The area is then saved to the engine and the image is shown
            ' again.
            gnPlateRange = 1
            grPlateArea.Left = PlateMouseDw.X * 2
            grPlateArea.Top = PlateMouseDw.Y * 2
            grPlateArea.Right = PlateMouseUp.X * 2
            grPlateArea.Bottom = PlateMouseUp.Y * 2

            Call gf_Engine_Save()

            Call gf_Engine_FileShow()

        Catch objError As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Raises the barrier through I/O board device 1. The 300 ms sleep blocks the UI thread before
    ''' the sign shows "UP".
    ''' </summary>
    Private Sub cmdGateUp_Click(sender As Object, e As EventArgs) Handles cmdGateUp.Click

        Call gf_EPLSIOB_TX_GateUp(1, 2)

        Thread.Sleep(300)

        Call gf_Display_Show("UP")

    End Sub

    ''' <summary>
    ''' Lowers the barrier, then shows "DW" on the sign after the same 300 ms pause.
    ''' </summary>
    Private Sub cmdGateDown_Click(sender As Object, e As EventArgs) Handles cmdGateDown.Click

        Call gf_EPLSIOB_TX_GateDown(1, 2)

        Thread.Sleep(300)

        Call gf_Display_Show("DW")

    End Sub

    ''' <summary>
    ''' Manual capture. It sets Grab to "SAVE" and pulses the loop input, just as an aging tick
    ''' does.
    ''' </summary>
    Private Sub cmdLoop_Click(sender As Object, e As EventArgs) Handles cmdLoop.Click

        CameraPort.Grab = "SAVE"

        Call gf_EPLSIOB_TX_Loop(1, 1, 0)

    End Sub

    Private Sub cmdEngine_Click(sender As Object, e As EventArgs) Handles cmdEngine.Click

        Call gf_Engine_FileOpen()

    End Sub

    ''' <summary>
    ''' Keeps one instance of the window. The first click centres and shows it, and later clicks
    ''' only focus it. The next three buttons work the same way.
    ''' </summary>
    Private Sub cmdMonthly_Click(sender As Object, e As EventArgs) Handles cmdMonthly.Click

        With frmSystemMonthly
            If Not .Visible Then
                .Left = CInt(Me.Left + (Me.Width / 2.0) - (.Width / 2.0))
                .Top = CInt(Me.Top + (Me.Height / 2.0) - (.Height / 2.0))
                .Show(Me)
            Else
                .Focus()
            End If
        End With

    End Sub

    Private Sub cmdRetail_Click(sender As Object, e As EventArgs) Handles cmdRetail.Click

        With frmSystemRetail
            If Not .Visible Then
                .Left = CInt(Me.Left + (Me.Width / 2.0) - (.Width / 2.0))
                .Top = CInt(Me.Top + (Me.Height / 2.0) - (.Height / 2.0))
                .Show(Me)
            Else
                .Focus()
            End If
        End With

    End Sub

    Private Sub cmdHistory_Click(sender As Object, e As EventArgs) Handles cmdHistory.Click

        With frmSystemHistory
            If Not .Visible Then
                .Left = CInt(Me.Left + (Me.Width / 2.0) - (.Width / 2.0))
                .Top = CInt(Me.Top + (Me.Height / 2.0) - (.Height / 2.0))
                .Show(Me)
            Else
                .Focus()
            End If
        End With

    End Sub

    Private Sub cmdSettings_Click(sender As Object, e As EventArgs) Handles cmdSettings.Click

        With frmSystemSettings
            If Not .Visible Then
                .Left = CInt(Me.Left + (Me.Width / 2.0) - (.Width / 2.0))
                .Top = CInt(Me.Top + (Me.Height / 2.0) - (.Height / 2.0))
                .Show(Me)
            Else
                .Focus()
            End If
        End With

    End Sub

    Private Sub cmdLogView_Click(sender As Object, e As EventArgs) Handles cmdLogView.Click

        Call gf_Log_View()

    End Sub

    Private Sub cmdLogClear_Click(sender As Object, e As EventArgs) Handles cmdLogClear.Click

        Call gf_Log_Clear()

    End Sub

    ''' <summary>
    ''' With no item selected, SelectedItem is Nothing and ToString throws. The exception is
    ''' swallowed.
    ''' </summary>
    Private Sub lstLog_DoubleClick(sender As Object, e As EventArgs) Handles lstLog.DoubleClick

        Try

            MessageBox.Show(lstLog.SelectedItem.ToString)

        Catch objError As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Accumulates serial port 1 text until a frame is complete, then hands it to the I/O board
    ''' parser.
    ''' </summary>
    Private Sub txtComport1_TextChanged(sender As Object, e As EventArgs) Handles txtComport1.TextChanged

        Dim lnDevice As Integer
        Dim lsArg As String
        Dim lsCheck As String

        lnDevice = 1

        lsArg = CType(sender, TextBox).Text

        ' Clearing the box at the end raises TextChanged again with empty text, and this check
        ' ends that second call.
        If lsArg.Length < 1 Then Exit Sub

        Try

            ' Mid is 1-based. With 10 characters it starts at 8 and takes 2, which are the two
            ' characters before the final one. Text of 1 or 2 characters gives a start below 1,
            ' which throws, and the text is then logged and cleared.
            lsCheck = Mid(lsArg, lsArg.Length - 2, 2)

            If lsCheck = "03" Then
                Call gf_EPLSIOB_RX(lnDevice, lsArg)
            Else
                ' An incomplete frame exits inside the Try, so the clear below is skipped and the
                ' text keeps accumulating.
                Exit Sub
            End If

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "COM포트 1번 수신중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

        CType(sender, TextBox).Text = String.Empty

    End Sub

    ''' <summary>
    ''' Serial port 2 frames for the LED parser, complete when the five characters before the last
    ''' one read "10 03".
    ''' </summary>
    Private Sub txtComport2_TextChanged(sender As Object, e As EventArgs) Handles txtComport2.TextChanged

        Dim lnDevice As Integer
        Dim lsArg As String
        Dim lsCheck As String

        lnDevice = 2

        lsArg = CType(sender, TextBox).Text

        If lsArg.Length < 1 Then Exit Sub

        Try

            ' With 12 characters Mid starts at 7 and takes 5, which are positions 7 to 11.
            lsCheck = Mid(lsArg, lsArg.Length - 5, 5)

            If lsCheck = "10 03" Then
                Call gf_EPLSLED_RX(lnDevice, lsArg)
            Else
                Exit Sub
            End If

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "COM포트 2번 수신중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

        CType(sender, TextBox).Text = String.Empty

    End Sub

    ''' <summary>
    ''' Network port 1 frames for the host parser. The port's RXData is emptied on every change, not
    ''' only on complete frames.
    ''' </summary>
    Private Sub txtLanport1_TextChanged(sender As Object, e As EventArgs) Handles txtLanport1.TextChanged

        Dim lnDevice As Integer
        Dim lsArg As String
        Dim lsCheck As String

        lnDevice = 1

        lsArg = CType(sender, TextBox).Text

        If lsArg.Length < 1 Then Exit Sub

        Try

            LanPort(lnDevice).RXData = String.Empty

            lsCheck = Mid(lsArg, lsArg.Length - 2, 2)

            If lsCheck = "03" Then
                Call gf_EPLSLPR_RX(lnDevice, lsArg)
            Else
                Exit Sub
            End If

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "LAN포트 1번 수신중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

        CType(sender, TextBox).Text = String.Empty

    End Sub

    ''' <summary>
    ''' Same as network port 1, for host port 2.
    ''' </summary>
    Private Sub txtLanport2_TextChanged(sender As Object, e As EventArgs) Handles txtLanport2.TextChanged

        Dim lnDevice As Integer
        Dim lsArg As String
        Dim lsCheck As String

        lnDevice = 2

        lsArg = CType(sender, TextBox).Text

        If lsArg.Length < 1 Then Exit Sub

        Try

            LanPort(lnDevice).RXData = String.Empty

            lsCheck = Mid(lsArg, lsArg.Length - 2, 2)

            If lsCheck = "03" Then
                Call gf_EPLSLPR_RX(lnDevice, lsArg)
            Else
                Exit Sub
            End If

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "LAN포트 2번 수신중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

        CType(sender, TextBox).Text = String.Empty

    End Sub

    ''' <summary>
    ''' Network port 3 frames go to gf_EPLSLIO_RX. Unlike ports 1 and 2, RXData is not emptied here.
    ''' </summary>
    Private Sub txtLanport3_TextChanged(sender As Object, e As EventArgs) Handles txtLanport3.TextChanged

        Dim lnDevice As Integer
        Dim lsArg As String
        Dim lsCheck As String

        lnDevice = 3

        lsArg = CType(sender, TextBox).Text

        If lsArg.Length < 1 Then Exit Sub

        Try

            lsCheck = Mid(lsArg, lsArg.Length - 2, 2)

            If lsCheck = "03" Then
                Call gf_EPLSLIO_RX(lnDevice, lsArg)
            Else
                Exit Sub
            End If

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "LAN포트 3번 수신중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

        CType(sender, TextBox).Text = String.Empty

    End Sub

    ''' <summary>
    ''' Dispatches on the word written into the camera text box. Any other text is left in place
    ''' untouched.
    ''' </summary>
    Private Sub txtCamera_TextChanged(sender As Object, e As EventArgs) Handles txtCamera.TextChanged

        Dim lbPlateCheck As Boolean

        Try

            lbPlateCheck = False

            Select Case CType(sender, TextBox).Text

                ' "STOP" only clears the box.
                Case "STOP"

                    CType(sender, TextBox).Text = String.Empty

                ' Brightness pass: the gain step for mode 1 or mode 2 sets lbPlateCheck.
                Case "LUMA"

                    Call gf_Camera_LumaAuto()

                    If CameraPort.GainMode = 1 Then
                        lbPlateCheck = gf_Camera_AutoRaw()
                    End If

                    If CameraPort.GainMode = 2 Then
                        lbPlateCheck = gf_Camera_ManualRaw()
                    End If

                    CType(sender, TextBox).Text = String.Empty

                Case "SAVE"

                    ' Without the key lock flag the capture is only logged and the box keeps
                    ' "SAVE".
                    If Not USB_LOCK_Flag Then
                        Call gf_Log_Keep(SectionName, "지정된 키락을 꼽으세요. - (주)예제시스템")
                        Exit Sub
                    End If

                    Call gf_Camera_LumaAuto()

                    ' Order matters: clear the engine, take the new image path, run OCR, save,
                    ' then show. gsPlateFilePath set here is also what the mouse-drag area needs.
                    Call gf_Engine_Clear()

                    gsPlateFilePath = CameraPort.FilePath

                    Call gf_Engine_FileOCR()

                    Call gf_Engine_FileSave()

                    Call gf_Engine_FileShow()

                    gsPlateDesc = ""
                    ' One log line collects gain, exposure, OCR result, timings and plate size for
                    ' this capture.
                    gsPlateDesc = gsPlateDesc & "(밝기: " & CameraPort.GainRaw & " / 셔터: " & CameraPort.ExposureTimeAbs & ")" & Space(1)
                    gsPlateDesc = gsPlateDesc & "(결과: " & gnPlateResult.ToString & " / " & gsPlateResult.ToString & ")" & Space(1)
                    gsPlateDesc = gsPlateDesc & "(속도: " & gnPlateTime & "ms / " & CameraPort.Watch & "ms)" & Space(1)
                    gsPlateDesc = gsPlateDesc & "(크기: " & gnPlateWidth & " / " & gnPlateHeight & " pixel)" & Space(1)

                    Call gf_Log_Keep(SectionName, gsPlateDesc & "(파일: " & gsPlateFilePath & ")")

                    ' Passes CameraPort.Grab. In lf_Access_Data only "SHOW" suppresses saving,
                    ' gate and sign output.
                    Call lf_Access_Data(CameraPort.Grab)

                    ' A capture postpones the next automatic brightness pass by a full 5 minutes,
                    ' then adjusts the gain for the current mode.
                    If CameraPort.GainMode = 1 Then

                        AutoRawTimer.Stop()
                        AutoRawTimer.Start()

                        lbPlateCheck = gf_Camera_AutoRaw()
                    End If

                    If CameraPort.GainMode = 2 Then

                        AutoRawTimer.Stop()
                        AutoRawTimer.Start()

                        lbPlateCheck = gf_Camera_ManualRaw()
                    End If

                    CType(sender, TextBox).Text = String.Empty

                Case Else
                    Exit Sub

            End Select

            ' If the gain step returned True, one more capture is requested with Grab "STOP",
            ' whose result only clears the box.
            If lbPlateCheck Then
                CameraPort.Grab = "STOP"
                Call gf_EPLSIOB_TX_Loop(1, 1, 0)
            End If

            labLuma.Text = "명암 : " & CameraPort.Luma.ToString
            labGainRaw.Text = "밝기 : " & CameraPort.GainRaw.ToString
            labExposureTimeRaw.Text = "셔터 : " & CameraPort.ExposureTimeRaw.ToString
            labWeather.Text = "날씨 : " & CameraPort.WeatherDesc.ToString

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "카메라 수신중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")

        End Try

    End Sub

    ''' <summary>
    ''' Classifies the current plate, updates the grid and panel, and, unless asArg is "SHOW", saves
    ''' the records, drives the barrier and the sign, and sends the event to the hosts. Returns
    ''' False if any save fails or an exception occurs.
    ''' </summary>
    Public Function lf_Access_Data(ByVal asArg As String) As Boolean

        ' Each access event pushes the next status check a full 10 seconds away and cancels a
        ' pending icon refresh.
        AliveTimer.Stop()
        CheckTimer.Stop()
        CheckTimer.Start()

        Try

            Dim lbNotRegist As Boolean = False
            Dim lbNotRead As Boolean = False
            Dim lbRegist As Boolean = False
            Dim lbReject As Boolean = False

            ' The four record structures are cleared so that no field from the previous event
            ' survives.
            Call gf_DB_Un_Car_Clear()
            Call gf_DB_Fix_Car_Clear()
            Call gf_DB_Fix_Car_List_Clear()
            Call gf_DB_Gate_Log_Clear()

            ' Initial class: plate ID "0000" means not read, and anything else means not
            ' registered until the lookup below finds it.
            If gsPlateID = "0000" Then
                lbNotRead = True
            Else
                lbNotRegist = True
            End If

            If gf_Fix_Car_Find(gsPlateID, gsPlateNo, gnPlateMode) Then
                lbRegist = True
            End If

            Dim lsRejectDesc As String = String.Empty
            Dim lsGateCode As String
            Dim lsWeekName As String
            Dim lsClassID As String
            Dim lsClassName As String
            Dim lsIOCheck As String
            Dim lsDateTime As String
            Dim lsDateKey As String
            Dim lsState As String

            ' CInt drops leading zeros, so gate code "03" is searched as "3" in the car's gate
            ' list.
            lsGateCode = CInt(gsGateCode).ToString
            lsWeekName = gf_Date_NowWeekName()

            ' Each failed rule overwrites lsRejectDesc, so the last failure wins. A car that is
            ' both out of period and on a banned weekday is recorded as "요일제위반".
            If lbRegist Then

                ' The use flag must equal "F" for the car to pass this rule.
                If T_FIX_CAR.DATA_USE <> "F" Then
                    lbReject = True
                    lsRejectDesc = "사용정지"
                End If

                If Not gf_Date_NowDateCheck(T_FIX_CAR.DATA_START_DAY, T_FIX_CAR.DATA_END_DAY) Then
                    lbReject = True
                    lsRejectDesc = "기간초과"
                End If

                If Not gf_Str_StrToFind(T_FIX_CAR.DATA_GATE_SEL, lsGateCode) Then
                    lbReject = True
                    lsRejectDesc = "출입문제한"
                End If

                If Not gf_Str_StrToFind(T_FIX_CAR.DATA_WEEK, lsWeekName) Then
                    lbReject = True
                    lsRejectDesc = "요일제위반"
                End If

            End If

            ' After these two steps exactly one flag is True. Reject clears all the others, Regist
            ' clears the two unknown states, and otherwise only one of NotRead and NotRegist was
            ' set. This makes the order of the Select Case True branches irrelevant.
            If lbRegist Then
                lbNotRead = False
                lbNotRegist = False
            End If

            If lbReject Then
                lbNotRead = False
                lbNotRegist = False
                lbRegist = False
            End If

            lsClassID = String.Empty
            lsClassName = String.Empty

            ' Class IDs: "00" not registered, "01" not read, "02" registered, "03" rejected. Each
            ' name is taken from the matching gsCodeClass entry.
            Select Case True
                Case lbNotRegist
                    lsClassID = "00"
                    lsClassName = gf_Str_StrToDesc(gsCodeClass(0))
                Case lbNotRead
                    lsClassID = "01"
                    lsClassName = gf_Str_StrToDesc(gsCodeClass(1))
                Case lbRegist
                    lsClassID = "02"
                    lsClassName = gf_Str_StrToDesc(gsCodeClass(2))
                Case lbReject
                    lsClassID = "03"
                    lsClassName = gf_Str_StrToDesc(gsCodeClass(3))
            End Select

            lsIOCheck = String.Empty

            ' Gate type "01" records "I" and "02" records "O". Other types leave the direction
            ' empty.
            Select Case gsGateTypeCode
                Case "01"
                    lsIOCheck = "I"
                Case "02"
                    lsIOCheck = "O"
            End Select

            lsDateTime = Format(Now(), "yyyy-MM-dd HH:mm:ss")
            lsDateKey = Format(Now(), "yyMMddHHmmss")

            lsState = String.Empty

            Select Case True
                Case lbNotRegist
                    lsState = "미등록"
                Case lbRegist
                    lsState = "정상"
                Case lbNotRead
                    lsState = "미인식"
                Case lbReject
                    lsState = lsRejectDesc
            End Select

            ' The unregistered-car, fixed-car log and gate log records share the same timestamp
            ' and image file name.
            With T_UN_CAR
                .DATA_IN_TIME = lsDateTime
                .DATA_CAR_NUM = gsPlateID
                .DATA_MC = gsTerminalName
                .DATA_NUM = gsPlateNo
                .DATA_KIND = "A"
                .DATA_FN = gsPlateFileName
                .DATA_F_KEY = "0"
                .DATA_CARD_NUM = "0"
            End With

            With T_FIX_CAR_LIST
                .DATA_NO = T_FIX_CAR.DATA_NO
                .DATA_CAR_NUM = gsPlateID
                .DATA_COMPANY = T_FIX_CAR.DATA_COMPANY
                .DATA_GROUP = T_FIX_CAR.DATA_GROUP
                .DATA_NAME = T_FIX_CAR.DATA_NAME
                .DATA_CHK = lsIOCheck
                .DATA_ZONE = gsGateName
                .DATA_STATE = lsState
                .DATA_IO_TIME = lsDateTime
                .DATA_FN = gsPlateFileName
            End With

            With T_GATE_LOG
                .DATA_DATETIME = lsDateTime
                .DATA_MC = gsGateName
                .DATA_FN = gsPlateFileName
                .DATA_CAR_NUM = gsPlateID
                .DATA_OWNER = ""
                .DATA_GROUP = ""
                .DATA_GUBUN = ""
                .DATA_POST = ""
                .DATA_UPDATE = ""
            End With

            ' The grid and panel are updated for every call, including "SHOW".
            Call lf_Access_List(lsClassID)
            Call lf_Access_Show(lsClassID)

            If asArg <> "SHOW" Then

                ' Each save that fails returns False at once, so the barrier, sign and hosts are
                ' skipped.
                If Not gf_DB_Gate_Log_Save() Then
                    lf_Access_Data = False
                    Exit Function
                End If

                If Not gf_DB_Fix_Car_List_Save() Then
                    lf_Access_Data = False
                    Exit Function
                End If

                ' An unregistered car is stored only when gsDBUncar is "1" and this is an entry
                ' gate (type "01").
                If gsDBUncar = "1" And gsGateTypeCode = "01" And lbNotRegist Then
                    If Not gf_DB_Un_Car_Save() Then
                        lf_Access_Data = False
                        Exit Function
                    End If
                End If

                Call f_Access_Gate(lsClassID)
                Call f_Access_Display(lsClassID)

                ' Hosts 1 and 2 get the event only if their connection check passes, with a 300 ms
                ' pause between them on the UI thread.
                If gf_LanPort_Check(1) Then
                    Call gf_EPLSLPR_TX_Data(1, gsPlateID, CInt(gsGateCode).ToString, lsDateTime, gsPlateFileName)
                End If

                Thread.Sleep(300)

                If gf_LanPort_Check(2) Then
                    Call gf_EPLSLPR_TX_Data(2, gsPlateID, CInt(gsGateCode).ToString, lsDateTime, gsPlateFileName)
                End If

            End If

            lf_Access_Data = True

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "입출입 데이터 처리중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")
            lf_Access_Data = False

        End Try

    End Function

    ''' <summary>
    ''' Picks the sign's two lines and colours for the class, replaces placeholders, sends them to
    ''' LED device 2, and arms LEDTimer to restore the idle text.
    ''' </summary>
    Private Function f_Access_Display(ByVal asClassID As String) As Boolean

        Try

            Dim lnClassID As Integer = 0
            lnClassID = CInt(asClassID)

            Dim lnMode As Integer = 0
            Dim lnTime As Integer = 0
            lnMode = 1
            lnTime = gnLEDShowTime

            Dim lsStr1 As String = String.Empty
            Dim lsStr2 As String = String.Empty
            Dim lsRgb1 As String = String.Empty
            Dim lsRgb2 As String = String.Empty

            ' Classes 0 to 3 use the R, F, M and L setting groups. Any other class leaves the
            ' strings empty.
            Select Case lnClassID
                Case 0
                    lsStr1 = gsLEDR1Str
                    lsStr2 = gsLEDR2Str
                    lsRgb1 = gf_Str_StrToCode(gsLEDR1Rgb)
                    lsRgb2 = gf_Str_StrToCode(gsLEDR2Rgb)
                Case 1
                    lsStr1 = gsLEDF1Str
                    lsStr2 = gsLEDF2Str
                    lsRgb1 = gf_Str_StrToCode(gsLEDF1Rgb)
                    lsRgb2 = gf_Str_StrToCode(gsLEDF2Rgb)
                Case 2
                    lsStr1 = gsLEDM1Str
                    lsStr2 = gsLEDM2Str
                    lsRgb1 = gf_Str_StrToCode(gsLEDM1Rgb)
                    lsRgb2 = gf_Str_StrToCode(gsLEDM2Rgb)
                Case 3
                    lsStr1 = gsLEDL1Str
                    lsStr2 = gsLEDL2Str
                    lsRgb1 = gf_Str_StrToCode(gsLEDL1Rgb)
                    lsRgb2 = gf_Str_StrToCode(gsLEDL2Rgb)
            End Select

            ' "[현재시간]" becomes "시간" plus the current time. "[차량번호]" becomes the plate, or "미인식"
            ' for "0000", sized to 12 by gf_Str_StrToLen. Other text is sent as is.
            Select Case lsStr1
                Case "[현재시간]"
                    lsStr1 = "시간" & Format(Now(), "HH:mm:ss")
                Case "[차량번호]"
                    If gsPlateID = "0000" Then
                        lsStr1 = gf_Str_StrToLen("R", "미인식", 12)
                    Else
                        lsStr1 = gf_Str_StrToLen("R", gsPlateID, 12)
                    End If
            End Select

            Select Case lsStr2
                Case "[현재시간]"
                    lsStr2 = "시간" & Format(Now(), "HH:mm:ss")
                Case "[차량번호]"
                    If gsPlateID = "0000" Then
                        lsStr2 = gf_Str_StrToLen("R", "미인식", 12)
                    Else
                        lsStr2 = gf_Str_StrToLen("R", gsPlateID, 12)
                    End If
            End Select

            Call gf_EPLSLED_TX_Show(2, lnMode, lsRgb1, lsStr1, lsRgb2, lsStr2)

            ' The interval is reset before each start, so a new message gets the full display
            ' time. For example, gnLEDShowTime 3 gives 3000 ms, and 0 or less gives 8000 ms.
            LEDTimer.Stop()
            If lnTime > 0 Then
                LEDTimer.Interval = lnTime * 1000
            Else
                LEDTimer.Interval = 8000
            End If
            LEDTimer.Start()

            f_Access_Display = True

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "입출입 전광판 처리중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")
            f_Access_Display = False

        End Try

    End Function

    ''' <summary>
    ''' Decides whether to raise the barrier from the gate mode, the open rule and the class. A
    ''' non-numeric code makes CInt throw, which is logged and returns False.
    ''' </summary>
    Private Function f_Access_Gate(ByVal asClassID As String) As Boolean

        Try

            Dim lnClassID As Integer = 0
            lnClassID = CInt(asClassID)

            Dim lnGateMode As Integer = 0
            lnGateMode = CInt(gsGateModeCode)

            Dim lnGateOpen As Integer = 0
            lnGateOpen = CInt(gsGateOpenCode)

            ' Mode 1 with open rule 0 raises the barrier for classes 0 and 2, with rule 1 only for
            ' class 2, and with rule 2 always. Mode 2 always raises it. Mode 0 and any other value
            ' never do.
            Select Case lnGateMode
                Case 1
                    Select Case lnGateOpen
                        Case 0
                            If lnClassID = 0 Or lnClassID = 2 Then
                                Call gf_EPLSIOB_TX_GateUp(1, 2)
                            End If
                        Case 1
                            If lnClassID = 2 Then
                                Call gf_EPLSIOB_TX_GateUp(1, 2)
                            End If
                        Case 2
                            Call gf_EPLSIOB_TX_GateUp(1, 2)
                    End Select
                Case 2
                    Call gf_EPLSIOB_TX_GateUp(1, 2)
                Case 0
            End Select

            f_Access_Gate = True

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "입출입 차단기 처리중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")
            f_Access_Gate = False

        End Try

    End Function

    ''' <summary>
    ''' Inserts the newest event at the top of grdList with a millisecond timestamp, the plate ID
    ''' and the engine and camera timings.
    ''' </summary>
    Public Function lf_Access_List(ByVal asClassID As String) As Boolean

        Try

            Dim lnRow As Integer = 0
            Dim lnCol As Integer = 0

            With grdList
                ' Once the grid holds more than 100 rows, one row is removed from the bottom for
                ' each insert. With 101 rows, one goes and one comes, so the count stays at 101.
                If .Rows.Count > 100 Then
                    .Rows.RemoveAt(.Rows.Count - 1)
                End If
            End With

            With grdList
                .Rows.Insert(0, 1)
                lnRow = 0
                .Rows(lnRow).Height = 25
            End With

            With grdList
                lnCol = -1
                lnCol = lnCol + 1 : .Item(lnCol, lnRow).Value = Format(Now(), "yyyy-MM-dd HH:mm:ss.fff")
                lnCol = lnCol + 1 : .Item(lnCol, lnRow).Value = gsPlateID
                lnCol = lnCol + 1 : .Item(lnCol, lnRow).Value = Space(1) & gnPlateTime.ToString & " / " & CameraPort.Watch.ToString & " ms"
            End With

            ' Selecting a cell in the new top row keeps the latest event in view.
            With grdList
                If .RowCount > 0 Then
                    .CurrentCell = .Rows(0).Cells(1)
                End If
            End With

            lf_Access_List = True

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "입출입 목록추가에 실패하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")
            lf_Access_List = False

        End Try

    End Function

    ''' <summary>
    ''' Fills the result panel. The class text and plate number are yellow for "00", lime for "02"
    ''' and red for every other class.
    ''' </summary>
    Public Function lf_Access_Show(ByVal asClassID As String) As Boolean

        Try

            Dim loColor As Color

            Select Case asClassID
                Case "00"
                    loColor = Color.Yellow
                Case "01"
                    loColor = Color.Red
                Case "02"
                    loColor = Color.Lime
                Case "03"
                    loColor = Color.Red
                Case Else
                    loColor = Color.Red
            End Select

            txtClass.Text = gf_Code_Class_Name(asClassID)
            txtClass.ForeColor = loColor
            txtName.Text = gsPlateName
            txtType.Text = gsPlateType
            txtPlateNo.Text = gsPlateID
            txtPlateNo.ForeColor = loColor
            txtSpeed.Text = gnPlateTime & " / " & CameraPort.Watch & " ms"
            txtWidth.Text = gnPlateWidth & " pixel"
            txtHeight.Text = gnPlateHeight & " pixel"

            lf_Access_Show = True

        Catch objError As Exception

            Call gf_Log_Keep(SectionName, "입출입 표시중 오류가 발생하였습니다." & Space(1) & "(원인 : " & objError.ToString & ")")
            lf_Access_Show = False

        End Try

    End Function

End Class
