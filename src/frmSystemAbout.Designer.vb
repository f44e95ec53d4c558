<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSystemAbout
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSystemAbout))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labAppGuide2 = New System.Windows.Forms.Label()
        Me.labAppGuide1 = New System.Windows.Forms.Label()
        Me.labAppCopyright = New System.Windows.Forms.Label()
        Me.txtAppMade = New System.Windows.Forms.Label()
        Me.labAppMade = New System.Windows.Forms.Label()
        Me.txtAppPath = New System.Windows.Forms.Label()
        Me.labAppPath = New System.Windows.Forms.Label()
        Me.txtAppVers = New System.Windows.Forms.Label()
        Me.labAppVers = New System.Windows.Forms.Label()
        Me.txtAppType = New System.Windows.Forms.Label()
        Me.labAppType = New System.Windows.Forms.Label()
        Me.txtAppDesc = New System.Windows.Forms.Label()
        Me.labAppDesc = New System.Windows.Forms.Label()
        Me.txtAppName = New System.Windows.Forms.Label()
        Me.labAppName = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.linkWeb = New System.Windows.Forms.LinkLabel()
        Me.cmdClose = New System.Windows.Forms.Button()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 274)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(329, 12)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "민사 및 형사법에 의해 엄격히 규제되어 기소 사유가 됩니다."
        '
        'labAppGuide2
        '
        Me.labAppGuide2.AutoSize = True
        Me.labAppGuide2.Location = New System.Drawing.Point(27, 253)
        Me.labAppGuide2.Name = "labAppGuide2"
        Me.labAppGuide2.Size = New System.Drawing.Size(353, 12)
        Me.labAppGuide2.TabIndex = 82
        Me.labAppGuide2.Text = "이 프로그램의 전부 또는 일부를 무단으로 복제, 배표하는 행위는"
        '
        'labAppGuide1
        '
        Me.labAppGuide1.AutoSize = True
        Me.labAppGuide1.Location = New System.Drawing.Point(27, 232)
        Me.labAppGuide1.Name = "labAppGuide1"
        Me.labAppGuide1.Size = New System.Drawing.Size(349, 12)
        Me.labAppGuide1.TabIndex = 81
        Me.labAppGuide1.Text = "경고 : 본 프로그램은 제품은 저작권법 협약의 보호를 받습니다. "
        '
        'labAppCopyright
        '
        Me.labAppCopyright.AutoSize = True
        Me.labAppCopyright.Location = New System.Drawing.Point(27, 198)
        Me.labAppCopyright.Name = "labAppCopyright"
        Me.labAppCopyright.Size = New System.Drawing.Size(326, 12)
        Me.labAppCopyright.TabIndex = 80
        Me.labAppCopyright.Text = "Copyright ⓒ 2018 Quaritia Corporation. All rights reserved."
        '
        'txtAppMade
        '
        Me.txtAppMade.AutoSize = True
        Me.txtAppMade.Location = New System.Drawing.Point(161, 158)
        Me.txtAppMade.Name = "txtAppMade"
        Me.txtAppMade.Size = New System.Drawing.Size(51, 12)
        Me.txtAppMade.TabIndex = 78
        Me.txtAppMade.Text = "(주)가나다"
        '
        'labAppMade
        '
        Me.labAppMade.AutoSize = True
        Me.labAppMade.Location = New System.Drawing.Point(27, 158)
        Me.labAppMade.Name = "labAppMade"
        Me.labAppMade.Size = New System.Drawing.Size(117, 12)
        Me.labAppMade.TabIndex = 79
        Me.labAppMade.Text = "프로그램 제품소유 : "
        '
        'txtAppPath
        '
        Me.txtAppPath.AutoSize = True
        Me.txtAppPath.Location = New System.Drawing.Point(161, 131)
        Me.txtAppPath.Name = "txtAppPath"
        Me.txtAppPath.Size = New System.Drawing.Size(29, 12)
        Me.txtAppPath.TabIndex = 76
        Me.txtAppPath.Text = "내용"
        '
        'labAppPath
        '
        Me.labAppPath.AutoSize = True
        Me.labAppPath.Location = New System.Drawing.Point(27, 131)
        Me.labAppPath.Name = "labAppPath"
        Me.labAppPath.Size = New System.Drawing.Size(117, 12)
        Me.labAppPath.TabIndex = 77
        Me.labAppPath.Text = "프로그램 설치경로 : "
        '
        'txtAppVers
        '
        Me.txtAppVers.AutoSize = True
        Me.txtAppVers.Location = New System.Drawing.Point(161, 104)
        Me.txtAppVers.Name = "txtAppVers"
        Me.txtAppVers.Size = New System.Drawing.Size(29, 12)
        Me.txtAppVers.TabIndex = 74
        Me.txtAppVers.Text = "내용"
        '
        'labAppVers
        '
        Me.labAppVers.AutoSize = True
        Me.labAppVers.Location = New System.Drawing.Point(27, 104)
        Me.labAppVers.Name = "labAppVers"
        Me.labAppVers.Size = New System.Drawing.Size(117, 12)
        Me.labAppVers.TabIndex = 75
        Me.labAppVers.Text = "프로그램 제품버젼 : "
        '
        'txtAppType
        '
        Me.txtAppType.AutoSize = True
        Me.txtAppType.Location = New System.Drawing.Point(161, 77)
        Me.txtAppType.Name = "txtAppType"
        Me.txtAppType.Size = New System.Drawing.Size(29, 12)
        Me.txtAppType.TabIndex = 72
        Me.txtAppType.Text = "내용"
        '
        'labAppType
        '
        Me.labAppType.AutoSize = True
        Me.labAppType.Location = New System.Drawing.Point(27, 77)
        Me.labAppType.Name = "labAppType"
        Me.labAppType.Size = New System.Drawing.Size(117, 12)
        Me.labAppType.TabIndex = 73
        Me.labAppType.Text = "프로그램 제품타입 : "
        '
        'txtAppDesc
        '
        Me.txtAppDesc.AutoSize = True
        Me.txtAppDesc.Location = New System.Drawing.Point(161, 50)
        Me.txtAppDesc.Name = "txtAppDesc"
        Me.txtAppDesc.Size = New System.Drawing.Size(29, 12)
        Me.txtAppDesc.TabIndex = 70
        Me.txtAppDesc.Text = "내용"
        '
        'labAppDesc
        '
        Me.labAppDesc.AutoSize = True
        Me.labAppDesc.Location = New System.Drawing.Point(27, 50)
        Me.labAppDesc.Name = "labAppDesc"
        Me.labAppDesc.Size = New System.Drawing.Size(117, 12)
        Me.labAppDesc.TabIndex = 71
        Me.labAppDesc.Text = "프로그램 제품설명 : "
        '
        'txtAppName
        '
        Me.txtAppName.AutoSize = True
        Me.txtAppName.Location = New System.Drawing.Point(161, 23)
        Me.txtAppName.Name = "txtAppName"
        Me.txtAppName.Size = New System.Drawing.Size(29, 12)
        Me.txtAppName.TabIndex = 69
        Me.txtAppName.Text = "내용"
        '
        'labAppName
        '
        Me.labAppName.AutoSize = True
        Me.labAppName.Location = New System.Drawing.Point(27, 23)
        Me.labAppName.Name = "labAppName"
        Me.labAppName.Size = New System.Drawing.Size(117, 12)
        Me.labAppName.TabIndex = 68
        Me.labAppName.Text = "프로그램 제품명칭 : "
        '
        'picLogo
        '
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(30, 321)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(100, 33)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLogo.TabIndex = 67
        Me.picLogo.TabStop = False
        '
        'linkWeb
        '
        Me.linkWeb.AutoSize = True
        Me.linkWeb.LinkColor = System.Drawing.Color.Black
        Me.linkWeb.Location = New System.Drawing.Point(147, 331)
        Me.linkWeb.Name = "linkWeb"
        Me.linkWeb.Size = New System.Drawing.Size(131, 12)
        Me.linkWeb.TabIndex = 66
        Me.linkWeb.TabStop = True
        Me.linkWeb.Text = "http://www.quaritia.example"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(452, 564)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 40)
        Me.cmdClose.TabIndex = 84
        Me.cmdClose.Text = "닫기"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmSystemAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 616)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.labAppGuide2)
        Me.Controls.Add(Me.labAppGuide1)
        Me.Controls.Add(Me.labAppCopyright)
        Me.Controls.Add(Me.txtAppMade)
        Me.Controls.Add(Me.labAppMade)
        Me.Controls.Add(Me.txtAppPath)
        Me.Controls.Add(Me.labAppPath)
        Me.Controls.Add(Me.txtAppVers)
        Me.Controls.Add(Me.labAppVers)
        Me.Controls.Add(Me.txtAppType)
        Me.Controls.Add(Me.labAppType)
        Me.Controls.Add(Me.txtAppDesc)
        Me.Controls.Add(Me.labAppDesc)
        Me.Controls.Add(Me.txtAppName)
        Me.Controls.Add(Me.labAppName)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.linkWeb)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSystemAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "시스템 정보"
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents labAppGuide2 As Label
    Friend WithEvents labAppGuide1 As Label
    Friend WithEvents labAppCopyright As Label
    Friend WithEvents txtAppMade As Label
    Friend WithEvents labAppMade As Label
    Friend WithEvents txtAppPath As Label
    Friend WithEvents labAppPath As Label
    Friend WithEvents txtAppVers As Label
    Friend WithEvents labAppVers As Label
    Friend WithEvents txtAppType As Label
    Friend WithEvents labAppType As Label
    Friend WithEvents txtAppDesc As Label
    Friend WithEvents labAppDesc As Label
    Friend WithEvents txtAppName As Label
    Friend WithEvents labAppName As Label
    Friend WithEvents picLogo As PictureBox
    Friend WithEvents linkWeb As LinkLabel
    Friend WithEvents cmdClose As Button
End Class
