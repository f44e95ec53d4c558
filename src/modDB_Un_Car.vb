''' <summary>
''' Keeps one record in the shared T_UN_CAR and upserts it into the UN_CAR table keyed by CAR_NUM.
''' gf_DB_Un_Car_Save first counts rows with that CAR_NUM to choose ADD or UPDATE, inserts a new row
''' only for ADD, and then runs an UPDATE in both cases. Both statements carry one timestamp and a
''' fixed user ID, other values are escaped with SqlText, and every failure is logged under
''' "DB_UN_CAR" and returned as False.
''' </summary>
Module modDB_Un_Car
    ''' <summary>
    ''' Callers fill this before gf_DB_Un_Car_Save; DATA_CAR_NUM is the key for both the count query
    ''' and the UPDATE.
    ''' </summary>
    Public T_UN_CAR As TYPE_UN_CAR

    Private SectionName As String = "DB_UN_CAR"

    Public Structure TYPE_UN_CAR
        Public DATA_NUM As String
        Public DATA_CARD_NUM As String
        Public DATA_CAR_NUM As String
        Public DATA_KIND As String
        Public DATA_MC As String
        Public DATA_IN_TIME As String
        Public DATA_FN As String
        Public DATA_F_KEY As String
    End Structure

    ''' <summary>
    ''' Doubles backslashes and single quotes, so 12'3 becomes 12''3.
    ''' </summary>
    Private Function SqlText(ByVal asValue As String) As String
        Return Replace(Replace(asValue, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Resets all eight fields; the INSERT writes all eight, so a field left over from an earlier
    ''' record is saved again unless cleared or overwritten.
    ''' </summary>
    Public Function gf_DB_Un_Car_Clear() As Boolean

        Try
            With T_UN_CAR
                .DATA_NUM = String.Empty
                .DATA_CARD_NUM = String.Empty
                .DATA_CAR_NUM = String.Empty
                .DATA_KIND = String.Empty
                .DATA_MC = String.Empty
                .DATA_IN_TIME = String.Empty
                .DATA_FN = String.Empty
                .DATA_F_KEY = String.Empty
            End With
            gf_DB_Un_Car_Clear = True
        Catch ex As Exception
            gf_DB_Un_Car_Clear = False
        End Try
    End Function

    Public Function gf_DB_Un_Car_Save() As Boolean

        Dim lsMode As String = String.Empty
        ' Format gives zero-padded, 24-hour local time text, stored as-is in UPDATE_TIME.
        Dim lsSaveTime As String = Format(Now(), "yyyy-MM-dd HH:mm:ss")

        ' Constant value written to USER_ID by both statements, placed in the SQL text without
        ' escaping.
        Dim lsUserID As String = "시스템"

        ' Row count for DATA_CAR_NUM: 0 picks ADD, 1 or more picks UPDATE.
        Dim lnData As Integer = 0
        Try

            With T_UN_CAR
                DBSQL1 = ""
                DBSQL1 = DBSQL1 & vbCrLf & "SELECT COUNT(CAR_NUM)"
                DBSQL1 = DBSQL1 & vbCrLf & "  FROM UN_CAR"
                DBSQL1 = DBSQL1 & vbCrLf & " WHERE CAR_NUM                      = '" & SqlText(.DATA_CAR_NUM) & "'"

                If gf_Database_Reader(DBSQL1, DBRS1, DBCmd1) = True Then
                    If DBRS1.Read Then
                        ' COUNT returns its number in a single row, read as text and converted
                        ' with CInt; a value CInt cannot convert throws and is handled by the
                        ' catch.
                        lnData = CInt(DBRS1.Item(0).ToString())
                        If lnData < 1 Then
                            lsMode = "ADD"
                        Else
                            lsMode = "UPDATE"
                        End If
                    Else
                        ' If no row comes back at all, the plate is treated as new.
                        lsMode = "ADD"
                    End If
                    DBRS1.Close()
                Else
                    ' A failed count query stops the save before any write.
                    DBRS1.Close()
                    Call gf_Log_Keep(SectionName, "일반차량 데이터 저장에 실패하였습니다.")
                    gf_DB_Un_Car_Save = False
                    Exit Function
                End If
            End With

            With T_UN_CAR
                'DB에 저장
                DBEXEC = ""
                DBEXEC = DBEXEC & vbCrLf & "INSERT INTO UN_CAR"
                DBEXEC = DBEXEC & vbCrLf & "    ("
                DBEXEC = DBEXEC & vbCrLf & "      NUM"
                DBEXEC = DBEXEC & vbCrLf & "    , CARD_NUM"
                DBEXEC = DBEXEC & vbCrLf & "    , CAR_NUM"
                DBEXEC = DBEXEC & vbCrLf & "    , KIND"
                DBEXEC = DBEXEC & vbCrLf & "    , MC"
                DBEXEC = DBEXEC & vbCrLf & "    , IN_TIME"
                DBEXEC = DBEXEC & vbCrLf & "    , FN"
                DBEXEC = DBEXEC & vbCrLf & "    , F_KEY"
                DBEXEC = DBEXEC & vbCrLf & "    , USER_ID"
                DBEXEC = DBEXEC & vbCrLf & "    , UPDATE_TIME"
                DBEXEC = DBEXEC & vbCrLf & "    )"
                DBEXEC = DBEXEC & vbCrLf & "VALUES"
                DBEXEC = DBEXEC & vbCrLf & "    ("
                ' NUM is written only here; the later UPDATE never changes it.
                DBEXEC = DBEXEC & vbCrLf & "      '" & SqlText(.DATA_NUM) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_CARD_NUM) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_CAR_NUM) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_KIND) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_MC) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_IN_TIME) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_FN) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & SqlText(.DATA_F_KEY) & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & lsUserID & "'"
                DBEXEC = DBEXEC & vbCrLf & "    , '" & lsSaveTime & "'"
                DBEXEC = DBEXEC & vbCrLf & "    )"
            End With

            If lsMode = "ADD" Then
                If gf_Database_Execute(DBEXEC) = True Then

                Else
                    Call gf_Log_Keep(SectionName, "일반차량 데이터 저장에 실패하였습니다.")
                    gf_DB_Un_Car_Save = False
                    Exit Function
                End If
            End If

            ' After an insert this sets the same values again on the new row; with 2 existing rows
            ' for the plate, both receive the new values.
            With T_UN_CAR
                DBEXEC = ""
                DBEXEC = DBEXEC & vbCrLf & "UPDATE UN_CAR"
                DBEXEC = DBEXEC & vbCrLf & "   SET CARD_NUM                 = '" & SqlText(.DATA_CARD_NUM) & "'"
                DBEXEC = DBEXEC & vbCrLf & "     , CAR_NUM                  = '" & SqlText(.DATA_CAR_NUM) & "'"
                DBEXEC = DBEXEC & vbCrLf & "     , KIND                     = '" & SqlText(.DATA_KIND) & "'"
                DBEXEC = DBEXEC & vbCrLf & "     , MC                       = '" & SqlText(.DATA_MC) & "'"
                DBEXEC = DBEXEC & vbCrLf & "     , IN_TIME                  = '" & SqlText(.DATA_IN_TIME) & "'"
                DBEXEC = DBEXEC & vbCrLf & "     , FN                       = '" & SqlText(.DATA_FN) & "'"
                DBEXEC = DBEXEC & vbCrLf & "     , F_KEY                    = '" & SqlText(.DATA_F_KEY) & "'"
                DBEXEC = DBEXEC & vbCrLf & "     , USER_ID                  = '" & lsUserID & "'"
                DBEXEC = DBEXEC & vbCrLf & "     , UPDATE_TIME              = '" & lsSaveTime & "'"
                DBEXEC = DBEXEC & vbCrLf & " WHERE CAR_NUM                  = '" & SqlText(.DATA_CAR_NUM) & "'"

                ' If the INSERT succeeded but this UPDATE fails, False is returned while the new
                ' row stays stored.
                If gf_Database_Execute(DBEXEC) = True Then

                Else
                    Call gf_Log_Keep(SectionName, "일반차량 데이터 저장에 실패하였습니다.")
                    gf_DB_Un_Car_Save = False
                    Exit Function
                End If
            End With
            gf_DB_Un_Car_Save = True
        Catch ex As Exception
            ' Exceptions from either query, the CInt conversion or building the text all end here,
            ' with the message logged.
            Call gf_Log_Keep(SectionName, "일반차량 데이터 저장에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_DB_Un_Car_Save = False
        End Try
    End Function
End Module
