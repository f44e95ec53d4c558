Option Explicit On

Public Class frmSystemExit
    '-------------------------------------------------------------------------------
    ' 폼 변수 선언
    '-------------------------------------------------------------------------------
    Private SectionName As String = String.Empty

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        SectionName = UCase(Me.Name)
        ' Every load starts from False, so closing the window any way other than 확인 leaves the
        ' answer as cancel.
        gbAppExit = False

    End Sub

    '-------------------------------------------------------------------------------
    ' 버튼이벤트 처리 시작
    '-------------------------------------------------------------------------------
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' The flag is set before Close, so it is already in place when the form is gone.
        gbAppExit = True
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        gbAppExit = False
        Me.Close()

    End Sub
End Class
