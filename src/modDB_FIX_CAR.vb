''' <summary>
''' Keeps one season-pass vehicle record in the shared T_FIX_CAR and fills it from the FIX_CAR
''' table. gf_DB_Fix_Car_Clear empties it, gf_DB_Fix_Car_Load fills it from an exact CAR_NUM match,
''' and gf_Fix_Car_Find fills it from an exact or a prefix-and-suffix match. Both readers build SQL
''' text in DBSQL1 with values escaped by SqlText, run it through gf_Database_Reader into DBRS1,
''' copy only the first row and close DBRS1 on every path. The record is written only when a row is
''' read, so a failed lookup leaves its previous contents in place, and each function reports its
''' outcome as a Boolean.
''' </summary>
Module modDB_FIX_CAR
    ''' <summary>
    ''' Shared by every function here and by callers; because TYPE_FIX_CAR is a Structure, assigning
    ''' it to another variable takes a copy, not a reference.
    ''' </summary>
    Public T_FIX_CAR As TYPE_FIX_CAR

    ''' <summary>
    ''' Passed to gf_Log_Keep as the section name for every log line this module writes.
    ''' </summary>
    Private SectionName As String = "DB_FIX_CAR"

    ''' <summary>
    ''' Every field is a String, dates included, holding whatever ToString gives for the matching
    ''' FIX_CAR column; a database NULL becomes an empty string.
    ''' </summary>
    Public Structure TYPE_FIX_CAR
        Public DATA_NO As String
        Public DATA_USE As String
        Public DATA_ANTI As String
        Public DATA_CAR_NUM As String
        Public DATA_CAR_JONG As String
        Public DATA_MODEL As String
        Public DATA_START_DAY As String
        Public DATA_END_DAY As String
        Public DATA_COMPANY As String
        Public DATA_GROUP As String
        Public DATA_NAME As String
        Public DATA_TEL As String
        Public DATA_HP As String
        Public DATA_UHD As String
        Public DATA_GATE_SEL As String
        Public DATA_WEEK As String
    End Structure

    ''' <summary>
    ''' Makes a value fit inside a single-quoted SQL literal by doubling backslashes and then single
    ''' quotes, so A'B\C becomes A''B\\C; callers add the surrounding quotes themselves.
    ''' </summary>
    Private Function SqlText(ByVal asValue As String) As String
        Return Replace(Replace(asValue, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Sets all sixteen fields to String.Empty; call it before a lookup when a miss must show as
    ''' blank fields rather than as the last vehicle found.
    ''' </summary>
    Public Function gf_DB_Fix_Car_Clear() As Boolean

        Try
            With T_FIX_CAR
                .DATA_NO = String.Empty
                .DATA_USE = String.Empty
                .DATA_ANTI = String.Empty
                .DATA_CAR_NUM = String.Empty
                .DATA_CAR_JONG = String.Empty
                .DATA_MODEL = String.Empty
                .DATA_START_DAY = String.Empty
                .DATA_END_DAY = String.Empty
                .DATA_COMPANY = String.Empty
                .DATA_GROUP = String.Empty
                .DATA_NAME = String.Empty
                .DATA_TEL = String.Empty
                .DATA_HP = String.Empty
                .DATA_UHD = String.Empty
                .DATA_GATE_SEL = String.Empty
                .DATA_WEEK = String.Empty
            End With
            gf_DB_Fix_Car_Clear = True
        Catch ex As Exception
            gf_DB_Fix_Car_Clear = False
        End Try
    End Function

    ''' <summary>
    ''' Matches on exact CAR_NUM equality, and unlike gf_Fix_Car_Find it logs a miss as well as a
    ''' failed query.
    ''' </summary>
    Public Function gf_DB_Fix_Car_Load(ByVal asPlateID As String) As Boolean

        ' An empty or Nothing plate (Len gives 0 for both) returns False at once, with no query
        ' and no log entry.
        If Len(asPlateID) < 1 Then
            gf_DB_Fix_Car_Load = False
            Exit Function
        End If

        Try
            DBSQL1 = ""
            DBSQL1 = DBSQL1 & vbCrLf & "SELECT *"
            DBSQL1 = DBSQL1 & vbCrLf & "  FROM FIX_CAR"
            DBSQL1 = DBSQL1 & vbCrLf & " WHERE CAR_NUM                      = '" & SqlText(asPlateID) & "'"

            ' With duplicate CAR_NUM values and no ORDER BY, the database's row order decides
            ' which row fills the record.
            If gf_Database_Reader(DBSQL1, DBRS1, DBCmd1) = True Then
                If DBRS1.Read Then
                    With T_FIX_CAR
                        .DATA_NO = DBRS1.Item("NO").ToString()
                        ' Column names differ from field names in two places: NOUSE fills DATA_USE
                        ' and GRUP fills DATA_GROUP.
                        .DATA_USE = DBRS1.Item("NOUSE").ToString()
                        .DATA_ANTI = DBRS1.Item("ANTI").ToString()
                        .DATA_CAR_NUM = DBRS1.Item("CAR_NUM").ToString()
                        .DATA_CAR_JONG = DBRS1.Item("CAR_JONG").ToString()
                        .DATA_MODEL = DBRS1.Item("MODEL").ToString()
                        .DATA_START_DAY = DBRS1.Item("START_DAY").ToString()
                        .DATA_END_DAY = DBRS1.Item("END_DAY").ToString()
                        .DATA_COMPANY = DBRS1.Item("COMPANY").ToString()
                        .DATA_GROUP = DBRS1.Item("GRUP").ToString()
                        .DATA_NAME = DBRS1.Item("NAME").ToString()
                        .DATA_TEL = DBRS1.Item("TEL").ToString()
                        .DATA_HP = DBRS1.Item("HP").ToString()
                        .DATA_UHD = DBRS1.Item("UHD").ToString()
                        .DATA_GATE_SEL = DBRS1.Item("GATE_SEL").ToString()
                        .DATA_WEEK = DBRS1.Item("WEEK").ToString()
                    End With
                    DBRS1.Close()
                    gf_DB_Fix_Car_Load = True
                Else
                    ' A missing row is logged with the same text as a failed query below, so the
                    ' log alone does not tell the two apart.
                    DBRS1.Close()
                    Call gf_Log_Keep(SectionName, "정기차량 데이터 불러오기에 실패하였습니다.")
                    gf_DB_Fix_Car_Load = False
                End If
            Else
                DBRS1.Close()
                Call gf_Log_Keep(SectionName, "정기차량 데이터 불러오기에 실패하였습니다.")
                gf_DB_Fix_Car_Load = False
            End If

        Catch ex As Exception
            DBRS1.Close()
            ' The exception message is appended to the log text, which is what separates this path
            ' from the other two in the log.
            Call gf_Log_Keep(SectionName, "정기차량 데이터 불러오기에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_DB_Fix_Car_Load = False
        End Try

    End Function

    ''' <summary>
    ''' Finds a season-pass vehicle and fills T_FIX_CAR from the first matching row. Both strings
    ''' must be non-empty, even in mode 0 where asPlateNo is not used. Failures without an exception
    ''' return False without logging.
    ''' </summary>
    Public Function gf_Fix_Car_Find(ByVal asPlateID As String, ByVal asPlateNo As String, ByVal anMode As Integer) As Boolean

        ' Set after a row is read: True only if that row's CAR_NUM is non-empty.
        Dim lbFind As Boolean = False


        If Len(asPlateID) < 1 Then
            gf_Fix_Car_Find = False
            Exit Function
        ElseIf Len(asPlateNo) < 1 Then
            gf_Fix_Car_Find = False
            Exit Function
        End If

        Try
            DBSQL1 = ""
            DBSQL1 = DBSQL1 & vbCrLf & "SELECT *"
            DBSQL1 = DBSQL1 & vbCrLf & "  FROM FIX_CAR"

            ' Mode 0 is an exact match on asPlateID. Any mode other than 0 or 1 adds no WHERE
            ' clause, so the first row of the whole table is taken.
            Select Case anMode
                Case 0
                    DBSQL1 = DBSQL1 & vbCrLf & " WHERE CAR_NUM              = '" & SqlText(asPlateID) & "'"
                Case 1
                    ' The length of asPlateID picks the prefix width, but both the prefix and the
                    ' suffix are taken from asPlateNo. Left and Right return the whole string when
                    ' it is shorter than the count.
                    If Len(asPlateID) = 9 Then
                        ' For a 9-character asPlateID, characters 3 and 4 of the stored plate must
                        ' start with the first two characters of asPlateNo, and the plate must end
                        ' with its last four.
                        DBSQL1 = DBSQL1 & vbCrLf & " WHERE SUBSTR(CAR_NUM, 3, 2)    LIKE  '" & SqlText(Left(asPlateNo, 2)) & "%'"
                        DBSQL1 = DBSQL1 & vbCrLf & "   AND CAR_NUM                  LIKE '%" & SqlText(Right(asPlateNo, 4)) & "'"
                    ElseIf Len(asPlateID) = 8 Then
                        ' For an 8-character asPlateID and asPlateNo = "12345678", this gives CAR_NUM
                        ' LIKE '123%' AND CAR_NUM LIKE '%5678'.
                        DBSQL1 = DBSQL1 & vbCrLf & " WHERE CAR_NUM                  LIKE  '" & SqlText(Left(asPlateNo, 3)) & "%'"
                        DBSQL1 = DBSQL1 & vbCrLf & "   AND CAR_NUM                  LIKE '%" & SqlText(Right(asPlateNo, 4)) & "'"
                    ElseIf Len(asPlateID) = 7 Then
                        ' The 7-character branch and the fallback below build the same filter; for
                        ' asPlateNo = "12AB3456" both give CAR_NUM LIKE '12%' AND CAR_NUM LIKE
                        ' '%3456'.
                        DBSQL1 = DBSQL1 & vbCrLf & " WHERE CAR_NUM                  LIKE  '" & SqlText(Left(asPlateNo, 2)) & "%'"
                        DBSQL1 = DBSQL1 & vbCrLf & "   AND CAR_NUM                  LIKE '%" & SqlText(Right(asPlateNo, 4)) & "'"
                    Else
                        ' Any asPlateID length other than 7, 8 or 9 lands here; a short asPlateNo
                        ' such as "AB" gives LIKE 'AB%' AND LIKE '%AB'.
                        DBSQL1 = DBSQL1 & vbCrLf & " WHERE CAR_NUM                  LIKE  '" & SqlText(Left(asPlateNo, 2)) & "%'"
                        DBSQL1 = DBSQL1 & vbCrLf & "   AND CAR_NUM                  LIKE '%" & SqlText(Right(asPlateNo, 4)) & "'"
                    End If
            End Select

            ' Mode 1 patterns can match several plates, e.g. '12%' with '%3456' matches both
            ' 12AB3456 and 123C3456, and which one is copied depends on the database's row order.
            If gf_Database_Reader(DBSQL1, DBRS1, DBCmd1) = True Then
                If DBRS1.Read Then
                    With T_FIX_CAR
                        .DATA_NO = DBRS1.Item("NO").ToString()
                        .DATA_USE = DBRS1.Item("NOUSE").ToString()
                        .DATA_ANTI = DBRS1.Item("ANTI").ToString()
                        .DATA_CAR_NUM = DBRS1.Item("CAR_NUM").ToString()
                        .DATA_CAR_JONG = DBRS1.Item("CAR_JONG").ToString()
                        .DATA_MODEL = DBRS1.Item("MODEL").ToString()
                        .DATA_START_DAY = DBRS1.Item("START_DAY").ToString()
                        .DATA_END_DAY = DBRS1.Item("END_DAY").ToString()
                        .DATA_COMPANY = DBRS1.Item("COMPANY").ToString()
                        .DATA_GROUP = DBRS1.Item("GRUP").ToString()
                        .DATA_NAME = DBRS1.Item("NAME").ToString()
                        .DATA_TEL = DBRS1.Item("TEL").ToString()
                        .DATA_HP = DBRS1.Item("HP").ToString()
                        .DATA_UHD = DBRS1.Item("UHD").ToString()
                        .DATA_GATE_SEL = DBRS1.Item("GATE_SEL").ToString()
                        .DATA_WEEK = DBRS1.Item("WEEK").ToString()

                    End With
                    ' A row whose CAR_NUM is empty or NULL still overwrites T_FIX_CAR but is
                    ' reported as not found.
                    If Len(DBRS1.Item("CAR_NUM").ToString()) < 1 Then
                        lbFind = False
                    Else
                        lbFind = True
                    End If
                    DBRS1.Close()
                    gf_Fix_Car_Find = lbFind
                Else
                    DBRS1.Close()
                    gf_Fix_Car_Find = False
                End If
            Else
                DBRS1.Close()
                gf_Fix_Car_Find = False
            End If

        Catch ex As Exception
            ' If the exception came while copying columns, T_FIX_CAR may already be partly
            ' overwritten with the new row.
            DBRS1.Close()
            Call gf_Log_Keep(SectionName, "정기차량 데이터 검색에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Fix_Car_Find = False
        End Try

    End Function

End Module
