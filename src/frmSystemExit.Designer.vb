<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSystemExit
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.labMessage = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'labMessage
        '
        Me.labMessage.Location = New System.Drawing.Point(12, 20)
        Me.labMessage.Name = "labMessage"
        Me.labMessage.Size = New System.Drawing.Size(296, 30)
        Me.labMessage.TabIndex = 0
        Me.labMessage.Text = "종료하시겠습니까?"
        Me.labMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(68, 68)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 40)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "확인"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(172, 68)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 40)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "취소"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmSystemExit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 124)
        Me.ControlBox = False
        Me.Controls.Add(Me.labMessage)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSystemExit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "시스템 종료"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents labMessage As Label
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button
End Class
