''' <summary>
''' Holds one record in the shared T_GATE_LOG and appends part of it as a new GATE_LOG row. Callers
''' fill the fields, optionally after gf_DB_Gate_Log_Clear, then call gf_DB_Gate_Log_Save, which
''' builds an INSERT from SqlText-escaped values, runs it through gf_Database_Execute and logs any
''' failure under the "DB_GATE_LOG" section.
''' </summary>
Module modDB_Gate_Log
    Public T_GATE_LOG As TYPE_GATE_LOG

    Private SectionName As String = "DB_GATE_LOG"
    ''' <summary>
    ''' gf_DB_Gate_Log_Save sends only DATA_DATETIME, DATA_MC, DATA_FN and DATA_CAR_NUM to the
    ''' database.
    ''' </summary>
    Public Structure TYPE_GATE_LOG
        Public DATA_INDEX As String
        Public DATA_DATETIME As String
        Public DATA_MC As String
        Public DATA_FN As String
        Public DATA_CAR_NUM As String
        Public DATA_OWNER As String
        Public DATA_GROUP As String
        Public DATA_GUBUN As String
        Public DATA_POST As String
        Public DATA_UPDATE As String
    End Structure

    ''' <summary>
    ''' Doubles backslashes and then single quotes so the value fits between the quotes added by the
    ''' caller.
    ''' </summary>
    Private Function SqlText(ByVal asValue As String) As String
        Return Replace(Replace(asValue, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Resets all ten fields; without it a field the caller does not set carries over from the
    ''' previous record into the next save.
    ''' </summary>
    Public Function gf_DB_Gate_Log_Clear() As Boolean

        Try
            With T_GATE_LOG
                .DATA_INDEX = String.Empty
                .DATA_DATETIME = String.Empty
                .DATA_MC = String.Empty
                .DATA_FN = String.Empty
                .DATA_CAR_NUM = String.Empty
                .DATA_OWNER = String.Empty
                .DATA_GROUP = String.Empty
                .DATA_GUBUN = String.Empty
                .DATA_POST = String.Empty
                .DATA_UPDATE = String.Empty
            End With
            gf_DB_Gate_Log_Clear = True
        Catch ex As Exception
            gf_DB_Gate_Log_Clear = False
        End Try
    End Function

    ''' <summary>
    ''' Each call inserts a new row with no check for an existing one, so saving the same record
    ''' twice stores it twice; DATA_DATETIME goes in as text exactly as the caller formatted it.
    ''' </summary>
    Public Function gf_DB_Gate_Log_Save() As Boolean

        Try

            With T_GATE_LOG
                DBEXEC = ""
                DBEXEC = DBEXEC & vbCrLf & "INSERT INTO GATE_LOG"
                DBEXEC = DBEXEC & vbCrLf & "    ("
                DBEXEC = DBEXEC & vbCrLf & "      G_DATETIME"
                DBEXEC = DBEXEC & vbCrLf & "    , G_MC"
                DBEXEC = DBEXEC & vbCrLf & "    , G_FN"
                DBEXEC = DBEXEC & vbCrLf & "    , G_CARNUM"
                DBEXEC = DBEXEC & vbCrLf & "    )"
                DBEXEC = DBEXEC & vbCrLf & "VALUES"
                DBEXEC = DBEXEC & vbCrLf & "    ("
                DBEXEC = DBEXEC & vbCrLf & "      '" & SqlText(.DATA_DATETIME) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_MC) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_FN) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_CAR_NUM) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    )"
                ' A False result is logged without a cause; an exception is logged in the catch
                ' with its message instead.
                If gf_Database_Execute(DBEXEC) = True Then
                Else
                    Call gf_Log_Keep(SectionName, "일반차량 데이터 저장에 실패하였습니다.")
                    gf_DB_Gate_Log_Save = False
                    Exit Function
                End If
            End With

            gf_DB_Gate_Log_Save = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "일반차량 데이터 저장에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_DB_Gate_Log_Save = False
        End Try

    End Function
End Module
