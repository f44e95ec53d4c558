''' <summary>The record modules on the real MariaDB, run on the program's UI thread.</summary>
Public Class DatabaseTests

    ''' <summary>
    ''' Any earlier row for the plate is deleted first, so exactly one FIX_CAR row exists. The
    ''' defaults give a car in use ("F"), valid for decades, allowed at gate 1 on every weekday.
    ''' Each optional argument breaks one rule for PassageTests.
    ''' </summary>
    Public Shared Sub AddCar(asPlate As String, Optional asUse As String = "F", Optional asStart As String = "2000-01-01",
                             Optional asEnd As String = "2099-12-31", Optional asGates As String = "1",
                             Optional asWeek As String = "일,월,화,수,목,금,토")
        AppHost.Sql("DELETE FROM FIX_CAR WHERE CAR_NUM = '" & asPlate & "'")
        AppHost.Sql("INSERT INTO FIX_CAR (NOUSE, CAR_NUM, START_DAY, END_DAY, COMPANY, GRUP, NAME, GATE_SEL, WEEK) VALUES ('" &
                    asUse & "', '" & asPlate & "', '" & asStart & "', '" & asEnd & "', '회사', '부서', '홍길동', '" & asGates & "', '" & asWeek & "')")
    End Sub

    ''' <summary>
    ''' The record is cleared first, so a miss cannot leave an older match in T_FIX_CAR. A hit
    ''' returns the plate now held in the record, and a miss returns "-".
    ''' </summary>
    Private Shared Function Find(asPlate As String, asNo As String, anMode As Integer) As String
        Return AppHost.Run(Function()
                               gf_DB_Fix_Car_Clear()
                               Return If(gf_Fix_Car_Find(asPlate, asNo, anMode), T_FIX_CAR.DATA_CAR_NUM, "-")
                           End Function)
    End Function

    <Fact>
    Public Sub FixCarFind_ModeZeroIsExact()
        AddCar("71가7001")
        ' Mode 0 needs the whole plate. Changing only 가 to 나 finds nothing, even with the same
        ' digits.
        Assert.Equal("71가7001", Find("71가7001", "717001", 0))
        Assert.Equal("-", Find("71나7001", "717001", 0))
    End Sub

    <Fact>
    Public Sub FixCarFind_ModeOneMatchesTheDigitsOfEachPlateLength()
        AddCar("72가7002")
        AddCar("173가7003")
        AddCar("서울74가7004")
        ' Mode 1 finds the car by its digits, so a different letter or region still matches for
        ' 7-, 8- and 9-character plates. Digits with no stored car give "-".
        Assert.Equal("72가7002", Find("72나7002", "727002", 1))
        Assert.Equal("173가7003", Find("173나7003", "1737003", 1))
        Assert.Equal("서울74가7004", Find("경기74나7004", "747004", 1))
        Assert.Equal("-", Find("75나7005", "757005", 1))
    End Sub

    <Fact>
    Public Sub FixCarFind_EmptyArgumentFindsNothing()
        AddCar("76가7006")
        ' An empty plate or an empty digit string finds nothing, even when the other argument
        ' would match.
        Assert.Equal("-", Find("", "767006", 0))
        Assert.Equal("-", Find("76가7006", "", 0))
    End Sub

    <Fact>
    Public Sub FixCarLoad_FillsTheRecordOrLeavesItWhenMissing()
        AddCar("77가7007")
        ' Load fills the name, gate selection and use flag from the row AddCar wrote.
        Assert.Equal("홍길동|1|F", AppHost.Run(Function()
                                                gf_DB_Fix_Car_Clear()
                                                gf_DB_Fix_Car_Load("77가7007")
                                                Return T_FIX_CAR.DATA_NAME & "|" & T_FIX_CAR.DATA_GATE_SEL & "|" & T_FIX_CAR.DATA_USE
                                            End Function))
        ' A plate with no row returns False and leaves the previous load in T_FIX_CAR, as the next
        ' line checks.
        Assert.False(AppHost.Run(Function() gf_DB_Fix_Car_Load("77가0000")))
        Assert.Equal("77가7007", AppHost.Run(Function() T_FIX_CAR.DATA_CAR_NUM))
    End Sub

    <Fact>
    Public Sub GateLogAndPassageList_SaveOneRowEach()
        ' The record is cleared so only the fields set here are saved. The row's time must read
        ' back exactly as written.
        Assert.True(AppHost.Run(Function()
                                    gf_DB_Gate_Log_Clear()
                                    T_GATE_LOG.DATA_DATETIME = "2026-01-02 03:04:05"
                                    T_GATE_LOG.DATA_MC = "시험 입구"
                                    T_GATE_LOG.DATA_CAR_NUM = "78가7008"
                                    Return gf_DB_Gate_Log_Save()
                                End Function))
        Assert.Equal("2026-01-02 03:04:05", AppHost.Sql("SELECT G_DATETIME FROM GATE_LOG WHERE G_CARNUM = '78가7008'"))

        Assert.True(AppHost.Run(Function()
                                    gf_DB_Fix_Car_List_Clear()
                                    T_FIX_CAR_LIST.DATA_CAR_NUM = "78가7008"
                                    ' The name holds a single quote and a backslash. Reading it
                                    ' back unchanged shows Save stores such text intact.
                                    T_FIX_CAR_LIST.DATA_NAME = "O'Neil \ 씨"
                                    T_FIX_CAR_LIST.DATA_IO_TIME = "2026-01-02 03:04:05"
                                    Return gf_DB_Fix_Car_List_Save()
                                End Function))
        Assert.Equal("O'Neil \ 씨", AppHost.Sql("SELECT NAME FROM FIX_CAR_LIST WHERE CAR_NUM = '78가7008'"))
    End Sub

    <Fact>
    Public Sub UnCarSave_AddsANewPlateOnce_ThenUpdatesIt()
        ' Old rows are removed so the count starts at zero. Two saves with different MC values
        ' must leave one row holding the second value, so the second save updates rather than
        ' inserts.
        AppHost.Sql("DELETE FROM UN_CAR WHERE CAR_NUM = '79가7009'")
        For Each lsMC As String In {"첫째", "둘째"}
            Assert.True(AppHost.Run(Function()
                                        gf_DB_Un_Car_Clear()
                                        T_UN_CAR.DATA_CAR_NUM = "79가7009"
                                        T_UN_CAR.DATA_MC = lsMC
                                        T_UN_CAR.DATA_IN_TIME = "2026-01-02 03:04:05"
                                        Return gf_DB_Un_Car_Save()
                                    End Function))
        Next
        Assert.Equal(1L, AppHost.Sql("SELECT COUNT(*) FROM UN_CAR WHERE CAR_NUM = '79가7009'"))
        Assert.Equal("둘째", AppHost.Sql("SELECT MC FROM UN_CAR WHERE CAR_NUM = '79가7009'"))
    End Sub

    <Fact>
    Public Sub FailingQueries_ReturnFalse()
        ' A failing INSERT and a failing SELECT both return False instead of throwing.
        Assert.False(AppHost.Run(Function() gf_Database_Execute("INSERT INTO NO_SUCH_TABLE VALUES (1)")))
        Assert.False(AppHost.Run(Function() gf_Database_Reader("SELECT * FROM NO_SUCH_TABLE", DBRS1, DBCmd1)))
        Assert.False(AppHost.Run(Function()
                                     ' With the connection closed, both the save and the check
                                     ' must be False; Or evaluates both. Finally reopens the
                                     ' shared connection for later tests.
                                     gf_Database_Close()
                                     Try
                                         Return gf_DB_Gate_Log_Save() Or gf_Database_Check()
                                     Finally
                                         gf_Database_Open()
                                     End Try
                                 End Function))
    End Sub

End Class
