''' <summary>
''' The station's one MariaDB connection (MySqlConnector), the shared reader and command globals
''' the record modules use, and the helpers for new SQL with parameters.
''' </summary>
Module modSystem_Database

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_DATABASE"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public DBConn As MySqlConnection
    Public DBSQL1 As String = String.Empty
    Public DBEXEC As String = String.Empty
    ''' <summary>An empty reader until the first query succeeds, so the callers' Close never meets Nothing.</summary>
    Public DBRS1 As Common.DbDataReader = New DataTable().CreateDataReader()
    ''' <summary>
    ''' Set by gf_Database_Reader together with DBRS1.
    ''' </summary>
    Public DBCmd1 As MySqlCommand

    ''' <summary>
    ''' Read from [DATABASE] UNCAR, defaulting to "0"; it is only stored here.
    ''' </summary>
    Public gsDBUncar As String = String.Empty

    '=============================================================================================================================================
    ' 데이터베이스 생성
    '=============================================================================================================================================
    Public Function gf_Database_Create() As Boolean
        Dim loBuilder As New MySqlConnectionStringBuilder()

        Try
            With loBuilder
                .Server = gf_Ini_Read("DATABASE", "SERVER", "127.0.0.1")
                ' CUInt throws on a non-numeric port, which fails the whole create and leaves
                ' DBConn unset.
                .Port = CUInt(gf_Ini_Read("DATABASE", "PORT", "3306"))
                .Database = gf_Ini_Read("DATABASE", "NAME", "IDEALPR")
                .UserID = gf_Ini_Read("DATABASE", "USER", "")
                .Password = gf_Ini_Read("DATABASE", "PASSWORD", "")
                ' utf8mb4 carries all Unicode text, Korean included. The 5-second timeout limits
                ' how long Open blocks when the server is unreachable.
                .CharacterSet = "utf8mb4"
                .ConnectionTimeout = 5
            End With

            gsDBUncar = gf_Ini_Read("DATABASE", "UNCAR", "0")

            ' This only builds the connection object; nothing connects until gf_Database_Open.
            DBConn = New MySqlConnection(loBuilder.ConnectionString)

            gf_Database_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "데이터베이스 생성에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Database_Create = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 데이터베이스 연결 (이미 열려 있으면 그대로)
    '=============================================================================================================================================
    Public Function gf_Database_Open() As Boolean
        Try
            ' An open connection returns at once, with no log. Otherwise Close first brings a
            ' broken connection back to closed so Open can try again, and every reconnect is
            ' logged.
            If DBConn.State = ConnectionState.Open Then
                gf_Database_Open = True
                Exit Function
            End If

            DBConn.Close()
            DBConn.Open()

            Call gf_Log_Keep(SectionName, "데이터베이스 연결에 성공하였습니다.")
            gf_Database_Open = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "데이터베이스 연결에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Database_Open = False
        End Try
    End Function

    Public Function gf_Database_Close() As Boolean
        Try
            DBConn.Close()
            gf_Database_Close = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "데이터베이스 끊기에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Database_Close = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 연결 상태 (열려 있고 응답하면 True)
    '=============================================================================================================================================
    Public Function gf_Database_Check() As Boolean
        Try
            ' State can still say Open after the server is gone, so Ping makes a round trip.
            ' AndAlso skips the Ping when the connection is not open.
            gf_Database_Check = (DBConn.State = ConnectionState.Open) AndAlso DBConn.Ping()
        Catch ex As Exception
            gf_Database_Check = False
        End Try
    End Function

    Public Function gf_Database_Dispose() As Boolean
        Try
            DBConn.Close()
            DBConn.Dispose()
            gf_Database_Dispose = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "데이터베이스 해제에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Database_Dispose = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 조회 (실패하면 aoRS 는 그대로)
    '=============================================================================================================================================
    Public Function gf_Database_Reader(ByVal asSQL As String, ByRef aoRS As Common.DbDataReader, ByRef aoCmd As MySqlCommand) As Boolean
        Try
            ' The previous reader is closed first, because the connection serves one open reader
            ' at a time. Callers must close the returned reader before running any other command
            ' on DBConn.
            If aoRS IsNot Nothing AndAlso Not aoRS.IsClosed Then aoRS.Close()

            ' The SQL runs exactly as given, with no parameters.
            Dim loCmd As New MySqlCommand(asSQL, DBConn)
            Dim loRS As MySqlDataReader = loCmd.ExecuteReader()

            ' The ByRef outputs are assigned only after ExecuteReader succeeds. On failure, an old
            ' reader may already be closed even though the reference is kept.
            aoCmd = loCmd
            aoRS = loRS
            gf_Database_Reader = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "데이터베이스 조회에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Database_Reader = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 실행 (값은 매개변수로)
    '=============================================================================================================================================
    Public Function gf_Database_Execute(ByVal asSQL As String, ByVal ParamArray aoParams() As MySqlParameter) As Boolean
        Try
            Using loCmd As New MySqlCommand(asSQL, DBConn)
                ' With no parameters passed, the ParamArray is an empty array and nothing is
                ' added. True only means no exception; the affected-row count is dropped.
                loCmd.Parameters.AddRange(aoParams)
                loCmd.ExecuteNonQuery()
            End Using
            gf_Database_Execute = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "데이터베이스 실행에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Database_Execute = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 화면 목록 채우기 (값은 매개변수로)
    '=============================================================================================================================================
    Public Function gf_Database_Table(ByVal asSQL As String, ByVal ParamArray aoParams() As MySqlParameter) As DataTable
        ' On failure the table comes back empty but never Nothing, so a grid can bind to it either
        ' way.
        Dim loTable As New DataTable()
        Try
            Using loCmd As New MySqlCommand(asSQL, DBConn)
                loCmd.Parameters.AddRange(aoParams)
                Using loAdapter As New MySqlDataAdapter(loCmd)
                    ' Fill opens a closed connection for the call and returns it to the state it
                    ' found.
                    loAdapter.Fill(loTable)
                End Using
            End Using
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "데이터베이스 목록 조회에 실패하였습니다.(원인: " & ex.Message & ")")
        End Try
        gf_Database_Table = loTable
    End Function

    '=============================================================================================================================================
    ' 화면 목록의 추가, 수정, 삭제를 테이블에 저장
    '=============================================================================================================================================
    Public Function gf_Database_Save(ByVal aoTable As DataTable, ByVal asTableName As String) As Boolean
        Try
            ' The command builder derives INSERT, UPDATE and DELETE from SELECT * on the table,
            ' which needs a primary key for updates and deletes. Each row is applied according to
            ' its RowState.
            Using loAdapter As New MySqlDataAdapter("SELECT * FROM " & asTableName, DBConn)
                Using loBuilder As New MySqlCommandBuilder(loAdapter)
                    loAdapter.Update(aoTable)
                End Using
            End Using
            gf_Database_Save = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "데이터베이스 저장에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Database_Save = False
        End Try
    End Function

End Module
