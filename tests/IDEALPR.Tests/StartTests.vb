<Assembly: TestCollectionOrderer("IDEALPR.Tests.LastExitOrderer", "IDEALPR.Tests")>

''' <summary>J1 start, J2 activation (database part), J4 clock, J15 log.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_TitleIsBuiltFromTheSettings()
        ' Built from the description, version, gate name and [자동]. The gate name is the one
        ' SaveSettings in ScreenTests restores.
        Dim lsTitle As String = AppHost.Run(Function() AppHost.Main.labTitle.Text)
        Assert.Equal("차량번호 인식 시스템 1.0.0.0 - [시험 입구] [자동]", lsTitle)
    End Sub

    <Fact>
    Public Sub Activate_DatabaseIsOpenAndItsIconGoodAfterThePoll()
        ' The database icon turns to picIco4 only after the status poll has run, hence the 15 s
        ' wait.
        Assert.True(AppHost.WaitFor(Function() AppHost.Main.picDB.Image Is AppHost.Main.picIco4.Image, 15))
        Assert.True(AppHost.Run(Function() modSystem_Database.gf_Database_Check()))
    End Sub

    <Fact>
    Public Sub Clock_ShowsTheTime()
        Assert.True(AppHost.WaitFor(Function() AppHost.Main.labTimer.Text.StartsWith(Date.Now.ToString("yyyy-MM-dd")), 3))
    End Sub

    <Fact>
    Public Sub Log_LineReachesListAndFile_ClearEmptiesTheListOnly()
        AppHost.Run(Sub() gf_Log_Keep("TEST", "로그 시험 한 줄"))
        ' The log line reaches the list on its own time, so wait up to 3 s; the same line must
        ' also be in the log file.
        Assert.True(AppHost.WaitFor(Function() AppHost.Main.lstLog.Items.Cast(Of String).Any(Function(s) s.EndsWith("[TEST] 로그 시험 한 줄")), 3))
        Assert.Contains("[TEST] 로그 시험 한 줄", AppHost.LogText())

        AppHost.Run(Sub() AppHost.Main.cmdLogClear.PerformClick())
        Assert.Equal(0, AppHost.Run(Function() AppHost.Main.lstLog.Items.Count))
        ' Clearing empties only the list; the file still holds the line.
        Assert.Contains("[TEST] 로그 시험 한 줄", AppHost.LogText())
    End Sub

End Class
