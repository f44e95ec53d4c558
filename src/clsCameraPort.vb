Imports System.IO
Imports System.Windows.Forms
Imports IDEA_LPR.modSystem_Log

''' <summary>
''' Wraps the camera device. Settings are kept here and reach the device when set. Each frame's
''' file path and time are kept, and the grab keyword goes to the assigned TextBox on the UI
''' thread. Grab is one-shot: each frame takes it and sets it back to "SAVE".
''' </summary>
Public Class clsCameraPort

    ''' <summary>
    ''' Its signature matches DataEvent, so Camera_FrameReady can pass the keyword to the UI thread
    ''' through Control.Invoke.
    ''' </summary>
    Public Delegate Sub DataReceiveDelegate(asStr As String)

    '=============================================================================================================================================
    Dim SectionName As String = "CLASS_CAMERAPORT"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Dim WithEvents Camera As CameraDevice

    Dim lsDeviceName As String = String.Empty
    ''' <summary>
    ''' This value is only stored and returned. Nothing in this class passes it to the device,
    ''' unlike GainRaw and ExposureTimeRaw.
    ''' </summary>
    Dim lnGainMode As Integer = 3
    Dim lnGainRaw As Integer = 0
    Dim lnExposureTimeRaw As Integer = 0
    Dim lnLuma As Integer = 0
    Dim lsWeatherDesc As String = "맑음"
    ''' <summary>
    ''' Camera_FrameReady reads and resets this on the camera thread, and other code writes it
    ''' through Grab. Every frame carries the reset value unless Grab is set again before the frame
    ''' arrives.
    ''' </summary>
    Dim lsGrab As String = "SAVE"
    ''' <summary>
    ''' This and lnWatch are overwritten on each frame before the UI call, so DataEvent and the
    ''' read-only properties see the latest frame's values.
    ''' </summary>
    Dim lsFilePath As String = String.Empty
    Dim lnWatch As Long = 0

    ''' <summary>
    ''' This must be assigned before grabbing starts. Its Invoke carries each frame to the UI
    ''' thread, and while it is unset every frame ends in the logged exception.
    ''' </summary>
    Dim loTxtBox As TextBox

    '=============================================================================================================================================
    Public Property DeviceName() As String
        Get
            Return lsDeviceName
        End Get
        Set(ByVal Value As String)
            lsDeviceName = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>1 auto, 2 manual, 3 none.</summary>
    Public Property GainMode() As Integer
        Get
            Return lnGainMode
        End Get
        Set(ByVal Value As Integer)
            lnGainMode = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property GainRaw() As Integer
        Get
            Return lnGainRaw
        End Get
        Set(ByVal Value As Integer)
            lnGainRaw = Value
            ' The value is kept even while the device is closed. CameraOpen pushes the kept value
            ' once the device opens, so setting it beforehand is enough.
            If Camera IsNot Nothing Then Camera.Gain = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property ExposureTimeRaw() As Integer
        Get
            Return lnExposureTimeRaw
        End Get
        Set(ByVal Value As Integer)
            lnExposureTimeRaw = Value
            If Camera IsNot Nothing Then Camera.ExposureRaw = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>Exposure in µs, as the device reports it.</summary>
    Public ReadOnly Property ExposureTimeAbs() As Double
        Get
            ' While no device is open this reports 0 rather than throwing.
            If Camera Is Nothing Then Return 0
            Return Camera.ExposureAbs
        End Get
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property Luma() As Integer
        Get
            Return lnLuma
        End Get
        Set(ByVal Value As Integer)
            lnLuma = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property WeatherDesc() As String
        Get
            Return lsWeatherDesc
        End Get
        Set(ByVal Value As String)
            lsWeatherDesc = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>Keyword of the next frame: "SAVE", "LUMA" or "STOP".</summary>
    Public Property Grab() As String
        Get
            Return lsGrab
        End Get
        Set(ByVal Value As String)
            lsGrab = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property FilePath() As String
        Get
            Return lsFilePath
        End Get
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>Milliseconds the last frame took.</summary>
    Public ReadOnly Property Watch() As Long
        Get
            Return lnWatch
        End Get
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property TxtBox() As TextBox
        Get
            Return loTxtBox
        End Get
        Set(ByVal Value As TextBox)
            loTxtBox = Value
        End Set
    End Property
    '=============================================================================================================================================
    ' 카메라 연결
    '=============================================================================================================================================
    Function CameraOpen() As Boolean
        Try
            ' Each call puts a new device object in the field. The earlier object is not closed
            ' here; CameraClose does that.
            Camera = New CameraDevice(lsDeviceName)
            If Not Camera.Open() Then
                gf_Log_Keep(SectionName, "카메라 연결에 실패하였습니다.(장치: " & lsDeviceName & ")")
                Return False
            End If
            ' Settings given before the device opened are applied here, after Open succeeds. If
            ' Open fails, they stay stored for the next attempt.
            Camera.Gain = lnGainRaw
            Camera.ExposureRaw = lnExposureTimeRaw

            gf_Log_Keep(SectionName, "카메라 연결에 성공하였습니다.")
            Return True
        Catch ex As Exception
            gf_Log_Keep(SectionName, "카메라 연결에 실패하였습니다.(원인: " & ex.Message & ")")
            Return False
        End Try
    End Function

    Function CameraClose() As Boolean
        Try
            ' This returns True even when no device was open. Camera is cleared only after Close
            ' returns, so a Close that throws leaves the object in place and yields False.
            If Camera IsNot Nothing Then Camera.Close()
            Camera = Nothing
            gf_Log_Keep(SectionName, "카메라 끊기에 성공하였습니다.")
            Return True
        Catch ex As Exception
            gf_Log_Keep(SectionName, "카메라 끊기에 실패하였습니다.(원인: " & ex.Message & ")")
            Return False
        End Try
    End Function
    '=============================================================================================================================================
    ' 영상 받기 시작
    '=============================================================================================================================================
    Function CameraCapture() As Boolean
        Try
            ' This needs a prior successful CameraOpen. With Camera unset the call throws, and the
            ' exception is logged and turned into False.
            Return Camera.StartGrab()
        Catch ex As Exception
            gf_Log_Keep(SectionName, "카메라 영상 받기에 실패하였습니다.(원인: " & ex.Message & ")")
            Return False
        End Try
    End Function

    Function CameraTriggerStart() As Boolean
        Try
            ' As in CameraCapture, this throws while Camera is unset; the exception is logged and
            ' False is returned.
            Camera.TriggerMode = True
            Return True
        Catch ex As Exception
            gf_Log_Keep(SectionName, "카메라 트리거 시작에 실패하였습니다.(원인: " & ex.Message & ")")
            Return False
        End Try
    End Function

    Function CameraTriggerStop() As Boolean
        Try
            ' Unlike the start, this tolerates a closed device and returns True. An exception
            ' becomes False without a log entry.
            If Camera IsNot Nothing Then Camera.TriggerMode = False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '=============================================================================================================================================
    ' 카메라 상태 (열려 있고 영상을 받는 중)
    '=============================================================================================================================================
    Function CameraStatus() As Boolean
        Try
            ' AndAlso keeps IsGrabbing from being read on a missing device. The result is False
            ' when the device is closed, when it is not grabbing, or when the read throws.
            Return Camera IsNot Nothing AndAlso Camera.IsGrabbing
        Catch ex As Exception
            Return False
        End Try
    End Function
    '=============================================================================================================================================
    ' 영상 수신 (카메라 스레드)
    '=============================================================================================================================================
    Private Sub Camera_FrameReady(asPath As String, anMilliseconds As Long) Handles Camera.FrameReady
        Dim lsKeep As String

        Try
            ' Path and time are stored first, so DataEvent, which runs during the Invoke below,
            ' logs the path of this very frame.
            lsFilePath = asPath
            lnWatch = anMilliseconds

            ' The keyword is taken and reset before the UI call, so it is used up even if Invoke
            ' fails. Example: setting Grab to LUMA marks only the next frame LUMA, and the frame
            ' after it gets SAVE.
            lsKeep = lsGrab
            lsGrab = "SAVE"

            ' Invoke is synchronous, so the camera thread waits here until DataEvent has run on
            ' the TextBox's UI thread. A busy UI thread delays this handler's return.
            loTxtBox.Invoke(New DataReceiveDelegate(AddressOf DataEvent), lsKeep)
        Catch ex As Exception
            gf_Log_Keep(SectionName, "카메라 영상 수신에 실패하였습니다.(원인: " & ex.Message & ")")
        End Try
    End Sub

    Private Sub DataEvent(asGrab As String)

        ' Runs on the UI thread via Invoke.
        gf_Log_Keep(SectionName, "카메라 영상 수신 : " & asGrab & " (" & lsFilePath & ")")

        With loTxtBox
            ' Clearing first makes the Text change even when two frames carry the same keyword, so
            ' a TextChanged handler on the box sees every frame.
            .Clear()
            .Text = asGrab
        End With
    End Sub
End Class
