Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.picIco5 = New System.Windows.Forms.PictureBox()
        Me.picIco4 = New System.Windows.Forms.PictureBox()
        Me.picIco3 = New System.Windows.Forms.PictureBox()
        Me.picIco2 = New System.Windows.Forms.PictureBox()
        Me.picIco1 = New System.Windows.Forms.PictureBox()
        Me.labTimer = New System.Windows.Forms.Label()
        Me.labTitle = New System.Windows.Forms.Label()
        Me.picTitle = New System.Windows.Forms.PictureBox()
        Me.picTop = New System.Windows.Forms.PictureBox()
        Me.picCamera = New System.Windows.Forms.PictureBox()
        Me.labLogName = New System.Windows.Forms.Label()
        Me.cmdLogClear = New System.Windows.Forms.Button()
        Me.cmdLogView = New System.Windows.Forms.Button()
        Me.txtComport2 = New System.Windows.Forms.TextBox()
        Me.txtComport1 = New System.Windows.Forms.TextBox()
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.labLogFrame = New System.Windows.Forms.Label()
        Me.panPlate = New System.Windows.Forms.Panel()
        Me.labName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.Label()
        Me.txtType = New System.Windows.Forms.Label()
        Me.txtHeight = New System.Windows.Forms.Label()
        Me.labHeight = New System.Windows.Forms.Label()
        Me.labType = New System.Windows.Forms.Label()
        Me.txtClass = New System.Windows.Forms.Label()
        Me.txtPlateNo = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.Label()
        Me.txtSpeed = New System.Windows.Forms.Label()
        Me.labPlateName = New System.Windows.Forms.Label()
        Me.labPlateNo = New System.Windows.Forms.Label()
        Me.labWidth = New System.Windows.Forms.Label()
        Me.labSpeed = New System.Windows.Forms.Label()
        Me.labPlateFrame = New System.Windows.Forms.Label()
        Me.labClass = New System.Windows.Forms.Label()
        Me.txtLanport2 = New System.Windows.Forms.TextBox()
        Me.txtLanport1 = New System.Windows.Forms.TextBox()
        Me.txtCamera = New System.Windows.Forms.TextBox()
        Me.panSystem = New System.Windows.Forms.Panel()
        Me.labDB = New System.Windows.Forms.Label()
        Me.picDB = New System.Windows.Forms.PictureBox()
        Me.labSystemName = New System.Windows.Forms.Label()
        Me.labSystemFrame = New System.Windows.Forms.Label()
        Me.labCAM = New System.Windows.Forms.Label()
        Me.picCAM = New System.Windows.Forms.PictureBox()
        Me.labIOB = New System.Windows.Forms.Label()
        Me.picIOB = New System.Windows.Forms.PictureBox()
        Me.labLED = New System.Windows.Forms.Label()
        Me.picLED = New System.Windows.Forms.PictureBox()
        Me.cmdRetail = New System.Windows.Forms.Button()
        Me.cmdMonthly = New System.Windows.Forms.Button()
        Me.cmdSettings = New System.Windows.Forms.Button()
        Me.cmdHistory = New System.Windows.Forms.Button()
        Me.cmdEngine = New System.Windows.Forms.Button()
        Me.cmdLoop = New System.Windows.Forms.Button()
        Me.cmdGateDown = New System.Windows.Forms.Button()
        Me.cmdGateUp = New System.Windows.Forms.Button()
        Me.panList = New System.Windows.Forms.Panel()
        Me.grdList = New System.Windows.Forms.DataGridView()
        Me.data_time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_plate_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_plate_speed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.labListName = New System.Windows.Forms.Label()
        Me.labListFrame = New System.Windows.Forms.Label()
        Me.cmdTrayIcon = New System.Windows.Forms.Button()
        Me.cmdLock = New System.Windows.Forms.Button()
        Me.panHost = New System.Windows.Forms.Panel()
        Me.labHostName = New System.Windows.Forms.Label()
        Me.labHostFrame = New System.Windows.Forms.Label()
        Me.labHost1 = New System.Windows.Forms.Label()
        Me.picHost1 = New System.Windows.Forms.PictureBox()
        Me.labHost2 = New System.Windows.Forms.Label()
        Me.picHost2 = New System.Windows.Forms.PictureBox()
        Me.picIco6 = New System.Windows.Forms.PictureBox()
        Me.labButtonName = New System.Windows.Forms.Label()
        Me.labButtonFrame = New System.Windows.Forms.Label()
        Me.labGainRaw = New System.Windows.Forms.Label()
        Me.labExposureTimeRaw = New System.Windows.Forms.Label()
        Me.panCamera = New System.Windows.Forms.Panel()
        Me.labLuma = New System.Windows.Forms.Label()
        Me.labWeather = New System.Windows.Forms.Label()
        Me.labCameraFrame = New System.Windows.Forms.Label()
        Me.txtLanport3 = New System.Windows.Forms.TextBox()
        Me.cmdGainCheck = New System.Windows.Forms.Button()
        CType(Me.picIco5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIco4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIco3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIco2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIco1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCamera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPlate.SuspendLayout()
        Me.panSystem.SuspendLayout()
        CType(Me.picDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panList.SuspendLayout()
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panHost.SuspendLayout()
        CType(Me.picHost1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHost2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIco6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCamera.SuspendLayout()
        Me.SuspendLayout()
        '
        'picIco5
        '
        Me.picIco5.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.picIco5.Image = CType(resources.GetObject("picIco5.Image"), System.Drawing.Image)
        Me.picIco5.Location = New System.Drawing.Point(198, 14)
        Me.picIco5.Name = "picIco5"
        Me.picIco5.Size = New System.Drawing.Size(16, 16)
        Me.picIco5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIco5.TabIndex = 114
        Me.picIco5.TabStop = False
        Me.picIco5.Visible = False
        '
        'picIco4
        '
        Me.picIco4.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.picIco4.Image = CType(resources.GetObject("picIco4.Image"), System.Drawing.Image)
        Me.picIco4.Location = New System.Drawing.Point(178, 14)
        Me.picIco4.Name = "picIco4"
        Me.picIco4.Size = New System.Drawing.Size(16, 16)
        Me.picIco4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIco4.TabIndex = 115
        Me.picIco4.TabStop = False
        Me.picIco4.Visible = False
        '
        'picIco3
        '
        Me.picIco3.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.picIco3.Image = CType(resources.GetObject("picIco3.Image"), System.Drawing.Image)
        Me.picIco3.Location = New System.Drawing.Point(158, 14)
        Me.picIco3.Name = "picIco3"
        Me.picIco3.Size = New System.Drawing.Size(16, 16)
        Me.picIco3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIco3.TabIndex = 116
        Me.picIco3.TabStop = False
        Me.picIco3.Visible = False
        '
        'picIco2
        '
        Me.picIco2.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.picIco2.Image = CType(resources.GetObject("picIco2.Image"), System.Drawing.Image)
        Me.picIco2.Location = New System.Drawing.Point(138, 14)
        Me.picIco2.Name = "picIco2"
        Me.picIco2.Size = New System.Drawing.Size(16, 16)
        Me.picIco2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIco2.TabIndex = 117
        Me.picIco2.TabStop = False
        Me.picIco2.Visible = False
        '
        'picIco1
        '
        Me.picIco1.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.picIco1.Image = CType(resources.GetObject("picIco1.Image"), System.Drawing.Image)
        Me.picIco1.Location = New System.Drawing.Point(118, 14)
        Me.picIco1.Name = "picIco1"
        Me.picIco1.Size = New System.Drawing.Size(16, 16)
        Me.picIco1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIco1.TabIndex = 118
        Me.picIco1.TabStop = False
        Me.picIco1.Visible = False
        '
        'labTimer
        '
        Me.labTimer.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labTimer.Font = New System.Drawing.Font("굴림", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labTimer.ForeColor = System.Drawing.Color.White
        Me.labTimer.Location = New System.Drawing.Point(655, 14)
        Me.labTimer.Name = "labTimer"
        Me.labTimer.Size = New System.Drawing.Size(175, 16)
        Me.labTimer.TabIndex = 113
        Me.labTimer.Text = "Date / Time"
        Me.labTimer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labTitle
        '
        Me.labTitle.AutoSize = True
        Me.labTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labTitle.Font = New System.Drawing.Font("굴림", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labTitle.ForeColor = System.Drawing.Color.White
        Me.labTitle.Location = New System.Drawing.Point(60, 14)
        Me.labTitle.Name = "labTitle"
        Me.labTitle.Size = New System.Drawing.Size(42, 16)
        Me.labTitle.TabIndex = 112
        Me.labTitle.Text = "Title"
        Me.labTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picTitle
        '
        Me.picTitle.Image = CType(resources.GetObject("picTitle.Image"), System.Drawing.Image)
        Me.picTitle.Location = New System.Drawing.Point(0, 0)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(50, 45)
        Me.picTitle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTitle.TabIndex = 111
        Me.picTitle.TabStop = False
        '
        'picTop
        '
        Me.picTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.picTop.Location = New System.Drawing.Point(0, 0)
        Me.picTop.Name = "picTop"
        Me.picTop.Size = New System.Drawing.Size(1920, 45)
        Me.picTop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTop.TabIndex = 110
        Me.picTop.TabStop = False
        '
        'picCamera
        '
        Me.picCamera.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.picCamera.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCamera.Cursor = System.Windows.Forms.Cursors.Cross
        Me.picCamera.Location = New System.Drawing.Point(10, 55)
        Me.picCamera.Name = "picCamera"
        Me.picCamera.Size = New System.Drawing.Size(640, 480)
        Me.picCamera.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCamera.TabIndex = 121
        Me.picCamera.TabStop = False
        '
        'labLogName
        '
        Me.labLogName.AutoSize = True
        Me.labLogName.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labLogName.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labLogName.ForeColor = System.Drawing.Color.DarkTurquoise
        Me.labLogName.Location = New System.Drawing.Point(16, 550)
        Me.labLogName.Name = "labLogName"
        Me.labLogName.Size = New System.Drawing.Size(69, 12)
        Me.labLogName.TabIndex = 126
        Me.labLogName.Text = "시스템 로그"
        '
        'cmdLogClear
        '
        Me.cmdLogClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdLogClear.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdLogClear.ForeColor = System.Drawing.Color.Black
        Me.cmdLogClear.Location = New System.Drawing.Point(567, 544)
        Me.cmdLogClear.Name = "cmdLogClear"
        Me.cmdLogClear.Size = New System.Drawing.Size(84, 23)
        Me.cmdLogClear.TabIndex = 124
        Me.cmdLogClear.Text = "로그 삭제"
        Me.cmdLogClear.UseVisualStyleBackColor = True
        '
        'cmdLogView
        '
        Me.cmdLogView.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdLogView.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdLogView.ForeColor = System.Drawing.Color.Black
        Me.cmdLogView.Location = New System.Drawing.Point(481, 544)
        Me.cmdLogView.Name = "cmdLogView"
        Me.cmdLogView.Size = New System.Drawing.Size(84, 23)
        Me.cmdLogView.TabIndex = 122
        Me.cmdLogView.Text = "로그 보기"
        Me.cmdLogView.UseVisualStyleBackColor = True
        '
        'txtComport2
        '
        Me.txtComport2.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtComport2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtComport2.Enabled = False
        Me.txtComport2.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtComport2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtComport2.Location = New System.Drawing.Point(392, 548)
        Me.txtComport2.Name = "txtComport2"
        Me.txtComport2.Size = New System.Drawing.Size(15, 15)
        Me.txtComport2.TabIndex = 130
        '
        'txtComport1
        '
        Me.txtComport1.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtComport1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtComport1.Enabled = False
        Me.txtComport1.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtComport1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtComport1.Location = New System.Drawing.Point(371, 548)
        Me.txtComport1.Name = "txtComport1"
        Me.txtComport1.Size = New System.Drawing.Size(15, 15)
        Me.txtComport1.TabIndex = 127
        '
        'lstLog
        '
        Me.lstLog.Font = New System.Drawing.Font("돋움체", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.Location = New System.Drawing.Point(10, 570)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(640, 108)
        Me.lstLog.TabIndex = 123
        '
        'labLogFrame
        '
        Me.labLogFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labLogFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labLogFrame.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labLogFrame.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.labLogFrame.Location = New System.Drawing.Point(10, 544)
        Me.labLogFrame.Name = "labLogFrame"
        Me.labLogFrame.Size = New System.Drawing.Size(467, 22)
        Me.labLogFrame.TabIndex = 125
        Me.labLogFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panPlate
        '
        Me.panPlate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPlate.Controls.Add(Me.labName)
        Me.panPlate.Controls.Add(Me.txtName)
        Me.panPlate.Controls.Add(Me.txtType)
        Me.panPlate.Controls.Add(Me.txtHeight)
        Me.panPlate.Controls.Add(Me.labHeight)
        Me.panPlate.Controls.Add(Me.labType)
        Me.panPlate.Controls.Add(Me.txtClass)
        Me.panPlate.Controls.Add(Me.txtPlateNo)
        Me.panPlate.Controls.Add(Me.txtWidth)
        Me.panPlate.Controls.Add(Me.txtSpeed)
        Me.panPlate.Controls.Add(Me.labPlateName)
        Me.panPlate.Controls.Add(Me.labPlateNo)
        Me.panPlate.Controls.Add(Me.labWidth)
        Me.panPlate.Controls.Add(Me.labSpeed)
        Me.panPlate.Controls.Add(Me.labPlateFrame)
        Me.panPlate.Controls.Add(Me.labClass)
        Me.panPlate.Location = New System.Drawing.Point(658, 153)
        Me.panPlate.Name = "panPlate"
        Me.panPlate.Size = New System.Drawing.Size(341, 105)
        Me.panPlate.TabIndex = 133
        '
        'labName
        '
        Me.labName.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labName.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labName.ForeColor = System.Drawing.Color.White
        Me.labName.Location = New System.Drawing.Point(10, 45)
        Me.labName.Name = "labName"
        Me.labName.Size = New System.Drawing.Size(60, 15)
        Me.labName.TabIndex = 101
        Me.labName.Text = "차량"
        Me.labName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtName.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtName.ForeColor = System.Drawing.Color.White
        Me.txtName.Location = New System.Drawing.Point(69, 45)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(100, 15)
        Me.txtName.TabIndex = 100
        Me.txtName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtType
        '
        Me.txtType.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtType.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtType.ForeColor = System.Drawing.Color.White
        Me.txtType.Location = New System.Drawing.Point(69, 62)
        Me.txtType.Name = "txtType"
        Me.txtType.Size = New System.Drawing.Size(100, 15)
        Me.txtType.TabIndex = 100
        Me.txtType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHeight
        '
        Me.txtHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtHeight.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtHeight.ForeColor = System.Drawing.Color.White
        Me.txtHeight.Location = New System.Drawing.Point(230, 62)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(100, 15)
        Me.txtHeight.TabIndex = 101
        Me.txtHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labHeight
        '
        Me.labHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labHeight.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labHeight.ForeColor = System.Drawing.Color.White
        Me.labHeight.Location = New System.Drawing.Point(171, 62)
        Me.labHeight.Name = "labHeight"
        Me.labHeight.Size = New System.Drawing.Size(60, 15)
        Me.labHeight.TabIndex = 56
        Me.labHeight.Text = "높이"
        Me.labHeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labType
        '
        Me.labType.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labType.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labType.ForeColor = System.Drawing.Color.White
        Me.labType.Location = New System.Drawing.Point(10, 62)
        Me.labType.Name = "labType"
        Me.labType.Size = New System.Drawing.Size(60, 15)
        Me.labType.TabIndex = 52
        Me.labType.Text = "종류"
        Me.labType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtClass
        '
        Me.txtClass.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtClass.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtClass.ForeColor = System.Drawing.Color.White
        Me.txtClass.Location = New System.Drawing.Point(69, 28)
        Me.txtClass.Name = "txtClass"
        Me.txtClass.Size = New System.Drawing.Size(100, 15)
        Me.txtClass.TabIndex = 102
        Me.txtClass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPlateNo
        '
        Me.txtPlateNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPlateNo.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtPlateNo.ForeColor = System.Drawing.Color.Lime
        Me.txtPlateNo.Location = New System.Drawing.Point(69, 79)
        Me.txtPlateNo.Name = "txtPlateNo"
        Me.txtPlateNo.Size = New System.Drawing.Size(261, 15)
        Me.txtPlateNo.TabIndex = 102
        Me.txtPlateNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWidth
        '
        Me.txtWidth.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtWidth.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtWidth.ForeColor = System.Drawing.Color.White
        Me.txtWidth.Location = New System.Drawing.Point(230, 45)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(100, 15)
        Me.txtWidth.TabIndex = 100
        Me.txtWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSpeed
        '
        Me.txtSpeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSpeed.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtSpeed.ForeColor = System.Drawing.Color.White
        Me.txtSpeed.Location = New System.Drawing.Point(230, 28)
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.Size = New System.Drawing.Size(100, 15)
        Me.txtSpeed.TabIndex = 99
        Me.txtSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labPlateName
        '
        Me.labPlateName.AutoSize = True
        Me.labPlateName.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labPlateName.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labPlateName.ForeColor = System.Drawing.Color.DarkTurquoise
        Me.labPlateName.Location = New System.Drawing.Point(4, 4)
        Me.labPlateName.Name = "labPlateName"
        Me.labPlateName.Size = New System.Drawing.Size(69, 12)
        Me.labPlateName.TabIndex = 100
        Me.labPlateName.Text = "번호판 인식"
        '
        'labPlateNo
        '
        Me.labPlateNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labPlateNo.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labPlateNo.ForeColor = System.Drawing.Color.White
        Me.labPlateNo.Location = New System.Drawing.Point(10, 79)
        Me.labPlateNo.Name = "labPlateNo"
        Me.labPlateNo.Size = New System.Drawing.Size(60, 15)
        Me.labPlateNo.TabIndex = 58
        Me.labPlateNo.Text = "인식"
        Me.labPlateNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labWidth
        '
        Me.labWidth.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labWidth.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labWidth.ForeColor = System.Drawing.Color.White
        Me.labWidth.Location = New System.Drawing.Point(171, 45)
        Me.labWidth.Name = "labWidth"
        Me.labWidth.Size = New System.Drawing.Size(60, 15)
        Me.labWidth.TabIndex = 54
        Me.labWidth.Text = "넓이"
        Me.labWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labSpeed
        '
        Me.labSpeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labSpeed.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labSpeed.ForeColor = System.Drawing.Color.White
        Me.labSpeed.Location = New System.Drawing.Point(171, 28)
        Me.labSpeed.Name = "labSpeed"
        Me.labSpeed.Size = New System.Drawing.Size(60, 15)
        Me.labSpeed.TabIndex = 50
        Me.labSpeed.Text = "속도"
        Me.labSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labPlateFrame
        '
        Me.labPlateFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labPlateFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labPlateFrame.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labPlateFrame.ForeColor = System.Drawing.Color.Goldenrod
        Me.labPlateFrame.Location = New System.Drawing.Point(-1, -1)
        Me.labPlateFrame.Name = "labPlateFrame"
        Me.labPlateFrame.Size = New System.Drawing.Size(342, 22)
        Me.labPlateFrame.TabIndex = 49
        Me.labPlateFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labClass
        '
        Me.labClass.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labClass.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labClass.ForeColor = System.Drawing.Color.White
        Me.labClass.Location = New System.Drawing.Point(10, 28)
        Me.labClass.Name = "labClass"
        Me.labClass.Size = New System.Drawing.Size(60, 15)
        Me.labClass.TabIndex = 62
        Me.labClass.Text = "구분"
        Me.labClass.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLanport2
        '
        Me.txtLanport2.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtLanport2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLanport2.Enabled = False
        Me.txtLanport2.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtLanport2.ForeColor = System.Drawing.Color.White
        Me.txtLanport2.Location = New System.Drawing.Point(434, 548)
        Me.txtLanport2.Name = "txtLanport2"
        Me.txtLanport2.Size = New System.Drawing.Size(15, 15)
        Me.txtLanport2.TabIndex = 147
        '
        'txtLanport1
        '
        Me.txtLanport1.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtLanport1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLanport1.Enabled = False
        Me.txtLanport1.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtLanport1.ForeColor = System.Drawing.Color.White
        Me.txtLanport1.Location = New System.Drawing.Point(413, 548)
        Me.txtLanport1.Name = "txtLanport1"
        Me.txtLanport1.Size = New System.Drawing.Size(15, 15)
        Me.txtLanport1.TabIndex = 100
        '
        'txtCamera
        '
        Me.txtCamera.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtCamera.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCamera.Enabled = False
        Me.txtCamera.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtCamera.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtCamera.Location = New System.Drawing.Point(350, 548)
        Me.txtCamera.Name = "txtCamera"
        Me.txtCamera.Size = New System.Drawing.Size(15, 15)
        Me.txtCamera.TabIndex = 99
        '
        'panSystem
        '
        Me.panSystem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panSystem.Controls.Add(Me.labDB)
        Me.panSystem.Controls.Add(Me.picDB)
        Me.panSystem.Controls.Add(Me.labSystemName)
        Me.panSystem.Controls.Add(Me.labSystemFrame)
        Me.panSystem.Controls.Add(Me.labCAM)
        Me.panSystem.Controls.Add(Me.picCAM)
        Me.panSystem.Controls.Add(Me.labIOB)
        Me.panSystem.Controls.Add(Me.picIOB)
        Me.panSystem.Controls.Add(Me.labLED)
        Me.panSystem.Controls.Add(Me.picLED)
        Me.panSystem.Location = New System.Drawing.Point(658, 55)
        Me.panSystem.Name = "panSystem"
        Me.panSystem.Size = New System.Drawing.Size(341, 43)
        Me.panSystem.TabIndex = 134
        '
        'labDB
        '
        Me.labDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labDB.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labDB.ForeColor = System.Drawing.Color.White
        Me.labDB.Location = New System.Drawing.Point(242, 23)
        Me.labDB.Name = "labDB"
        Me.labDB.Size = New System.Drawing.Size(92, 16)
        Me.labDB.TabIndex = 122
        Me.labDB.Text = "데이터베이스"
        Me.labDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picDB
        '
        Me.picDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.picDB.Image = CType(resources.GetObject("picDB.Image"), System.Drawing.Image)
        Me.picDB.Location = New System.Drawing.Point(226, 23)
        Me.picDB.Name = "picDB"
        Me.picDB.Size = New System.Drawing.Size(16, 16)
        Me.picDB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDB.TabIndex = 121
        Me.picDB.TabStop = False
        '
        'labSystemName
        '
        Me.labSystemName.AutoSize = True
        Me.labSystemName.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labSystemName.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labSystemName.ForeColor = System.Drawing.Color.DarkTurquoise
        Me.labSystemName.Location = New System.Drawing.Point(4, 4)
        Me.labSystemName.Name = "labSystemName"
        Me.labSystemName.Size = New System.Drawing.Size(69, 12)
        Me.labSystemName.TabIndex = 100
        Me.labSystemName.Text = "시스템 상태"
        '
        'labSystemFrame
        '
        Me.labSystemFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labSystemFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labSystemFrame.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labSystemFrame.ForeColor = System.Drawing.Color.Goldenrod
        Me.labSystemFrame.Location = New System.Drawing.Point(-1, -1)
        Me.labSystemFrame.Name = "labSystemFrame"
        Me.labSystemFrame.Size = New System.Drawing.Size(342, 22)
        Me.labSystemFrame.TabIndex = 49
        Me.labSystemFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labCAM
        '
        Me.labCAM.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labCAM.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labCAM.ForeColor = System.Drawing.Color.White
        Me.labCAM.Location = New System.Drawing.Point(20, 23)
        Me.labCAM.Name = "labCAM"
        Me.labCAM.Size = New System.Drawing.Size(55, 16)
        Me.labCAM.TabIndex = 77
        Me.labCAM.Text = "카메라"
        Me.labCAM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picCAM
        '
        Me.picCAM.Image = CType(resources.GetObject("picCAM.Image"), System.Drawing.Image)
        Me.picCAM.Location = New System.Drawing.Point(4, 23)
        Me.picCAM.Name = "picCAM"
        Me.picCAM.Size = New System.Drawing.Size(16, 16)
        Me.picCAM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picCAM.TabIndex = 76
        Me.picCAM.TabStop = False
        '
        'labIOB
        '
        Me.labIOB.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labIOB.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labIOB.ForeColor = System.Drawing.Color.White
        Me.labIOB.Location = New System.Drawing.Point(94, 23)
        Me.labIOB.Name = "labIOB"
        Me.labIOB.Size = New System.Drawing.Size(55, 16)
        Me.labIOB.TabIndex = 81
        Me.labIOB.Text = "입출력"
        Me.labIOB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picIOB
        '
        Me.picIOB.Image = CType(resources.GetObject("picIOB.Image"), System.Drawing.Image)
        Me.picIOB.Location = New System.Drawing.Point(78, 23)
        Me.picIOB.Name = "picIOB"
        Me.picIOB.Size = New System.Drawing.Size(16, 16)
        Me.picIOB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIOB.TabIndex = 80
        Me.picIOB.TabStop = False
        '
        'labLED
        '
        Me.labLED.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labLED.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labLED.ForeColor = System.Drawing.Color.White
        Me.labLED.Location = New System.Drawing.Point(168, 23)
        Me.labLED.Name = "labLED"
        Me.labLED.Size = New System.Drawing.Size(55, 16)
        Me.labLED.TabIndex = 79
        Me.labLED.Text = "전광판"
        Me.labLED.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picLED
        '
        Me.picLED.Image = CType(resources.GetObject("picLED.Image"), System.Drawing.Image)
        Me.picLED.Location = New System.Drawing.Point(152, 23)
        Me.picLED.Name = "picLED"
        Me.picLED.Size = New System.Drawing.Size(16, 16)
        Me.picLED.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLED.TabIndex = 78
        Me.picLED.TabStop = False
        '
        'cmdRetail
        '
        Me.cmdRetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdRetail.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdRetail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRetail.Location = New System.Drawing.Point(743, 624)
        Me.cmdRetail.Name = "cmdRetail"
        Me.cmdRetail.Size = New System.Drawing.Size(85, 54)
        Me.cmdRetail.TabIndex = 142
        Me.cmdRetail.Text = "일반차 관리"
        Me.cmdRetail.UseVisualStyleBackColor = True
        Me.cmdRetail.Visible = False
        '
        'cmdMonthly
        '
        Me.cmdMonthly.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMonthly.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdMonthly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMonthly.Location = New System.Drawing.Point(657, 624)
        Me.cmdMonthly.Name = "cmdMonthly"
        Me.cmdMonthly.Size = New System.Drawing.Size(85, 54)
        Me.cmdMonthly.TabIndex = 141
        Me.cmdMonthly.Text = "정기차 관리"
        Me.cmdMonthly.UseVisualStyleBackColor = True
        Me.cmdMonthly.Visible = False
        '
        'cmdSettings
        '
        Me.cmdSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSettings.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSettings.Location = New System.Drawing.Point(915, 624)
        Me.cmdSettings.Name = "cmdSettings"
        Me.cmdSettings.Size = New System.Drawing.Size(85, 54)
        Me.cmdSettings.TabIndex = 140
        Me.cmdSettings.Text = "시스템 설정"
        Me.cmdSettings.UseVisualStyleBackColor = True
        Me.cmdSettings.Visible = False
        '
        'cmdHistory
        '
        Me.cmdHistory.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdHistory.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdHistory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHistory.Location = New System.Drawing.Point(829, 624)
        Me.cmdHistory.Name = "cmdHistory"
        Me.cmdHistory.Size = New System.Drawing.Size(85, 54)
        Me.cmdHistory.TabIndex = 139
        Me.cmdHistory.Text = "입출차 관리"
        Me.cmdHistory.UseVisualStyleBackColor = True
        Me.cmdHistory.Visible = False
        '
        'cmdEngine
        '
        Me.cmdEngine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEngine.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdEngine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEngine.Location = New System.Drawing.Point(915, 569)
        Me.cmdEngine.Name = "cmdEngine"
        Me.cmdEngine.Size = New System.Drawing.Size(85, 54)
        Me.cmdEngine.TabIndex = 138
        Me.cmdEngine.Text = "번호판 인식"
        Me.cmdEngine.UseVisualStyleBackColor = True
        Me.cmdEngine.Visible = False
        '
        'cmdLoop
        '
        Me.cmdLoop.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdLoop.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdLoop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLoop.Location = New System.Drawing.Point(829, 569)
        Me.cmdLoop.Name = "cmdLoop"
        Me.cmdLoop.Size = New System.Drawing.Size(85, 54)
        Me.cmdLoop.TabIndex = 137
        Me.cmdLoop.Text = "카메라 촬영"
        Me.cmdLoop.UseVisualStyleBackColor = True
        Me.cmdLoop.Visible = False
        '
        'cmdGateDown
        '
        Me.cmdGateDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdGateDown.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdGateDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGateDown.Location = New System.Drawing.Point(743, 569)
        Me.cmdGateDown.Name = "cmdGateDown"
        Me.cmdGateDown.Size = New System.Drawing.Size(85, 54)
        Me.cmdGateDown.TabIndex = 136
        Me.cmdGateDown.Text = "차단기 닫기"
        Me.cmdGateDown.UseVisualStyleBackColor = True
        Me.cmdGateDown.Visible = False
        '
        'cmdGateUp
        '
        Me.cmdGateUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdGateUp.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmdGateUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGateUp.Location = New System.Drawing.Point(657, 569)
        Me.cmdGateUp.Name = "cmdGateUp"
        Me.cmdGateUp.Size = New System.Drawing.Size(85, 54)
        Me.cmdGateUp.TabIndex = 135
        Me.cmdGateUp.Text = "차단기 열기"
        Me.cmdGateUp.UseVisualStyleBackColor = True
        Me.cmdGateUp.Visible = False
        '
        'panList
        '
        Me.panList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.panList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panList.Controls.Add(Me.grdList)
        Me.panList.Controls.Add(Me.labListName)
        Me.panList.Controls.Add(Me.labListFrame)
        Me.panList.Location = New System.Drawing.Point(658, 264)
        Me.panList.Name = "panList"
        Me.panList.Size = New System.Drawing.Size(341, 271)
        Me.panList.TabIndex = 144
        '
        'grdList
        '
        Me.grdList.AllowUserToAddRows = False
        Me.grdList.AllowUserToResizeRows = False
        Me.grdList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.grdList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdList.ColumnHeadersHeight = 32
        Me.grdList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.data_time, Me.data_plate_id, Me.data_plate_speed})
        Me.grdList.Location = New System.Drawing.Point(0, 21)
        Me.grdList.Name = "grdList"
        Me.grdList.ReadOnly = True
        Me.grdList.RowHeadersVisible = False
        Me.grdList.RowTemplate.Height = 23
        Me.grdList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdList.Size = New System.Drawing.Size(340, 249)
        Me.grdList.TabIndex = 144
        '
        'data_time
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.data_time.DefaultCellStyle = DataGridViewCellStyle1
        Me.data_time.HeaderText = "날짜시간"
        Me.data_time.Name = "data_time"
        Me.data_time.ReadOnly = True
        Me.data_time.Width = 140
        '
        'data_plate_id
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.data_plate_id.DefaultCellStyle = DataGridViewCellStyle2
        Me.data_plate_id.HeaderText = "차량번호"
        Me.data_plate_id.Name = "data_plate_id"
        Me.data_plate_id.ReadOnly = True
        '
        'data_plate_speed
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.data_plate_speed.DefaultCellStyle = DataGridViewCellStyle3
        Me.data_plate_speed.HeaderText = "인식속도"
        Me.data_plate_speed.Name = "data_plate_speed"
        Me.data_plate_speed.ReadOnly = True
        '
        'labListName
        '
        Me.labListName.AutoSize = True
        Me.labListName.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labListName.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labListName.ForeColor = System.Drawing.Color.DarkTurquoise
        Me.labListName.Location = New System.Drawing.Point(4, 4)
        Me.labListName.Name = "labListName"
        Me.labListName.Size = New System.Drawing.Size(69, 12)
        Me.labListName.TabIndex = 100
        Me.labListName.Text = "번호판 목록"
        '
        'labListFrame
        '
        Me.labListFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labListFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labListFrame.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labListFrame.ForeColor = System.Drawing.Color.Goldenrod
        Me.labListFrame.Location = New System.Drawing.Point(-1, -1)
        Me.labListFrame.Name = "labListFrame"
        Me.labListFrame.Size = New System.Drawing.Size(342, 22)
        Me.labListFrame.TabIndex = 49
        Me.labListFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdTrayIcon
        '
        Me.cmdTrayIcon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTrayIcon.Image = CType(resources.GetObject("cmdTrayIcon.Image"), System.Drawing.Image)
        Me.cmdTrayIcon.Location = New System.Drawing.Point(976, 10)
        Me.cmdTrayIcon.Name = "cmdTrayIcon"
        Me.cmdTrayIcon.Size = New System.Drawing.Size(24, 24)
        Me.cmdTrayIcon.TabIndex = 145
        Me.cmdTrayIcon.UseVisualStyleBackColor = True
        '
        'cmdLock
        '
        Me.cmdLock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLock.Image = CType(resources.GetObject("cmdLock.Image"), System.Drawing.Image)
        Me.cmdLock.Location = New System.Drawing.Point(946, 10)
        Me.cmdLock.Name = "cmdLock"
        Me.cmdLock.Size = New System.Drawing.Size(24, 24)
        Me.cmdLock.TabIndex = 146
        Me.cmdLock.UseVisualStyleBackColor = True
        '
        'panHost
        '
        Me.panHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panHost.Controls.Add(Me.labHostName)
        Me.panHost.Controls.Add(Me.labHostFrame)
        Me.panHost.Controls.Add(Me.labHost1)
        Me.panHost.Controls.Add(Me.picHost1)
        Me.panHost.Controls.Add(Me.labHost2)
        Me.panHost.Controls.Add(Me.picHost2)
        Me.panHost.Location = New System.Drawing.Point(658, 104)
        Me.panHost.Name = "panHost"
        Me.panHost.Size = New System.Drawing.Size(168, 43)
        Me.panHost.TabIndex = 147
        '
        'labHostName
        '
        Me.labHostName.AutoSize = True
        Me.labHostName.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labHostName.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labHostName.ForeColor = System.Drawing.Color.DarkTurquoise
        Me.labHostName.Location = New System.Drawing.Point(4, 4)
        Me.labHostName.Name = "labHostName"
        Me.labHostName.Size = New System.Drawing.Size(69, 12)
        Me.labHostName.TabIndex = 100
        Me.labHostName.Text = "호스트 상태"
        '
        'labHostFrame
        '
        Me.labHostFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labHostFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labHostFrame.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labHostFrame.ForeColor = System.Drawing.Color.Goldenrod
        Me.labHostFrame.Location = New System.Drawing.Point(-1, -1)
        Me.labHostFrame.Name = "labHostFrame"
        Me.labHostFrame.Size = New System.Drawing.Size(168, 22)
        Me.labHostFrame.TabIndex = 49
        Me.labHostFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labHost1
        '
        Me.labHost1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labHost1.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labHost1.ForeColor = System.Drawing.Color.White
        Me.labHost1.Location = New System.Drawing.Point(20, 23)
        Me.labHost1.Name = "labHost1"
        Me.labHost1.Size = New System.Drawing.Size(55, 16)
        Me.labHost1.TabIndex = 77
        Me.labHost1.Text = "호스트1"
        Me.labHost1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picHost1
        '
        Me.picHost1.Image = CType(resources.GetObject("picHost1.Image"), System.Drawing.Image)
        Me.picHost1.Location = New System.Drawing.Point(4, 23)
        Me.picHost1.Name = "picHost1"
        Me.picHost1.Size = New System.Drawing.Size(16, 16)
        Me.picHost1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picHost1.TabIndex = 76
        Me.picHost1.TabStop = False
        '
        'labHost2
        '
        Me.labHost2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labHost2.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labHost2.ForeColor = System.Drawing.Color.White
        Me.labHost2.Location = New System.Drawing.Point(94, 23)
        Me.labHost2.Name = "labHost2"
        Me.labHost2.Size = New System.Drawing.Size(55, 16)
        Me.labHost2.TabIndex = 81
        Me.labHost2.Text = "호스트2"
        Me.labHost2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picHost2
        '
        Me.picHost2.Image = CType(resources.GetObject("picHost2.Image"), System.Drawing.Image)
        Me.picHost2.Location = New System.Drawing.Point(78, 23)
        Me.picHost2.Name = "picHost2"
        Me.picHost2.Size = New System.Drawing.Size(16, 16)
        Me.picHost2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picHost2.TabIndex = 80
        Me.picHost2.TabStop = False
        '
        'picIco6
        '
        Me.picIco6.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.picIco6.Image = CType(resources.GetObject("picIco6.Image"), System.Drawing.Image)
        Me.picIco6.Location = New System.Drawing.Point(218, 14)
        Me.picIco6.Name = "picIco6"
        Me.picIco6.Size = New System.Drawing.Size(16, 16)
        Me.picIco6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIco6.TabIndex = 148
        Me.picIco6.TabStop = False
        Me.picIco6.Visible = False
        '
        'labButtonName
        '
        Me.labButtonName.AutoSize = True
        Me.labButtonName.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labButtonName.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labButtonName.ForeColor = System.Drawing.Color.DarkTurquoise
        Me.labButtonName.Location = New System.Drawing.Point(663, 549)
        Me.labButtonName.Name = "labButtonName"
        Me.labButtonName.Size = New System.Drawing.Size(69, 12)
        Me.labButtonName.TabIndex = 150
        Me.labButtonName.Text = "시스템 설정"
        '
        'labButtonFrame
        '
        Me.labButtonFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labButtonFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labButtonFrame.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labButtonFrame.ForeColor = System.Drawing.Color.Goldenrod
        Me.labButtonFrame.Location = New System.Drawing.Point(658, 544)
        Me.labButtonFrame.Name = "labButtonFrame"
        Me.labButtonFrame.Size = New System.Drawing.Size(342, 22)
        Me.labButtonFrame.TabIndex = 149
        Me.labButtonFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labGainRaw
        '
        Me.labGainRaw.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labGainRaw.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labGainRaw.ForeColor = System.Drawing.Color.Yellow
        Me.labGainRaw.Location = New System.Drawing.Point(0, 23)
        Me.labGainRaw.Name = "labGainRaw"
        Me.labGainRaw.Size = New System.Drawing.Size(80, 16)
        Me.labGainRaw.TabIndex = 101
        Me.labGainRaw.Text = "밝기 : 0"
        Me.labGainRaw.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labExposureTimeRaw
        '
        Me.labExposureTimeRaw.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labExposureTimeRaw.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labExposureTimeRaw.ForeColor = System.Drawing.Color.Yellow
        Me.labExposureTimeRaw.Location = New System.Drawing.Point(85, 23)
        Me.labExposureTimeRaw.Name = "labExposureTimeRaw"
        Me.labExposureTimeRaw.Size = New System.Drawing.Size(80, 16)
        Me.labExposureTimeRaw.TabIndex = 102
        Me.labExposureTimeRaw.Text = "셔터 : 0"
        Me.labExposureTimeRaw.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panCamera
        '
        Me.panCamera.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panCamera.Controls.Add(Me.labLuma)
        Me.panCamera.Controls.Add(Me.labWeather)
        Me.panCamera.Controls.Add(Me.labExposureTimeRaw)
        Me.panCamera.Controls.Add(Me.labGainRaw)
        Me.panCamera.Controls.Add(Me.labCameraFrame)
        Me.panCamera.Location = New System.Drawing.Point(831, 104)
        Me.panCamera.Name = "panCamera"
        Me.panCamera.Size = New System.Drawing.Size(168, 43)
        Me.panCamera.TabIndex = 151
        '
        'labLuma
        '
        Me.labLuma.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labLuma.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labLuma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.labLuma.Location = New System.Drawing.Point(85, 2)
        Me.labLuma.Name = "labLuma"
        Me.labLuma.Size = New System.Drawing.Size(80, 16)
        Me.labLuma.TabIndex = 158
        Me.labLuma.Text = "명암 : 0"
        Me.labLuma.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labWeather
        '
        Me.labWeather.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labWeather.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labWeather.ForeColor = System.Drawing.Color.DarkTurquoise
        Me.labWeather.Location = New System.Drawing.Point(0, 2)
        Me.labWeather.Name = "labWeather"
        Me.labWeather.Size = New System.Drawing.Size(80, 16)
        Me.labWeather.TabIndex = 100
        Me.labWeather.Text = "날씨 : 맑음"
        Me.labWeather.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labCameraFrame
        '
        Me.labCameraFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.labCameraFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labCameraFrame.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.labCameraFrame.ForeColor = System.Drawing.Color.Goldenrod
        Me.labCameraFrame.Location = New System.Drawing.Point(-1, -1)
        Me.labCameraFrame.Name = "labCameraFrame"
        Me.labCameraFrame.Size = New System.Drawing.Size(168, 22)
        Me.labCameraFrame.TabIndex = 49
        Me.labCameraFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLanport3
        '
        Me.txtLanport3.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtLanport3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLanport3.Enabled = False
        Me.txtLanport3.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtLanport3.ForeColor = System.Drawing.Color.White
        Me.txtLanport3.Location = New System.Drawing.Point(455, 548)
        Me.txtLanport3.Name = "txtLanport3"
        Me.txtLanport3.Size = New System.Drawing.Size(15, 15)
        Me.txtLanport3.TabIndex = 152
        '
        'cmdGainCheck
        '
        Me.cmdGainCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGainCheck.Image = CType(resources.GetObject("cmdGainCheck.Image"), System.Drawing.Image)
        Me.cmdGainCheck.Location = New System.Drawing.Point(916, 10)
        Me.cmdGainCheck.Name = "cmdGainCheck"
        Me.cmdGainCheck.Size = New System.Drawing.Size(24, 24)
        Me.cmdGainCheck.TabIndex = 158
        Me.cmdGainCheck.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1008, 691)
        Me.Controls.Add(Me.cmdGainCheck)
        Me.Controls.Add(Me.txtLanport3)
        Me.Controls.Add(Me.panCamera)
        Me.Controls.Add(Me.labButtonName)
        Me.Controls.Add(Me.labButtonFrame)
        Me.Controls.Add(Me.picIco6)
        Me.Controls.Add(Me.txtLanport2)
        Me.Controls.Add(Me.txtLanport1)
        Me.Controls.Add(Me.txtComport2)
        Me.Controls.Add(Me.txtCamera)
        Me.Controls.Add(Me.txtComport1)
        Me.Controls.Add(Me.panHost)
        Me.Controls.Add(Me.cmdLock)
        Me.Controls.Add(Me.cmdTrayIcon)
        Me.Controls.Add(Me.panList)
        Me.Controls.Add(Me.cmdRetail)
        Me.Controls.Add(Me.cmdMonthly)
        Me.Controls.Add(Me.cmdSettings)
        Me.Controls.Add(Me.cmdHistory)
        Me.Controls.Add(Me.cmdEngine)
        Me.Controls.Add(Me.cmdLoop)
        Me.Controls.Add(Me.cmdGateDown)
        Me.Controls.Add(Me.cmdGateUp)
        Me.Controls.Add(Me.panSystem)
        Me.Controls.Add(Me.panPlate)
        Me.Controls.Add(Me.labLogName)
        Me.Controls.Add(Me.cmdLogClear)
        Me.Controls.Add(Me.cmdLogView)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.picCamera)
        Me.Controls.Add(Me.picIco5)
        Me.Controls.Add(Me.picIco4)
        Me.Controls.Add(Me.picIco3)
        Me.Controls.Add(Me.picIco2)
        Me.Controls.Add(Me.picIco1)
        Me.Controls.Add(Me.labTimer)
        Me.Controls.Add(Me.labTitle)
        Me.Controls.Add(Me.picTitle)
        Me.Controls.Add(Me.picTop)
        Me.Controls.Add(Me.labLogFrame)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IDEA LPR"
        CType(Me.picIco5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIco4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIco3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIco2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIco1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCamera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPlate.ResumeLayout(False)
        Me.panPlate.PerformLayout()
        Me.panSystem.ResumeLayout(False)
        Me.panSystem.PerformLayout()
        CType(Me.picDB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCAM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panList.ResumeLayout(False)
        Me.panList.PerformLayout()
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panHost.ResumeLayout(False)
        Me.panHost.PerformLayout()
        CType(Me.picHost1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHost2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIco6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCamera.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIco5 As System.Windows.Forms.PictureBox
    Friend WithEvents picIco4 As System.Windows.Forms.PictureBox
    Friend WithEvents picIco3 As System.Windows.Forms.PictureBox
    Friend WithEvents picIco2 As System.Windows.Forms.PictureBox
    Friend WithEvents picIco1 As System.Windows.Forms.PictureBox
    Friend WithEvents labTimer As System.Windows.Forms.Label
    Friend WithEvents labTitle As System.Windows.Forms.Label
    Friend WithEvents picTitle As System.Windows.Forms.PictureBox
    Friend WithEvents picTop As System.Windows.Forms.PictureBox
    Friend WithEvents picCamera As System.Windows.Forms.PictureBox
    Friend WithEvents labLogName As System.Windows.Forms.Label
    Friend WithEvents cmdLogClear As System.Windows.Forms.Button
    Friend WithEvents cmdLogView As System.Windows.Forms.Button
    Friend WithEvents txtComport2 As System.Windows.Forms.TextBox
    Friend WithEvents txtComport1 As System.Windows.Forms.TextBox
    Friend WithEvents lstLog As System.Windows.Forms.ListBox
    Friend WithEvents labLogFrame As System.Windows.Forms.Label
    Friend WithEvents panPlate As System.Windows.Forms.Panel
    Friend WithEvents txtLanport1 As System.Windows.Forms.TextBox
    Friend WithEvents txtClass As System.Windows.Forms.Label
    Friend WithEvents txtCamera As System.Windows.Forms.TextBox
    Friend WithEvents labName As Label
    Friend WithEvents txtName As Label
    Friend WithEvents txtPlateNo As Label
    Friend WithEvents txtType As Label
    Friend WithEvents txtHeight As Label
    Friend WithEvents txtWidth As Label
    Friend WithEvents txtSpeed As Label
    Friend WithEvents labPlateName As Label
    Friend WithEvents labPlateNo As Label
    Friend WithEvents labHeight As Label
    Friend WithEvents labWidth As Label
    Friend WithEvents labType As Label
    Friend WithEvents labSpeed As Label
    Friend WithEvents labPlateFrame As Label
    Friend WithEvents labClass As Label
    Friend WithEvents panSystem As System.Windows.Forms.Panel
    Friend WithEvents labSystemName As System.Windows.Forms.Label
    Friend WithEvents labSystemFrame As System.Windows.Forms.Label
    Friend WithEvents labCAM As System.Windows.Forms.Label
    Friend WithEvents picCAM As System.Windows.Forms.PictureBox
    Friend WithEvents labIOB As System.Windows.Forms.Label
    Friend WithEvents picIOB As System.Windows.Forms.PictureBox
    Friend WithEvents labLED As System.Windows.Forms.Label
    Friend WithEvents picLED As System.Windows.Forms.PictureBox
    Friend WithEvents labDB As System.Windows.Forms.Label
    Friend WithEvents picDB As System.Windows.Forms.PictureBox
    Friend WithEvents cmdRetail As System.Windows.Forms.Button
    Friend WithEvents cmdMonthly As System.Windows.Forms.Button
    Friend WithEvents cmdSettings As System.Windows.Forms.Button
    Friend WithEvents cmdHistory As System.Windows.Forms.Button
    Friend WithEvents cmdEngine As System.Windows.Forms.Button
    Friend WithEvents cmdLoop As System.Windows.Forms.Button
    Friend WithEvents cmdGateDown As System.Windows.Forms.Button
    Friend WithEvents cmdGateUp As System.Windows.Forms.Button
    Friend WithEvents panList As System.Windows.Forms.Panel
    Friend WithEvents grdList As System.Windows.Forms.DataGridView
    Friend WithEvents labListName As System.Windows.Forms.Label
    Friend WithEvents labListFrame As System.Windows.Forms.Label
    Friend WithEvents cmdTrayIcon As System.Windows.Forms.Button
    Friend WithEvents cmdLock As System.Windows.Forms.Button
    Friend WithEvents data_time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data_plate_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data_plate_speed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtLanport2 As System.Windows.Forms.TextBox
    Friend WithEvents panHost As System.Windows.Forms.Panel
    Friend WithEvents labHostName As System.Windows.Forms.Label
    Friend WithEvents labHostFrame As System.Windows.Forms.Label
    Friend WithEvents labHost1 As System.Windows.Forms.Label
    Friend WithEvents picHost1 As System.Windows.Forms.PictureBox
    Friend WithEvents labHost2 As System.Windows.Forms.Label
    Friend WithEvents picHost2 As System.Windows.Forms.PictureBox
    Friend WithEvents picIco6 As System.Windows.Forms.PictureBox
    Friend WithEvents labButtonName As System.Windows.Forms.Label
    Friend WithEvents labButtonFrame As System.Windows.Forms.Label
    Friend WithEvents labGainRaw As System.Windows.Forms.Label
    Friend WithEvents labExposureTimeRaw As System.Windows.Forms.Label
    Friend WithEvents panCamera As Panel
    Friend WithEvents labWeather As Label
    Friend WithEvents labCameraFrame As Label
    Friend WithEvents txtLanport3 As TextBox
    Friend WithEvents labLuma As Label
    Friend WithEvents cmdGainCheck As Button
End Class
