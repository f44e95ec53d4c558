''' <summary>J5/J7/J3: frames from the camera folder, brightness and the camera poll.</summary>
Public Class CameraTests

    <Fact>
    Public Sub SaveFrame_ReachesTheBox_StopsAtTheKeyLock()
        ' Grab is set before the frame arrives, so the program handles the new file in SAVE mode.
        AppHost.Run(Sub() CameraPort.Grab = "SAVE")
        Dim lsFile As String = AppHost.Frame(AppHost.Camera, "81가8101")
        Assert.True(AppHost.WaitFor(Function() CameraPort.FilePath = lsFile))
        Assert.True(AppHost.Run(Function() CameraPort.Watch >= 0 AndAlso AppHost.Main.txtCamera.Text = "SAVE"))
        Assert.Contains("카메라 영상 수신 : SAVE", AppHost.LogText())
        ' The run is expected to halt at the key-lock prompt, so no GATE_LOG row may exist for
        ' this plate.
        Assert.Contains("지정된 키락을 꼽으세요.", AppHost.LogText())
        Assert.Equal(0L, AppHost.Sql("SELECT COUNT(*) FROM GATE_LOG WHERE G_CARNUM = '81가8101'"))
    End Sub

    <Fact>
    Public Sub LumaFrame_DarkRaisesGainOneStepAndShootsStop_MidChangesNothing()
        ' Lio is cleared so the hex checks see only this test's frames. ManualRaw first puts gain
        ' back to the INI value of 100.
        AppHost.Lio.Clear()
        AppHost.Run(Sub()
                        gf_Camera_ManualRaw()
                        CameraPort.Grab = "LUMA"
                    End Sub)
        AppHost.Frame(AppHost.Camera, "dark", 20)
        ' Grey 20 counts as dark. Gain goes up one step from 100 to 110, Grab switches to STOP,
        ' the weather reads night, and the IO board peer receives the frame below.
        Assert.True(AppHost.WaitFor(Function() CameraPort.GainRaw = 110))
        Assert.True(AppHost.Lio.WaitFor("02 4C 31 30 03"))
        Assert.Equal("STOP|야간|밝기 : 110", AppHost.Run(Function() CameraPort.Grab & "|" & CameraPort.WeatherDesc & "|" & AppHost.Main.labGainRaw.Text))

        AppHost.Lio.Clear()
        AppHost.Run(Sub() CameraPort.Grab = "LUMA")
        Dim lsFile As String = AppHost.Frame(AppHost.Camera, "mid", 128)
        ' Grey 128 is mid-range, so gain stays at 110, Grab returns to SAVE and the weather is
        ' clear. The 300 ms sleep lets any late frame arrive before the check that none starting
        ' 02 4C came.
        Assert.True(AppHost.WaitFor(Function() CameraPort.FilePath = lsFile AndAlso CameraPort.Luma = 128))
        Thread.Sleep(300)
        Assert.Equal("110|SAVE|맑음", AppHost.Run(Function() CameraPort.GainRaw & "|" & CameraPort.Grab & "|" & CameraPort.WeatherDesc))
        Assert.DoesNotContain("02 4C", AppHost.Lio.Hex)
    End Sub

    <Fact>
    Public Sub ManualRaw_AppliesTheIniValues_TrueOnlyWhenChanged()
        ' The expected text is built in order. "True" comes from the first call, which moved gain
        ' 1 and exposure 2 to the INI's 100 and 500. Then come those two values, and "False"
        ' because the second call had nothing to change.
        Assert.Equal("True100500False", AppHost.Run(Function()
                                                       CameraPort.GainRaw = 1
                                                       CameraPort.ExposureTimeRaw = 2
                                                       Dim lbFirst As Boolean = gf_Camera_ManualRaw()
                                                       Return lbFirst & CameraPort.GainRaw & CameraPort.ExposureTimeRaw & gf_Camera_ManualRaw()
                                                   End Function))
    End Sub

    <Fact>
    Public Sub AutoRaw_StaysWithinTheGainLimits()
        ' Each case is (luma, gain), and each result is the Boolean's first letter plus the gain
        ' afterwards. Dark at 300 stays (F300) and dark at 295 is capped at 300 (T300). Bright at
        ' 0 stays (F0), bright at 5 drops to 0 (T0), and luma 120 leaves 150 alone (F150).
        Assert.Equal("F300 T300 F0 T0 F150", AppHost.Run(Function()
                                                            Dim lsResult As String = ""
                                                            For Each lnCase() As Integer In {({10, 300}), ({10, 295}), ({200, 0}), ({200, 5}), ({120, 150})}
                                                                CameraPort.Luma = lnCase(0)
                                                                CameraPort.GainRaw = lnCase(1)
                                                                lsResult &= " " & Left(CStr(gf_Camera_AutoRaw()), 1) & CameraPort.GainRaw
                                                            Next
                                                            ' ManualRaw restores the INI gain and exposure so
                                                            ' later tests start from the same camera state.
                                                            gf_Camera_ManualRaw()
                                                            Return lsResult.Trim()
                                                        End Function))
    End Sub

    <Fact>
    Public Sub Poll_ShowsAFolderGoneAsFault_AndReopensWhenBack()
        ' With the folder moved away, CameraStatus is False. Starting AliveTimer forces a poll,
        ' after which picCAM should hold picIco5's image, compared by reference.
        Dim lsAway As String = AppHost.Camera & ".away"
        Directory.Move(AppHost.Camera, lsAway)
        Try
            Assert.False(AppHost.Run(Function() CameraPort.CameraStatus()))
            AppHost.Run(Sub() AppHost.Main.AliveTimer.Start())
            Assert.True(AppHost.WaitFor(Function() AppHost.Main.picCAM.Image Is AppHost.Main.picIco5.Image))
        Finally
            ' The folder comes back in Finally so other tests keep their drop folder even if an
            ' assert fails. Two more polls then expect the status True and picIco4's image.
            Directory.Move(lsAway, AppHost.Camera)
        End Try
        AppHost.Run(Sub() AppHost.Main.AliveTimer.Start())
        Assert.True(AppHost.WaitFor(Function() CameraPort.CameraStatus()))
        AppHost.Run(Sub() AppHost.Main.AliveTimer.Start())
        Assert.True(AppHost.WaitFor(Function() AppHost.Main.picCAM.Image Is AppHost.Main.picIco4.Image))
    End Sub

End Class
