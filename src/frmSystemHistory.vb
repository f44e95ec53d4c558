Option Explicit On

''' <summary>
''' 입출차 관리: FIX_CAR_LIST between two dates (both included), plate search, read-only.
''' </summary>
Public Class frmSystemHistory
    '-------------------------------------------------------------------------------
    ' 폼 변수 선언
    '-------------------------------------------------------------------------------
    Private SectionName As String = String.Empty

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        SectionName = UCase(Me.Name)
        ' Both pickers start at today, so the first list holds only today's passages.
        dtpStart.Value = Today
        dtpEnd.Value = Today
        Call lf_List_Load()

    End Sub

    Private Sub lf_List_Load()

        ' LEFT(IO_TIME, 10) compares only the first ten characters as text against yyyy-MM-dd
        ' strings. When IO_TIME starts with its date, BETWEEN includes whole days at both ends:
        ' with start and end both today, a passage at 23:59 today still matches. The plate pattern
        ' wraps the search text in %, so an empty box matches every plate and 12 matches any plate
        ' containing 12.
        grdList.DataSource = gf_Database_Table("SELECT * FROM FIX_CAR_LIST" &
                                               " WHERE LEFT(IO_TIME, 10) BETWEEN @START AND @END AND CAR_NUM LIKE @CAR_NUM" &
                                               " ORDER BY IO_TIME DESC",
                                               New MySqlParameter("@START", Format(dtpStart.Value, "yyyy-MM-dd")),
                                               New MySqlParameter("@END", Format(dtpEnd.Value, "yyyy-MM-dd")),
                                               New MySqlParameter("@CAR_NUM", "%" & txtSearch.Text & "%"))

    End Sub

    '-------------------------------------------------------------------------------
    ' 버튼이벤트 처리 시작
    '-------------------------------------------------------------------------------
    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click

        Call lf_List_Load()

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub
End Class
