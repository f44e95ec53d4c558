''' <summary>J2/J3/J8/J9/J10/J16: frames on the wire, device answers and the status icons.</summary>
Public Class PortTests

    ''' <summary>
    ''' LED board frames are wrapped in 10 02 ... 10 03, while IO board and host frames use a bare
    ''' 02 ... 03.
    ''' </summary>
    Private Const LED_START As String = "10 02 "
    Private Const LED_END As String = " 10 03"

    ''' <summary>
    ''' Runs on the UI thread through AppHost.Run. gbAppLock True is the unlocked state (the lock
    ''' test ends True after 1234), so Unlock returns at once then; otherwise it opens the lock form
    ''' and enters 1234.
    ''' </summary>
    Public Shared Sub Unlock()
        AppHost.Run(Sub()
                        If gbAppLock Then Exit Sub
                        AppHost.Main.cmdLock.PerformClick()
                        Dim loLock As frmSystemLock = Application.OpenForms.OfType(Of frmSystemLock)().First()
                        loLock.txtPassword.Text = "1234"
                        loLock.cmdOK.PerformClick()
                    End Sub)
    End Sub

    <Fact>
    Public Sub IoBoardFrames_GoToComOneAndTheLanIoBoard()
        ' Main buttons are hidden while locked, and PerformClick does nothing on a button that
        ' cannot be selected, so unlock first.
        Unlock()
        AppHost.Lio.Clear()
        AppHost.Com1.Clear()
        ' One status request for IO board 1 must reach both the LAN IO board peer and the COM1
        ' peer as 02 53 03.
        AppHost.Run(Sub() gf_EPLSIOB_TX_Status(1))
        Assert.True(AppHost.Lio.WaitFor("02 53 03"))
        Assert.True(AppHost.Com1.WaitFor("02 53 03"))

        AppHost.Run(Sub() AppHost.Main.cmdGateUp.PerformClick())
        ' Gate up sends 02 55 32 03 followed directly by an LED frame carrying the gate text, so
        ' both are matched as one contiguous run.
        Assert.True(AppHost.Lio.WaitFor("02 55 32 03 " & LED_START & Peer.ToHex("T1|3|차단기|2|열림") & LED_END))
        AppHost.Run(Sub() AppHost.Main.cmdGateDown.PerformClick())
        Assert.True(AppHost.Lio.WaitFor("02 44 32 03 " & LED_START & Peer.ToHex("T1|3|차단기|1|닫힘") & LED_END))
        AppHost.Run(Sub() AppHost.Main.cmdLoop.PerformClick())
        Assert.True(AppHost.Lio.WaitFor("02 4C 31 30 03"))
    End Sub

    <Fact>
    Public Sub LedFrames_PowerSettingAndShowInCodePage949()
        ' Both peers are cleared so each WaitFor sees only this test's frames. Lio must get all
        ' five LED frames in call order; COM2 is checked for the Show frame.
        AppHost.Lio.Clear()
        AppHost.Com2.Clear()
        AppHost.Run(Sub()
                        gf_EPLSLED_TX_Status(2)
                        gf_EPLSLED_TX_PowerOn(2)
                        gf_EPLSLED_TX_Setting(2)
                        gf_EPLSLED_TX_PowerOff(2)
                        ' Show builds T1|1|가|2|나; in code page 949, 가 and 나 become B0 A1 and B3
                        ' AA, as the expected hex shows.
                        gf_EPLSLED_TX_Show(2, 1, "1", "가", "2", "나")
                    End Sub)
        Assert.True(AppHost.Lio.WaitFor("10 02 53 10 03 10 02 50 31 10 03 10 02 42 35 10 03 10 02 50 30 10 03 10 02 54 31 7C 31 7C B0 A1 7C 32 7C B3 AA 10 03"))
        Assert.True(AppHost.Com2.WaitFor("10 02 54 31 7C 31 7C B0 A1 7C 32 7C B3 AA 10 03"))
    End Sub

    <Fact>
    Public Sub HostData_ReachesTheHost_AndItsAnswerSetsAlive()
        AppHost.Host1.Clear()
        ' Alive is cleared first, so only the host peer's answer to this send can set it again.
        AppHost.Run(Sub() LanPort(1).Alive = False)
        Assert.True(AppHost.Run(Function() gf_EPLSLPR_TX_Data(1, "12가3456", "1", "2026-12-15 10:00:00", "a.jpg")))
        ' A data frame is 02 44, then the four text arguments joined by |, then a closing 03.
        Assert.True(AppHost.Host1.WaitFor("02 44 " & Peer.ToHex("12가3456|1|2026-12-15 10:00:00|a.jpg") & " 03"))
        Assert.True(AppHost.WaitFor(Function() LanPort(1).Alive))
    End Sub

    <Fact>
    Public Sub Answers_InTheTextBoxes_SetTheAliveFlags_ACutFrameStays()
        Dim loMain As frmMain = AppHost.Main
        ' Writing a received frame into a port's text box makes the program parse it. Each
        ' complete frame sets that port's Alive and is removed from the box, so both boxes read
        ' back empty and the result is TTTT|.
        Assert.Equal("TTTT|", AppHost.Run(Function()
                                             ComPort(1).Alive = False : ComPort(2).Alive = False
                                             LanPort(2).Alive = False : LanPort(3).Alive = False
                                             loMain.txtComport1.Text = "02 55 03 "
                                             loMain.txtComport2.Text = "10 02 53 10 03 "
                                             loMain.txtLanport2.Text = "02 41 03 "
                                             loMain.txtLanport3.Text = "02 53 03 "
                                             Return Left(CStr(ComPort(1).Alive), 1) & Left(CStr(ComPort(2).Alive), 1) &
                                                    Left(CStr(LanPort(2).Alive), 1) & Left(CStr(LanPort(3).Alive), 1) & "|" &
                                                    loMain.txtComport1.Text & loMain.txtLanport3.Text
                                         End Function))
        ' A frame without its closing 03 stays in the box and sets nothing. The box is emptied
        ' afterwards so later tests start clean.
        Assert.Equal("02 55 |F", AppHost.Run(Function()
                                                 ComPort(1).Alive = False
                                                 loMain.txtComport1.Text = "02 55 "
                                                 Dim lsText As String = loMain.txtComport1.Text & "|" & Left(CStr(ComPort(1).Alive), 1)
                                                 loMain.txtComport1.Text = ""
                                                 Return lsText
                                             End Function))
    End Sub

    <Fact>
    Public Sub SetAlive_ShowsTheReply_ThenNeedsAFreshOne()
        Dim loMain As frmMain = AppHost.Main
        ' SetAlive shows picIco4 when a reply arrived since the last call, then clears Alive. An
        ' immediate second call therefore has nothing to show and falls to picIco5.
        Assert.Equal("GoodFaultFalse", AppHost.Run(Function()
                                                      ComPort(1).Alive = True
                                                      gf_ComPort_SetAlive(1, loMain.picIOB)
                                                      Dim lsFirst As String = If(loMain.picIOB.Image Is loMain.picIco4.Image, "Good", "Fault")
                                                      gf_ComPort_SetAlive(1, loMain.picIOB)
                                                      Return lsFirst & If(loMain.picIOB.Image Is loMain.picIco5.Image, "Fault", "Good") & ComPort(1).Alive
                                                  End Function))
    End Sub

    <Fact>
    Public Sub NullCheck_EmptyOrNoneIsNotSet()
        ' A set IP gives True, while an empty or NONE IP and a NONE port each give False. The IP
        ' is restored from its saved value, and the port by writing 17002.
        Assert.Equal("TFFF", AppHost.Run(Function()
                                            Dim lsIP As String = LanPort(2).PortIP
                                            Dim lsResult As String = Left(CStr(gf_LanPort_NullCheck(2)), 1)
                                            For Each lsValue As String In {"", "NONE"}
                                                LanPort(2).PortIP = lsValue
                                                lsResult &= Left(CStr(gf_LanPort_NullCheck(2)), 1)
                                            Next
                                            LanPort(2).PortIP = lsIP
                                            LanPort(2).PortNo = "NONE"
                                            lsResult &= Left(CStr(gf_LanPort_NullCheck(2)), 1)
                                            LanPort(2).PortNo = "17002"
                                            Return lsResult
                                        End Function))
    End Sub

    <Fact>
    Public Sub Check_ReconnectsToAHostThatCameBack()
        AppHost.Host2.Listener.Stop()
        AppHost.Host2.Drop()
        Thread.Sleep(200)
        ' While nothing listens, Check fails and leaves Status False. Once the listener is back, a
        ' single Check reconnects, and the peer sees exactly one new connection.
        Assert.False(AppHost.Run(Function() gf_LanPort_Check(2)))
        Assert.False(AppHost.Run(Function() LanPort(2).Status))
        AppHost.Host2.Listener.Start()
        Assert.True(AppHost.Run(Function() gf_LanPort_Check(2)))
        Assert.True(AppHost.WaitFor(Function() AppHost.Host2.Connections = 1))
        AppHost.Run(Sub() gf_LanPort_SetAlive(2, AppHost.Main.picHost2, False))
        Assert.True(AppHost.Run(Function() AppHost.Main.picHost2.Image Is AppHost.Main.picIco4.Image))
    End Sub

    <Fact>
    Public Sub ComPort_ReopenThatFails_IsReportedClosed()
        ' COM9 cannot be opened here, so PortOpen returns False and Status follows it; switching
        ' back to COM1 must open again, giving FFT.
        Assert.Equal("FFT", AppHost.Run(Function()
                                           ComPort(1).PortName = "COM9"
                                           Dim lsResult As String = Left(CStr(ComPort(1).PortOpen()), 1) & Left(CStr(ComPort(1).Status), 1)
                                           ComPort(1).PortName = "COM1"
                                           Return lsResult & Left(CStr(ComPort(1).PortOpen()), 1)
                                       End Function))
    End Sub

    <Fact>
    Public Sub LanIoBoard_ThatCameBack_IsReconnectedByTheNextSend()
        AppHost.Lio.Listener.Stop()
        AppHost.Lio.Drop()
        Thread.Sleep(200)
        ' This request goes out while the board is down, and Clear discards anything it left. The
        ' second request must reconnect on its own and arrive, after which LanPort(3).Alive turns
        ' True.
        AppHost.Run(Sub() gf_EPLSIOB_TX_Status(1))
        AppHost.Lio.Listener.Start()
        AppHost.Lio.Clear()
        AppHost.Run(Sub() gf_EPLSIOB_TX_Status(1))
        Assert.True(AppHost.Lio.WaitFor("02 53 03"))
        Assert.True(AppHost.WaitFor(Function() LanPort(3).Alive))
    End Sub

    <Fact>
    Public Sub LedTimer_PutsTheIdleTextBack()
        AppHost.Lio.Clear()
        AppHost.Run(Sub()
                        ' With a 300 ms interval the timer fires quickly, sends the idle text once
                        ' and disables itself.
                        AppHost.Main.LEDTimer.Interval = 300
                        AppHost.Main.LEDTimer.Start()
                    End Sub)
        Assert.True(AppHost.Lio.WaitFor(LED_START & Peer.ToHex("T1|2|어서오세요|3|안전운전") & LED_END))
        Assert.False(AppHost.Run(Function() AppHost.Main.LEDTimer.Enabled))
    End Sub

End Class
