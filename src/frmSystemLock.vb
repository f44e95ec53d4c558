Option Explicit On

''' <summary>
''' While locked (gbAppLock False) the right password unlocks and shows frmMain's hidden buttons;
''' while unlocked, 확인 locks again and hides them.
''' </summary>
Public Class frmSystemLock
    '-------------------------------------------------------------------------------
    ' 폼 변수 선언
    '-------------------------------------------------------------------------------
    Private SectionName As String = String.Empty

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        SectionName = UCase(Me.Name)

    End Sub

    ''' <summary>
    ''' This runs each time the form is shown again, not only on first load. Every showing starts
    ''' with an empty password box and the prompt that matches the current state.
    ''' </summary>
    Private Sub Form_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        If Not Me.Visible Then Exit Sub

        txtPassword.Text = String.Empty
        ' The box is only needed to unlock; locking asks for no password.
        txtPassword.Visible = Not gbAppLock
        labMessage.Text = IIf(gbAppLock, "잠금하시겠습니까?", "비밀번호를 입력하세요.")

    End Sub

    ''' <summary>
    ''' This works on the default frmMain instance, and the same eight buttons are always shown or
    ''' hidden together.
    ''' </summary>
    Private Sub lf_Lock_Buttons(ByVal abShow As Boolean)

        With frmMain
            .cmdRetail.Visible = abShow
            .cmdMonthly.Visible = abShow
            .cmdSettings.Visible = abShow
            .cmdHistory.Visible = abShow
            .cmdEngine.Visible = abShow
            .cmdLoop.Visible = abShow
            .cmdGateDown.Visible = abShow
            .cmdGateUp.Visible = abShow
        End With

    End Sub

    '-------------------------------------------------------------------------------
    ' 버튼이벤트 처리 시작
    '-------------------------------------------------------------------------------
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' In the unlocked state, 확인 locks straight away without looking at the box.
        If gbAppLock Then
            gbAppLock = False
            Call lf_Lock_Buttons(False)
            Call gf_Log_Keep(SectionName, "시스템을 잠금하였습니다.")
            Me.Close()
            Exit Sub
        End If

        ' An empty entry only shows the prompt again and is not logged as a failed try.
        If txtPassword.Text.Length < 1 Then
            labMessage.Text = "비밀번호를 입력하세요."
            Exit Sub
        End If

        ' A wrong password clears the box and leaves the form open for another try. Each failure
        ' is logged.
        If txtPassword.Text <> gsAppPassword Then
            labMessage.Text = "비밀번호가 맞지 않습니다."
            txtPassword.Text = String.Empty
            Call gf_Log_Keep(SectionName, "잠금 해제에 실패하였습니다.")
            Exit Sub
        End If

        gbAppLock = True
        Call lf_Lock_Buttons(True)
        Call gf_Log_Keep(SectionName, "시스템 잠금을 해제하였습니다.")
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub
End Class
