''' <summary>
''' Holds one passage record in the module-wide T_FIX_CAR_LIST and inserts it into FIX_CAR_LIST.
''' gf_DB_Fix_Car_List_Clear empties every field, the fields are filled in between, and
''' gf_DB_Fix_Car_List_Save binds each field as a parameter of a single INSERT built in the shared
''' DBEXEC buffer. Because the record is one shared value, a field left unset since the last Clear
''' still holds whatever was last assigned to it when the insert is built.
''' </summary>
Module modDB_Fix_Car_List
    Public T_FIX_CAR_LIST As TYPE_FIX_CAR_LIST

    Private SectionName As String = "DB_FIX_CAR_LIST"

    Public Structure TYPE_FIX_CAR_LIST
        Public DATA_NO As String
        Public DATA_CAR_NUM As String
        Public DATA_COMPANY As String
        Public DATA_GROUP As String
        Public DATA_NAME As String
        Public DATA_CHK As String
        Public DATA_ZONE As String
        Public DATA_STATE As String
        Public DATA_IO_TIME As String
        Public DATA_FN As String
    End Structure

    ''' <summary>
    ''' Each field becomes an empty string, not Nothing, so no earlier record's value carries into
    ''' the next insert.
    ''' </summary>
    Public Function gf_DB_Fix_Car_List_Clear() As Boolean

        Try
            With T_FIX_CAR_LIST
                .DATA_NO = String.Empty
                .DATA_CAR_NUM = String.Empty
                .DATA_COMPANY = String.Empty
                .DATA_GROUP = String.Empty
                .DATA_NAME = String.Empty
                .DATA_CHK = String.Empty
                .DATA_ZONE = String.Empty
                .DATA_STATE = String.Empty
                .DATA_IO_TIME = String.Empty
                .DATA_FN = String.Empty
            End With
            gf_DB_Fix_Car_List_Clear = True
        Catch ex As Exception
            gf_DB_Fix_Car_List_Clear = False
        End Try
    End Function

    ''' <summary>
    ''' Writes one passage row from T_FIX_CAR_LIST. Returns False after logging when the insert
    ''' fails.
    ''' </summary>
    Public Function gf_DB_Fix_Car_List_Save() As Boolean

        Try
            With T_FIX_CAR_LIST
                ' DBEXEC is shared and is rebuilt from empty on each call. Its lines are joined
                ' with CrLf, which the SQL treats as whitespace.
                DBEXEC = ""
                DBEXEC = DBEXEC & vbCrLf & "INSERT INTO FIX_CAR_LIST"
                DBEXEC = DBEXEC & vbCrLf & "    (NO, CAR_NUM, COMPANY, GRUP, NAME, CHK, ZONE, STATE, IO_TIME, FN)"
                DBEXEC = DBEXEC & vbCrLf & "VALUES"
                DBEXEC = DBEXEC & vbCrLf & "    (@NO, @CAR_NUM, @COMPANY, @GRUP, @NAME, @CHK, @ZONE, @STATE, @IO_TIME, @FN)"
                ' Appending an empty string turns a field that was never set (Nothing) into an
                ' empty string, so every parameter gets a string value. DATA_GROUP goes to the
                ' column GRUP.
                If Not gf_Database_Execute(DBEXEC,
                                           New MySqlParameter("@NO", .DATA_NO & ""),
                                           New MySqlParameter("@CAR_NUM", .DATA_CAR_NUM & ""),
                                           New MySqlParameter("@COMPANY", .DATA_COMPANY & ""),
                                           New MySqlParameter("@GRUP", .DATA_GROUP & ""),
                                           New MySqlParameter("@NAME", .DATA_NAME & ""),
                                           New MySqlParameter("@CHK", .DATA_CHK & ""),
                                           New MySqlParameter("@ZONE", .DATA_ZONE & ""),
                                           New MySqlParameter("@STATE", .DATA_STATE & ""),
                                           New MySqlParameter("@IO_TIME", .DATA_IO_TIME & ""),
                                           New MySqlParameter("@FN", .DATA_FN & "")) Then
                    Call gf_Log_Keep(SectionName, "입출차 데이터 저장에 실패하였습니다.")
                    gf_DB_Fix_Car_List_Save = False
                    Exit Function
                End If
            End With

            gf_DB_Fix_Car_List_Save = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "입출차 데이터 저장에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_DB_Fix_Car_List_Save = False
        End Try

    End Function
End Module
