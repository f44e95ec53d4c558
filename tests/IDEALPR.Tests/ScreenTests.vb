''' <summary>J13/J14/J17-J23: the screens frmMain opens, driven as a user would.</summary>
Public Class ScreenTests

    ''' <summary>
    ''' Unlocks first because the main buttons are hidden while locked. The button is fetched and
    ''' clicked on the UI thread, and First() throws if the click opened no form of type T.
    ''' </summary>
    Private Shared Function Open(Of T As Form)(aoButton As Func(Of Button)) As T
        PortTests.Unlock()
        AppHost.Run(Sub() aoButton().PerformClick())
        Return Application.OpenForms.OfType(Of T)().First()
    End Function

    ''' <summary>
    ''' Visibility of eight main-window buttons as a fixed-order string of 0 and 1: 00000000 while
    ''' locked, 11111111 once unlocked.
    ''' </summary>
    Private Shared ReadOnly Buttons As Func(Of String) = Function() String.Concat(
        {AppHost.Main.cmdRetail, AppHost.Main.cmdMonthly, AppHost.Main.cmdSettings, AppHost.Main.cmdHistory,
         AppHost.Main.cmdEngine, AppHost.Main.cmdLoop, AppHost.Main.cmdGateDown, AppHost.Main.cmdGateUp}.Select(Function(b) If(b.Visible, "1", "0")))

    <Fact>
    Public Sub Lock_RefusesEmptyAndWrongPasswords_UnlocksWithTheRightOne_LocksAgain()
        PortTests.Unlock()
        ' Reuses an open lock form, or clicks cmdLock to lock the program and open one. It reports
        ' gbAppLock, the form's message (empty once the form is disposed) and the button string.
        Dim Press = Function(asPassword As String) AppHost.Run(Function()
                                                                   Dim loLock As frmSystemLock = Application.OpenForms.OfType(Of frmSystemLock)().FirstOrDefault()
                                                                   If loLock Is Nothing Then
                                                                       AppHost.Main.cmdLock.PerformClick()
                                                                       loLock = Application.OpenForms.OfType(Of frmSystemLock)().First()
                                                                   End If
                                                                   loLock.txtPassword.Text = asPassword
                                                                   loLock.cmdOK.PerformClick()
                                                                   Return gbAppLock & "|" & If(loLock.IsDisposed, "", loLock.labMessage.Text) & "|" & Buttons()
                                                               End Function)
        ' Starting unlocked, the first call only locks, with no message and no buttons. An empty
        ' password then asks for one, a wrong one is refused, and 1234 unlocks, closes the form
        ' and shows all eight buttons.
        Assert.Equal("False||00000000", Press(""))
        Assert.Equal("False|비밀번호를 입력하세요.|00000000", Press(""))
        Assert.Equal("False|비밀번호가 맞지 않습니다.|00000000", Press("0000"))
        Assert.Equal("True||11111111", Press("1234"))
    End Sub

    <Fact>
    Public Sub Tray_HidesTheWindow_DoubleClickBringsItBack()
        Assert.Equal("FalseTrue", AppHost.Run(Function()
                                                  ' Sending the program to the tray hides the window
                                                  ' and shows the tray icon.
                                                  AppHost.Main.cmdTrayIcon.PerformClick()
                                                  Return AppHost.Main.Visible.ToString & AppHost.Main.TrayIcon.Visible
                                              End Function))
        Assert.Equal("TrueFalse", AppHost.Run(Function()
                                                  ' The double-click handler is private, so it is
                                                  ' invoked by reflection with a left-button
                                                  ' double-click; it shows the window and hides the
                                                  ' icon again.
                                                  GetType(frmMain).GetMethod("TrayIcon_MouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                      Invoke(AppHost.Main, {AppHost.Main.TrayIcon, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
                                                  Return AppHost.Main.Visible.ToString & AppHost.Main.TrayIcon.Visible
                                              End Function))
    End Sub

    <Fact>
    Public Sub Exit_Cancelled_KeepsTheProgramRunning()
        ' BeginInvoke queues Close instead of running it through Run, which leaves this thread
        ' free to wait for the exit dialog that Close brings up.
        AppHost.Main.BeginInvoke(New Action(Sub() AppHost.Main.Close()))
        Assert.True(AppHost.WaitFor(Function() Application.OpenForms.OfType(Of frmSystemExit)().Any(Function(f) f.Visible)))
        AppHost.Run(Sub() Application.OpenForms.OfType(Of frmSystemExit)().First().cmdCancel.PerformClick())
        Assert.True(AppHost.WaitFor(Function() Not Application.OpenForms.OfType(Of frmSystemExit)().Any(Function(f) f.Visible)))
        ' Cancelling must leave gbAppExit False, the window visible and CheckTimer still running.
        Assert.Equal("FalseTrueTrue", AppHost.Run(Function() gbAppExit.ToString & AppHost.Main.Visible & AppHost.Main.CheckTimer.Enabled))
    End Sub

    <Fact>
    Public Sub Monthly_AddEditDelete_ReachTheTable_AndAnAddedCarIsRegistered()
        ' Removes any row left from an earlier run so the add starts from nothing.
        AppHost.Sql("DELETE FROM FIX_CAR WHERE CAR_NUM = '89가8901'")
        Dim loForm As frmSystemMonthly = Open(Of frmSystemMonthly)(Function() AppHost.Main.cmdMonthly)
        Dim Table As Func(Of DataTable) = Function() CType(loForm.grdList.DataSource, DataTable)
        Try
            AppHost.Run(Sub()
                            loForm.txtSearch.Text = "89가8901"
                            ' Add takes the plate typed in the search box. Save stores it with
                            ' NOUSE = 'F', after which a passage of that plate succeeds and is
                            ' logged with state 정상.
                            loForm.cmdAdd.PerformClick()
                            loForm.cmdSave.PerformClick()
                        End Sub)
            Assert.Equal(1L, AppHost.Sql("SELECT COUNT(*) FROM FIX_CAR WHERE CAR_NUM = '89가8901' AND NOUSE = 'F'"))
            Assert.True(PassageTests.Passage("89가8901"))
            Assert.Equal("정상", AppHost.Sql("SELECT STATE FROM FIX_CAR_LIST WHERE CAR_NUM = '89가8901'"))

            AppHost.Run(Sub()
                            ' Edits go through the grid's DataTable, and Save writes the changed
                            ' NAME back to FIX_CAR.
                            Table().Rows(0)("NAME") = "김철수"
                            loForm.cmdSave.PerformClick()
                        End Sub)
            Assert.Equal("김철수", AppHost.Sql("SELECT NAME FROM FIX_CAR WHERE CAR_NUM = '89가8901'"))

            AppHost.Run(Sub()
                            ' Only the first row is selected, so Delete removes just this plate.
                            loForm.grdList.ClearSelection()
                            loForm.grdList.Rows(0).Selected = True
                            loForm.cmdDelete.PerformClick()
                        End Sub)
            Assert.Equal(0L, AppHost.Sql("SELECT COUNT(*) FROM FIX_CAR WHERE CAR_NUM = '89가8901'"))

            ' The plate holds a single quote, written as '' in SQL. Searching Q'8 must return it,
            ' so a quote in the search text neither breaks the query nor stops a partial match.
            AppHost.Sql("INSERT INTO FIX_CAR (CAR_NUM) VALUES ('Q''89')")
            Assert.Equal(1, AppHost.Run(Function()
                                            loForm.txtSearch.Text = "Q'8"
                                            loForm.cmdSearch.PerformClick()
                                            Return Table().Rows.Count
                                        End Function))
        Finally
            AppHost.Run(Sub() loForm.Close())
        End Try
    End Sub

    <Fact>
    Public Sub Retail_SearchAndDelete()
        AppHost.Sql("REPLACE INTO UN_CAR (CAR_NUM, MC) VALUES ('90가9001', 'X')")
        Dim loForm As frmSystemRetail = Open(Of frmSystemRetail)(Function() AppHost.Main.cmdRetail)
        Try
            Assert.Equal(1, AppHost.Run(Function()
                                            loForm.txtSearch.Text = "90가9001"
                                            loForm.cmdSearch.PerformClick()
                                            loForm.grdList.Rows(0).Selected = True
                                            loForm.cmdDelete.PerformClick()
                                            ' The grid must be empty after the delete, so
                                            ' Rows.Count + 1 gives the expected 1.
                                            Return CType(loForm.grdList.DataSource, DataTable).Rows.Count + 1
                                        End Function))
            Assert.Equal(0L, AppHost.Sql("SELECT COUNT(*) FROM UN_CAR WHERE CAR_NUM = '90가9001'"))
        Finally
            AppHost.Run(Sub() loForm.Close())
        End Try
    End Sub

    <Fact>
    Public Sub History_IncludesTheLastDay_NotTheDayAfter()
        ' Three rows sit around a 1 to 10 January range. 23:59:59 on the last day is kept, while
        ' midnight on the next day and a time before the start are left out. The search text fits
        ' all three plates, so only the date range decides.
        AppHost.Sql("INSERT INTO FIX_CAR_LIST (CAR_NUM, IO_TIME) VALUES ('91가9101', '2026-01-10 23:59:59'), ('91가9102', '2026-01-11 00:00:00'), ('91가9103', '2025-12-31 23:59:59')")
        Dim loForm As frmSystemHistory = Open(Of frmSystemHistory)(Function() AppHost.Main.cmdHistory)
        Try
            Assert.Equal("91가9101", AppHost.Run(Function()
                                                    loForm.dtpStart.Value = #2026-01-01#
                                                    loForm.dtpEnd.Value = #2026-01-10#
                                                    loForm.txtSearch.Text = "91가91"
                                                    loForm.cmdSearch.PerformClick()
                                                    Return String.Join(",", CType(loForm.grdList.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("CAR_NUM")))
                                                End Function))
        Finally
            AppHost.Run(Sub() loForm.Close())
        End Try
    End Sub

    Private Shared Sub SaveSettings(asGateName As String, asHostPort As String)
        ' Opening settings sets gbAppSet, and closing the form clears it again; the two asserts
        ' check both.
        Dim loForm As frmSystemSettings = Open(Of frmSystemSettings)(Function() AppHost.Main.cmdSettings)
        Assert.True(AppHost.Run(Function() gbAppSet))
        AppHost.Run(Sub()
                        ' Grid rows hold section, key and value in columns 0 to 2; only GATE NAME
                        ' and LANPORT2 PORT are changed.
                        For Each loRow As DataRow In CType(loForm.grdList.DataSource, DataTable).Rows
                            If loRow(0).ToString = "GATE" And loRow(1).ToString = "NAME" Then loRow(2) = asGateName
                            If loRow(0).ToString = "LANPORT2" And loRow(1).ToString = "PORT" Then loRow(2) = asHostPort
                        Next
                        loForm.cmdSave.PerformClick()
                        loForm.Close()
                    End Sub)
        Assert.False(AppHost.Run(Function() gbAppSet))
    End Sub

    <Fact>
    Public Sub Settings_SavedAndApplied_TitleAndHostFollow()
        ' A second host peer on port 17012 answers 02 41 03, so moving LANPORT2 there can be seen
        ' on the wire.
        Dim loHost As New Peer(17012, Peer.Reply.Host)
        Try
            AppHost.Com2.Clear()
            SaveSettings("새 입구", "17012")
            ' Applying settings sends LED power off, then power on, to COM2.
            Assert.True(AppHost.Com2.WaitFor("10 02 50 30 10 03 10 02 50 31 10 03"))
            Assert.EndsWith("[새 입구] [자동]", AppHost.Run(Function() AppHost.Main.labTitle.Text))
            Assert.Equal("새 입구", AppHost.Run(Function() gf_Ini_Read("GATE", "NAME", "")))
            ' The program reconnects LAN port 2 to the new port exactly once, and data sent on it
            ' reaches the new peer.
            Assert.True(AppHost.WaitFor(Function() loHost.Connections = 1))
            Assert.True(AppHost.Run(Function() gf_EPLSLPR_TX_Data(2, "92가9201", "1", "2026-12-15 10:00:00", "b.jpg")))
            Assert.True(loHost.WaitFor("02 44"))
        Finally
            ' Restores the gate name and port that the StartTests title check and the other host
            ' tests expect.
            SaveSettings("시험 입구", "17002")
            loHost.Listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Aging_ShootsEverySecondWhileOn()
        Dim Aging = Sub(abOn As Boolean)
                        Dim loForm As frmSystemSettings = Open(Of frmSystemSettings)(Function() AppHost.Main.cmdSettings)
                        AppHost.Run(Sub()
                                        loForm.chkAging.Checked = abOn
                                        loForm.Close()
                                    End Sub)
                    End Sub
        ' Each loop frame 02 4C 31 30 03 is 14 characters of Hex. Removing all of them and
        ' dividing the lost length by 14 counts them: a Hex with two such frames loses 28
        ' characters, giving 2.
        Dim Shots As Func(Of Integer) = Function() (AppHost.Lio.Hex.Length - AppHost.Lio.Hex.Replace("02 4C 31 30 03", "").Length) \ 14
        Aging(True)
        AppHost.Lio.Clear()
        Thread.Sleep(2600)
        ' 2.6 s at about one shot a second; the range 2 to 4 leaves room for timing.
        Assert.InRange(Shots(), 2, 4)
        Aging(False)
        AppHost.Lio.Clear()
        Thread.Sleep(1500)
        ' Once aging is off, no loop frame may arrive within 1.5 s.
        Assert.Equal(0, Shots())
    End Sub

    <Fact>
    Public Sub About_ShowsTheProgramsNameDescriptionTypeVersionAndPath()
        Dim loForm As frmSystemSettings = Open(Of frmSystemSettings)(Function() AppHost.Main.cmdSettings)
        Try
            AppHost.Run(Sub() loForm.cmdAbout.PerformClick())
            Dim loAbout As frmSystemAbout = Application.OpenForms.OfType(Of frmSystemAbout)().First()
            ' The About fields start as 내용 and are filled after the form shows, so the test waits
            ' before reading them.
            Assert.True(AppHost.WaitFor(Function() loAbout.txtAppName.Text <> "내용"))
            ' The path is compared without its trailing slash.
            Assert.Equal("IDEA LPR|차량번호 인식 시스템|IDEA LPR Station|1.0.0.0|" & AppHost.Folder.TrimEnd("/"c),
                         AppHost.Run(Function() String.Join("|", loAbout.txtAppName.Text, loAbout.txtAppDesc.Text, loAbout.txtAppType.Text, loAbout.txtAppVers.Text, loAbout.txtAppPath.Text)))
            AppHost.Run(Sub() loAbout.Close())
        Finally
            AppHost.Run(Sub() loForm.Close())
        End Try
    End Sub

End Class
