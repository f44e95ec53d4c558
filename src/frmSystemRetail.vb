Option Explicit On

''' <summary>
''' 일반차 관리: UN_CAR in a grid, plate search, delete, save.
''' </summary>
Public Class frmSystemRetail
    '-------------------------------------------------------------------------------
    ' 폼 변수 선언
    '-------------------------------------------------------------------------------
    Private SectionName As String = String.Empty
    ''' <summary>
    ''' This is kept so the delete and save buttons work on the same table the grid is bound to.
    ''' </summary>
    Private loTable As DataTable

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        SectionName = UCase(Me.Name)
        Call lf_List_Load()

    End Sub

    Private Sub lf_List_Load()

        ' Newest arrivals come first, and an empty search box matches every plate.
        loTable = gf_Database_Table("SELECT * FROM UN_CAR WHERE CAR_NUM LIKE @CAR_NUM ORDER BY IN_TIME DESC",
                                    New MySqlParameter("@CAR_NUM", "%" & txtSearch.Text & "%"))
        grdList.DataSource = loTable

    End Sub

    '-------------------------------------------------------------------------------
    ' 버튼이벤트 처리 시작
    '-------------------------------------------------------------------------------
    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click

        Call lf_List_Load()

    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click

        Try
            For Each loRow As DataGridViewRow In grdList.SelectedRows
                ' This marks the bound rows deleted in the table only. The save call after the
                ' loop sends all the deletions at once.
                CType(loRow.DataBoundItem, DataRowView).Row.Delete()
            Next
            ' Deleting and saving happen in one step, with no separate confirmation.
            Call cmdSave_Click(sender, e)
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "일반차량 삭제에 실패하였습니다.(원인: " & ex.Message & ")")
        End Try

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        Try
            ' This commits a pending cell edit to the table before saving.
            grdList.EndEdit()
            If gf_Database_Save(loTable, "UN_CAR") Then
                Call gf_Log_Keep(SectionName, "일반차량 데이터를 저장하였습니다.")
                ' The list is reloaded only after a successful save. On failure, the edits stay in
                ' the grid for another try.
                Call lf_List_Load()
            End If
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "일반차량 저장에 실패하였습니다.(원인: " & ex.Message & ")")
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub
End Class
