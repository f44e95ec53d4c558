' Shows application details in an about form: the first time the form is activated, it copies five
' global values into text boxes and logs any failure under the name set at Load, while the link
' label's text is handed to gf_App_Open.
Option Explicit On

Public Class frmSystemAbout
    '-------------------------------------------------------------------------------
    ' 폼 변수 선언
    '-------------------------------------------------------------------------------
    Private SectionName As String = String.Empty
    ''' <summary>
    ''' Guards Form_Activated so the text boxes are filled only once, not every time the form
    ''' regains focus.
    ''' </summary>
    Private lbShow As Boolean = False

    '-------------------------------------------------------------------------------
    ' 폼 Load 이벤트 처리 시작
    '-------------------------------------------------------------------------------
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Log section for Form_Activated errors; a form named frmSystemAbout logs under
        ' FRMSYSTEMABOUT.
        SectionName = UCase(Me.Name)

    End Sub

    Private Sub Form_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub Form_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

        If lbShow = False Then
            ' Set before filling, so a failed fill is not retried on later activations.
            lbShow = True

            Try
                '내용 입력
                txtAppName.Text = gsAppName
                txtAppDesc.Text = gsAppDesc
                txtAppType.Text = gsAppType
                txtAppVers.Text = gsAppVers
                txtAppPath.Text = gsAppPath

            Catch ex As Exception
                Call gf_Log_Keep(SectionName, "폼화면 활성화 실패하였습니다." & Space(1) & "(원인 : " & ex.ToString & ")")
            End Try

        End If

    End Sub

    '-------------------------------------------------------------------------------
    ' 버튼이벤트 처리 시작
    '-------------------------------------------------------------------------------
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        Me.Close()
    End Sub

    Private Sub linkWeb_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkWeb.LinkClicked

        ' The label's displayed text is what gets opened, so editing that text changes the target.
        Call gf_App_Open(Me.linkWeb.Text)

    End Sub
End Class
