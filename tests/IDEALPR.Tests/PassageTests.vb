Imports System.Text.RegularExpressions

''' <summary>
''' J6/J11/J12: the passage as the program runs it after the key lock (engine read and archive
''' copy, then lf_Access_Data), with the rows written and the frames the peers get.
''' </summary>
Public Class PassageTests

    ''' <summary>
    ''' Passage frames go to a separate folder, apart from the Camera folder the program takes shots
    ''' from. The folder is created on first use of the class.
    ''' </summary>
    Private Shared ReadOnly Frames As String = Directory.CreateDirectory(Path.Combine(AppHost.Folder, "Frames")).FullName

    ''' <summary>
    ''' The three peers are cleared first so each test sees only its own frames. asArg picks the
    ''' mode: "SAVE" records and signals, while "SHOW" only updates the screen.
    ''' </summary>
    Friend Shared Function Passage(asPlate As String, Optional asArg As String = "SAVE") As Boolean
        Dim lsFile As String = AppHost.Frame(Frames, asPlate)
        AppHost.Host1.Clear() : AppHost.Host2.Clear() : AppHost.Lio.Clear()
        Return AppHost.Run(Function()
                               gf_Engine_Clear()
                               gsPlateFilePath = lsFile
                               gf_Engine_FileOCR()
                               gf_Engine_FileSave()
                               Return AppHost.Main.lf_Access_Data(asArg)
                           End Function)
    End Function

    Private Shared Function State(asPlate As String) As Object
        ' Only the newest FIX_CAR_LIST row by IO_TIME is read, since earlier runs may have left
        ' rows for the same plate.
        Return AppHost.Sql("SELECT STATE FROM FIX_CAR_LIST WHERE CAR_NUM = '" & asPlate & "' ORDER BY IO_TIME DESC LIMIT 1")
    End Function

    Private Shared Function Led(asStr1 As String, asStr2 As String, asRgb1 As String, asRgb2 As String) As String
        ' This builds the expected LED frame: "T1|rgb1|line1|rgb2|line2" in hex between 10 02 and
        ' 10 03. For example, Led("    82가8201", "정기차량", "2", "2") gives 10 02, then the hex of
        ' "T1|2|    82가8201|2|정기차량", then 10 03.
        Return "10 02 " & Peer.ToHex("T1|" & asRgb1 & "|" & asStr1 & "|" & asRgb2 & "|" & asStr2) & " 10 03"
    End Function

    <Fact>
    Public Sub Registered_OpensTheBarrier_RecordsAndTellsBothHosts()
        DatabaseTests.AddCar("82가8201")
        Assert.True(Passage("82가8201"))

        ' A registered car is recorded as 정상, and the list row takes FIX_CAR's NO as text (hence
        ' the CAST). It also gets exactly one GATE_LOG row with a file name and no UN_CAR row.
        Assert.Equal("정상", State("82가8201"))
        Assert.Equal(AppHost.Sql("SELECT CAST(NO AS CHAR) FROM FIX_CAR WHERE CAR_NUM = '82가8201'"), AppHost.Sql("SELECT NO FROM FIX_CAR_LIST WHERE CAR_NUM = '82가8201'"))
        Assert.Equal(1L, AppHost.Sql("SELECT COUNT(*) FROM GATE_LOG WHERE G_CARNUM = '82가8201' AND G_MC = '시험 입구' AND G_FN <> ''"))
        Assert.Equal(0L, AppHost.Sql("SELECT COUNT(*) FROM UN_CAR WHERE CAR_NUM = '82가8201'"))
        ' The IO board gets the 02 55 32 03 frame directly before the LED frame. Both hosts get 02
        ' 44 followed by "plate|1|".
        Assert.True(AppHost.Lio.WaitFor("02 55 32 03 " & Led("    82가8201", "정기차량", "2", "2")))
        Assert.True(AppHost.Host1.WaitFor("02 44 " & Peer.ToHex("82가8201|1|")))
        Assert.True(AppHost.Host2.WaitFor("02 44 " & Peer.ToHex("82가8201|1|")))
        ' The panel shows 등록 with the plate in lime, and the plate appears in column 1 of the
        ' list's first row.
        Assert.Equal("등록|82가8201|Lime|82가8201", AppHost.Run(Function() AppHost.Main.txtClass.Text & "|" & AppHost.Main.txtPlateNo.Text & "|" &
                                                                   AppHost.Main.txtPlateNo.ForeColor.Name & "|" & AppHost.Main.grdList.Item(1, 0).Value))
    End Sub

    <Fact>
    Public Sub Unregistered_AtTheEntryGate_IsKeptInUnCar_BarrierStaysShut()
        ' Old UN_CAR rows are removed first. The car must then be kept once with digits 838301 and
        ' MC 'LPR01', and the sign shown, but no 02 55 frame is sent.
        AppHost.Sql("DELETE FROM UN_CAR WHERE CAR_NUM = '83가8301'")
        Assert.True(Passage("83가8301"))

        Assert.Equal("미등록", State("83가8301"))
        Assert.Equal(1L, AppHost.Sql("SELECT COUNT(*) FROM UN_CAR WHERE CAR_NUM = '83가8301' AND NUM = '838301' AND MC = 'LPR01'"))
        Assert.True(AppHost.Lio.WaitFor(Led("    83가8301", "미등록차량", "3", "1")))
        Assert.DoesNotContain("02 55", AppHost.Lio.Hex)
        Assert.Equal("미등록|Yellow", AppHost.Run(Function() AppHost.Main.txtClass.Text & "|" & AppHost.Main.txtClass.ForeColor.Name))
    End Sub

    <Fact>
    Public Sub Unread_IsRecordedAsUnread_WithTheTimeOnTheSign()
        ' A name the engine cannot read is recorded under plate 0000 as 미인식, with gnPlateResult 0.
        ' The sign frame starts "T1|3|시간", and no UN_CAR row is added for 0000.
        Assert.True(Passage("noplate"))
        Assert.Equal("미인식", State("0000"))
        Assert.True(AppHost.Lio.WaitFor("10 02 " & Peer.ToHex("T1|3|시간")))
        Assert.Equal(0L, AppHost.Sql("SELECT COUNT(*) FROM UN_CAR WHERE CAR_NUM = '0000'"))
        Assert.Equal("미인식|0000|0", AppHost.Run(Function() AppHost.Main.txtClass.Text & "|" & gsPlateID & "|" & gnPlateResult))
    End Sub

    <Fact>
    Public Sub Rejected_EachRule_AndTheLastFailingOneWins()
        ' The list holds every weekday except today, in 일 to 토 order, which matches DayOfWeek
        ' numbering with Sunday as 0. For example, on a Tuesday (2) it is "일,월,수,목,금,토".
        Dim lsNotToday As String = String.Join(",", "일월화수목금토".Where(Function(c, i) i <> Date.Today.DayOfWeek))
        DatabaseTests.AddCar("84가8401", asUse:="T")
        DatabaseTests.AddCar("84가8402", asEnd:="2001-01-01")
        DatabaseTests.AddCar("84가8403", asGates:="2,3")
        DatabaseTests.AddCar("84가8404", asWeek:=lsNotToday)
        ' This car breaks all four rules at once: use stopped, expired, gates 2 only, and not
        ' today. Its state is 요일제위반, so that rule is applied last and overwrites the earlier ones.
        DatabaseTests.AddCar("84가8405", "T", "2000-01-01", "2001-01-01", "2", lsNotToday)
        For Each lsCase As String() In {({"84가8401", "사용정지"}), ({"84가8402", "기간초과"}), ({"84가8403", "출입문제한"}), ({"84가8404", "요일제위반"}), ({"84가8405", "요일제위반"})}
            Assert.True(Passage(lsCase(0)))
            Assert.Equal(lsCase(1), State(lsCase(0)))
        Next
        ' Each passage clears Lio, so these checks cover only the last car. The sign reads 출입제한,
        ' no barrier frame is sent, and the panel shows 제한 in red.
        Assert.True(AppHost.Lio.WaitFor(Led("    84가8405", "출입제한", "3", "1")))
        Assert.DoesNotContain("02 55", AppHost.Lio.Hex)
        Assert.Equal("제한|Red", AppHost.Run(Function() AppHost.Main.txtClass.Text & "|" & AppHost.Main.txtClass.ForeColor.Name))
    End Sub

    <Fact>
    Public Sub GateMode_ZeroNeverOpens_TwoAlwaysOpens()
        DatabaseTests.AddCar("85가8501")
        Try
            ' Mode "0" keeps the barrier shut for a registered car, while host 2 is still told.
            ' Mode "2" opens it even for 85가8502, which AddCar never stored. Finally restores "1",
            ' the value AppHost wrote to the INI.
            AppHost.Run(Sub() gsGateModeCode = "0")
            Assert.True(Passage("85가8501"))
            Assert.True(AppHost.Host2.WaitFor("02 44"))
            Assert.DoesNotContain("02 55", AppHost.Lio.Hex)

            AppHost.Run(Sub() gsGateModeCode = "2")
            Assert.True(Passage("85가8502"))
            Assert.True(AppHost.Lio.WaitFor("02 55 32 03"))
        Finally
            AppHost.Run(Sub() gsGateModeCode = "1")
        End Try
    End Sub

    <Fact>
    Public Sub FailedSave_ReturnsFalse_AndSendsNothing()
        DatabaseTests.AddCar("86가8601")
        ' With the connection closed the passage returns False. After reopening and a 300 ms wait,
        ' no host or IO board frame and no GATE_LOG row may exist.
        AppHost.Run(Sub() gf_Database_Close())
        Try
            Assert.False(Passage("86가8601"))
        Finally
            AppHost.Run(Sub() gf_Database_Open())
        End Try
        Thread.Sleep(300)
        Assert.Equal("", AppHost.Host1.Hex & AppHost.Lio.Hex)
        Assert.Equal(0L, AppHost.Sql("SELECT COUNT(*) FROM GATE_LOG WHERE G_CARNUM = '86가8601'"))
    End Sub

    <Fact>
    Public Sub DatabaseDownFromTheStart_ShowStillFillsThePanelAndTheList()
        ' As at start, before any query has succeeded: a field without a first value is Nothing.
        AppHost.Run(Sub()
                        gf_Database_Close()
                        DBRS1 = Nothing
                        ' Invoking the type initializer reruns modSystem_Database's shared
                        ' constructor, putting its fields back to their declared values.
                        GetType(modSystem_Database).TypeInitializer.Invoke(Nothing, Nothing)
                    End Sub)
        Try
            ' With the database down, a SHOW passage still returns True and fills the panel as 미등록
            ' with the plate in the list.
            Assert.True(Passage("34나5678", "SHOW"))
            Assert.Equal("미등록|34나5678|34나5678", AppHost.Run(Function() AppHost.Main.txtClass.Text & "|" & AppHost.Main.txtPlateNo.Text & "|" & AppHost.Main.grdList.Item(1, 0).Value))
        Finally
            AppHost.Run(Sub()
                            ' The connection is recreated and reopened for the tests that follow.
                            gf_Database_Create()
                            gf_Database_Open()
                        End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Show_OnlyFillsTheListAndPanel()
        DatabaseTests.AddCar("87가8701")
        ' SHOW sends nothing and writes nothing: after 300 ms both peers are empty and neither
        ' table has a row. Yet the panel and list still show the registered car.
        Assert.True(Passage("87가8701", "SHOW"))
        Thread.Sleep(300)
        Assert.Equal("", AppHost.Host1.Hex & AppHost.Lio.Hex)
        Assert.Equal(0L, AppHost.Sql("SELECT COUNT(*) FROM FIX_CAR_LIST WHERE CAR_NUM = '87가8701'"))
        Assert.Equal(0L, AppHost.Sql("SELECT COUNT(*) FROM GATE_LOG WHERE G_CARNUM = '87가8701'"))
        Assert.Equal("등록|87가8701", AppHost.Run(Function() AppHost.Main.txtClass.Text & "|" & AppHost.Main.grdList.Item(1, 0).Value))
    End Sub

    <Fact>
    Public Sub Engine_NamesTheUseAndTypeOfThePlate_AndArchivesTheFrame()
        Dim lsResult As New List(Of String)
        ' Each plate is returned as plate, digits, use and type. The letter sets the use (바 영업용, 허
        ' 렌터카, 배 택배, 가 자가용), and the length sets the type; for example, 서울12가3456 has 9 characters
        ' and digits 123456.
        For Each lsPlate As String In {"34바5678", "45허6789", "56배7890", "서울12가3456", "123가4567"}
            Dim lsFile As String = AppHost.Frame(Frames, lsPlate)
            lsResult.Add(AppHost.Run(Function()
                                         gf_Engine_Clear()
                                         gsPlateFilePath = lsFile
                                         gf_Engine_FileOCR()
                                         gf_Engine_FileSave()
                                         Return gsPlateID & " " & gsPlateNo & " " & gsPlateName & " " & gsPlateType
                                     End Function))
        Next
        Assert.Equal({"34바5678 345678 영업용 7자리", "45허6789 456789 렌터카 7자리", "56배7890 567890 택배 7자리",
                      "서울12가3456 123456 자가용 9자리", "123가4567 1234567 자가용 8자리"}, lsResult)

        ' After the loop this holds the last frame archived: 17 digits, then _123가4567.png. The
        ' copy lies under Image in a folder named by the name's first 8 characters.
        Dim lsName As String = AppHost.Run(Function() gsPlateFileName)
        Assert.Matches("^\d{17}_123가4567\.png$", lsName)
        Assert.True(File.Exists(Path.Combine(AppHost.Folder, "Image", lsName.Substring(0, 8), lsName)))
    End Sub

    <Fact>
    Public Sub AreaDrag_WhileUnlocked_IsDoubledAndSaved_ASmallOneIsIgnored()
        ' OnMouseDown and OnMouseUp are protected, so reflection calls them on picCamera to drag
        ' without real input.
        Dim loMouse = GetType(Control).GetMethod("On" & "MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim loUp = GetType(Control).GetMethod("On" & "MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim lsFile As String = AppHost.Frame(Frames, "88가8801")
        Dim Drag = Function(anX1 As Integer, anY1 As Integer, anX2 As Integer, anY2 As Integer) AppHost.Run(Function()
                                                                                                           Dim loPic As PictureBox = AppHost.Main.picCamera
                                                                                                           loMouse.Invoke(loPic, {New MouseEventArgs(MouseButtons.Left, 1, anX1, anY1, 0)})
                                                                                                           loUp.Invoke(loPic, {New MouseEventArgs(MouseButtons.Left, 1, anX2, anY2, 0)})
                                                                                                           ' Each drag returns the range flag plus the INI's
                                                                                                           ' ENGINE LEFT and BOTTOM, read after the mouse-up.
                                                                                                           Return gnPlateRange & ":" & gf_Ini_Read("ENGINE", "LEFT", "") & "," & gf_Ini_Read("ENGINE", "BOTTOM", "")
                                                                                                       End Function)
        ' The drag needs the unlocked state from PortTests.Unlock, and gsPlateFilePath gives it a
        ' frame.
        PortTests.Unlock()
        AppHost.Run(Sub() gsPlateFilePath = lsFile)
        Try
            ' A drag only 49 pixels wide is ignored: the range stays 0 and the INI 0,0. A drag
            ' from (100,80) to (300,200) sets range 1 and saves LEFT 200 and BOTTOM 400, each the
            ' picture coordinate doubled.
            Assert.Equal("0:0,0", Drag(100, 80, 149, 200))
            Assert.Equal("1:200,400", Drag(100, 80, 300, 200))
        Finally
            ' Finally turns the range off and saves the engine settings, so later tests run
            ' without a search area.
            AppHost.Run(Sub()
                            gnPlateRange = 0
                            gf_Engine_Save()
                        End Sub)
        End Try
    End Sub

End Class
