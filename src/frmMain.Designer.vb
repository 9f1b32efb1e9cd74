<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtServiceName = New System.Windows.Forms.TextBox()
        Me.txtDisplayNameOrTitle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblService = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblServiceStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblMissingInstallUtil = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimerForServices = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdLoad = New System.Windows.Forms.ToolStripButton()
        Me.cmdSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdUnInstall = New System.Windows.Forms.ToolStripButton()
        Me.cmdInstall = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdStop = New System.Windows.Forms.ToolStripButton()
        Me.cmdStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.txtEXEToLoad = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPasswordLabel = New System.Windows.Forms.Label()
        Me.cmdExeToLoad = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdUser = New System.Windows.Forms.Button()
        Me.lblNoSpacesInName = New System.Windows.Forms.Label()
        Me.GroupBoxUser = New System.Windows.Forms.GroupBox()
        Me.chkLogOnAsUser = New System.Windows.Forms.RadioButton()
        Me.chkLogOnAsSystem = New System.Windows.Forms.RadioButton()
        Me.txtArgument = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdBase64 = New System.Windows.Forms.Button()
        Me.txtBase64 = New System.Windows.Forms.TextBox()
        Me.cmdBase64ToBinary = New System.Windows.Forms.Button()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.Label_Folder = New System.Windows.Forms.Label()
        Me.chkAutoRestart = New System.Windows.Forms.CheckBox()
        Me.cboPriority = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TimerSave = New System.Windows.Forms.Timer(Me.components)
        Me.cmdLoadServiceINI = New System.Windows.Forms.Button()
        Me.cmdSaveServiceINI = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.ToolStripButton()
        Me.cmdB64 = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBoxUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 234)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Service Name"
        '
        'txtServiceName
        '
        Me.txtServiceName.Location = New System.Drawing.Point(106, 231)
        Me.txtServiceName.Name = "txtServiceName"
        Me.txtServiceName.Size = New System.Drawing.Size(219, 20)
        Me.txtServiceName.TabIndex = 12
        '
        'txtDisplayNameOrTitle
        '
        Me.txtDisplayNameOrTitle.Location = New System.Drawing.Point(106, 257)
        Me.txtDisplayNameOrTitle.Name = "txtDisplayNameOrTitle"
        Me.txtDisplayNameOrTitle.Size = New System.Drawing.Size(219, 20)
        Me.txtDisplayNameOrTitle.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 260)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Display Name"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 283)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(219, 89)
        Me.txtDescription.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 286)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Description"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblService, Me.lblServiceStatus, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.lblStatus, Me.lblMissingInstallUtil})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 394)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(515, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblService
        '
        Me.lblService.Name = "lblService"
        Me.lblService.Size = New System.Drawing.Size(50, 17)
        Me.lblService.Text = "Service: "
        '
        'lblServiceStatus
        '
        Me.lblServiceStatus.Name = "lblServiceStatus"
        Me.lblServiceStatus.Size = New System.Drawing.Size(29, 17)
        Me.lblServiceStatus.Text = "N/A"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel1.Text = "|"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(42, 17)
        Me.ToolStripStatusLabel2.Text = "Status:"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(29, 17)
        Me.lblStatus.Text = "N/A"
        '
        'lblMissingInstallUtil
        '
        Me.lblMissingInstallUtil.Name = "lblMissingInstallUtil"
        Me.lblMissingInstallUtil.Size = New System.Drawing.Size(35, 17)
        Me.lblMissingInstallUtil.Text = "| N/A"
        '
        'TimerForServices
        '
        Me.TimerForServices.Interval = 1000
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdLoad, Me.cmdSave, Me.cmdB64, Me.cmdHelp, Me.ToolStripButton1, Me.ToolStripSeparator1, Me.cmdUnInstall, Me.cmdInstall, Me.ToolStripSeparator2, Me.cmdStop, Me.cmdStart, Me.ToolStripSeparator3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(515, 25)
        Me.ToolStrip1.TabIndex = 7
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'cmdLoad
        '
        Me.cmdLoad.Image = CType(resources.GetObject("cmdLoad.Image"), System.Drawing.Image)
        Me.cmdLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(53, 22)
        Me.cmdLoad.Text = "Load"
        '
        'cmdSave
        '
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(51, 22)
        Me.cmdSave.Text = "Save"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.ToolTipText = "Windows Services"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'cmdUnInstall
        '
        Me.cmdUnInstall.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdUnInstall.Image = CType(resources.GetObject("cmdUnInstall.Image"), System.Drawing.Image)
        Me.cmdUnInstall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdUnInstall.Name = "cmdUnInstall"
        Me.cmdUnInstall.Size = New System.Drawing.Size(73, 22)
        Me.cmdUnInstall.Text = "UnInstall"
        '
        'cmdInstall
        '
        Me.cmdInstall.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdInstall.Image = CType(resources.GetObject("cmdInstall.Image"), System.Drawing.Image)
        Me.cmdInstall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdInstall.Name = "cmdInstall"
        Me.cmdInstall.Size = New System.Drawing.Size(58, 22)
        Me.cmdInstall.Text = "Install"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'cmdStop
        '
        Me.cmdStop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdStop.Image = CType(resources.GetObject("cmdStop.Image"), System.Drawing.Image)
        Me.cmdStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(51, 22)
        Me.cmdStop.Text = "Stop"
        '
        'cmdStart
        '
        Me.cmdStart.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdStart.Image = CType(resources.GetObject("cmdStart.Image"), System.Drawing.Image)
        Me.cmdStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(51, 22)
        Me.cmdStart.Text = "Start"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'txtEXEToLoad
        '
        Me.txtEXEToLoad.Location = New System.Drawing.Point(106, 42)
        Me.txtEXEToLoad.Name = "txtEXEToLoad"
        Me.txtEXEToLoad.Size = New System.Drawing.Size(328, 20)
        Me.txtEXEToLoad.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(33, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 39)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "EXE The Service Will Load"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(70, 21)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(227, 20)
        Me.txtUserName.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Name"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(70, 47)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(269, 20)
        Me.txtPassword.TabIndex = 14
        '
        'lblPasswordLabel
        '
        Me.lblPasswordLabel.AutoSize = True
        Me.lblPasswordLabel.Location = New System.Drawing.Point(11, 50)
        Me.lblPasswordLabel.Name = "lblPasswordLabel"
        Me.lblPasswordLabel.Size = New System.Drawing.Size(53, 13)
        Me.lblPasswordLabel.TabIndex = 13
        Me.lblPasswordLabel.Text = "Password"
        '
        'cmdExeToLoad
        '
        Me.cmdExeToLoad.Location = New System.Drawing.Point(440, 40)
        Me.cmdExeToLoad.Name = "cmdExeToLoad"
        Me.cmdExeToLoad.Size = New System.Drawing.Size(36, 23)
        Me.cmdExeToLoad.TabIndex = 2
        Me.cmdExeToLoad.Text = "<<"
        Me.cmdExeToLoad.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdUser
        '
        Me.cmdUser.Location = New System.Drawing.Point(303, 19)
        Me.cmdUser.Name = "cmdUser"
        Me.cmdUser.Size = New System.Drawing.Size(36, 23)
        Me.cmdUser.TabIndex = 12
        Me.cmdUser.Text = "<<"
        Me.cmdUser.UseVisualStyleBackColor = True
        '
        'lblNoSpacesInName
        '
        Me.lblNoSpacesInName.AutoSize = True
        Me.lblNoSpacesInName.ForeColor = System.Drawing.Color.DarkRed
        Me.lblNoSpacesInName.Location = New System.Drawing.Point(103, 215)
        Me.lblNoSpacesInName.Name = "lblNoSpacesInName"
        Me.lblNoSpacesInName.Size = New System.Drawing.Size(116, 13)
        Me.lblNoSpacesInName.TabIndex = 10
        Me.lblNoSpacesInName.Text = "No spaces in the name"
        Me.lblNoSpacesInName.Visible = False
        '
        'GroupBoxUser
        '
        Me.GroupBoxUser.Controls.Add(Me.txtPassword)
        Me.GroupBoxUser.Controls.Add(Me.Label4)
        Me.GroupBoxUser.Controls.Add(Me.txtUserName)
        Me.GroupBoxUser.Controls.Add(Me.lblPasswordLabel)
        Me.GroupBoxUser.Controls.Add(Me.cmdUser)
        Me.GroupBoxUser.Enabled = False
        Me.GroupBoxUser.Location = New System.Drawing.Point(106, 122)
        Me.GroupBoxUser.Name = "GroupBoxUser"
        Me.GroupBoxUser.Size = New System.Drawing.Size(348, 81)
        Me.GroupBoxUser.TabIndex = 9
        Me.GroupBoxUser.TabStop = False
        '
        'chkLogOnAsUser
        '
        Me.chkLogOnAsUser.AutoSize = True
        Me.chkLogOnAsUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLogOnAsUser.Location = New System.Drawing.Point(15, 169)
        Me.chkLogOnAsUser.Name = "chkLogOnAsUser"
        Me.chkLogOnAsUser.Size = New System.Drawing.Size(85, 17)
        Me.chkLogOnAsUser.TabIndex = 8
        Me.chkLogOnAsUser.Text = "Run As User"
        Me.chkLogOnAsUser.UseVisualStyleBackColor = True
        '
        'chkLogOnAsSystem
        '
        Me.chkLogOnAsSystem.AutoSize = True
        Me.chkLogOnAsSystem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLogOnAsSystem.Checked = True
        Me.chkLogOnAsSystem.Location = New System.Drawing.Point(3, 144)
        Me.chkLogOnAsSystem.Name = "chkLogOnAsSystem"
        Me.chkLogOnAsSystem.Size = New System.Drawing.Size(97, 17)
        Me.chkLogOnAsSystem.TabIndex = 7
        Me.chkLogOnAsSystem.TabStop = True
        Me.chkLogOnAsSystem.Text = "Run As System"
        Me.chkLogOnAsSystem.UseVisualStyleBackColor = True
        '
        'txtArgument
        '
        Me.txtArgument.Location = New System.Drawing.Point(179, 68)
        Me.txtArgument.Name = "txtArgument"
        Me.txtArgument.Size = New System.Drawing.Size(255, 20)
        Me.txtArgument.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(121, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Argument"
        '
        'cmdBase64
        '
        Me.cmdBase64.Location = New System.Drawing.Point(553, 73)
        Me.cmdBase64.Name = "cmdBase64"
        Me.cmdBase64.Size = New System.Drawing.Size(172, 23)
        Me.cmdBase64.TabIndex = 23
        Me.cmdBase64.TabStop = False
        Me.cmdBase64.Text = "Binary To Base64"
        Me.cmdBase64.UseVisualStyleBackColor = True
        '
        'txtBase64
        '
        Me.txtBase64.Location = New System.Drawing.Point(553, 102)
        Me.txtBase64.Multiline = True
        Me.txtBase64.Name = "txtBase64"
        Me.txtBase64.Size = New System.Drawing.Size(546, 270)
        Me.txtBase64.TabIndex = 24
        Me.txtBase64.TabStop = False
        '
        'cmdBase64ToBinary
        '
        Me.cmdBase64ToBinary.Location = New System.Drawing.Point(749, 73)
        Me.cmdBase64ToBinary.Name = "cmdBase64ToBinary"
        Me.cmdBase64ToBinary.Size = New System.Drawing.Size(172, 23)
        Me.cmdBase64ToBinary.TabIndex = 25
        Me.cmdBase64ToBinary.TabStop = False
        Me.cmdBase64ToBinary.Text = "Base64 To Binary"
        Me.cmdBase64ToBinary.UseVisualStyleBackColor = True
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(103, 91)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(27, 13)
        Me.lblFolder.TabIndex = 6
        Me.lblFolder.Text = "N/A"
        '
        'Label_Folder
        '
        Me.Label_Folder.AutoSize = True
        Me.Label_Folder.Location = New System.Drawing.Point(34, 91)
        Me.Label_Folder.Name = "Label_Folder"
        Me.Label_Folder.Size = New System.Drawing.Size(39, 13)
        Me.Label_Folder.TabIndex = 5
        Me.Label_Folder.Text = "Folder:"
        '
        'chkAutoRestart
        '
        Me.chkAutoRestart.AutoSize = True
        Me.chkAutoRestart.Location = New System.Drawing.Point(350, 233)
        Me.chkAutoRestart.Name = "chkAutoRestart"
        Me.chkAutoRestart.Size = New System.Drawing.Size(85, 17)
        Me.chkAutoRestart.TabIndex = 17
        Me.chkAutoRestart.Text = "Auto Restart"
        Me.chkAutoRestart.UseVisualStyleBackColor = True
        '
        'cboPriority
        '
        Me.cboPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriority.FormattingEnabled = True
        Me.cboPriority.Items.AddRange(New Object() {"High", "AboveNormal", "Normal", "BelowNormal", "Idle"})
        Me.cboPriority.Location = New System.Drawing.Point(350, 283)
        Me.cboPriority.Name = "cboPriority"
        Me.cboPriority.Size = New System.Drawing.Size(126, 21)
        Me.cboPriority.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(347, 267)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Priority"
        '
        'TimerSave
        '
        Me.TimerSave.Enabled = True
        Me.TimerSave.Interval = 1000
        '
        'cmdLoadServiceINI
        '
        Me.cmdLoadServiceINI.Location = New System.Drawing.Point(350, 320)
        Me.cmdLoadServiceINI.Name = "cmdLoadServiceINI"
        Me.cmdLoadServiceINI.Size = New System.Drawing.Size(126, 23)
        Me.cmdLoadServiceINI.TabIndex = 20
        Me.cmdLoadServiceINI.Text = "Load Service INI"
        Me.cmdLoadServiceINI.UseVisualStyleBackColor = True
        '
        'cmdSaveServiceINI
        '
        Me.cmdSaveServiceINI.Location = New System.Drawing.Point(350, 349)
        Me.cmdSaveServiceINI.Name = "cmdSaveServiceINI"
        Me.cmdSaveServiceINI.Size = New System.Drawing.Size(126, 23)
        Me.cmdSaveServiceINI.TabIndex = 21
        Me.cmdSaveServiceINI.Text = "Save Service INI"
        Me.cmdSaveServiceINI.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(23, 22)
        Me.cmdHelp.ToolTipText = "Help"
        '
        'cmdB64
        '
        Me.cmdB64.Name = "cmdB64"
        Me.cmdB64.Size = New System.Drawing.Size(47, 22)
        Me.cmdB64.Text = "Base64"
        Me.cmdB64.ToolTipText = "Base64 tools"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 416)
        Me.Controls.Add(Me.cmdSaveServiceINI)
        Me.Controls.Add(Me.cmdLoadServiceINI)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboPriority)
        Me.Controls.Add(Me.chkAutoRestart)
        Me.Controls.Add(Me.Label_Folder)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.cmdBase64ToBinary)
        Me.Controls.Add(Me.txtBase64)
        Me.Controls.Add(Me.cmdBase64)
        Me.Controls.Add(Me.txtArgument)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkLogOnAsSystem)
        Me.Controls.Add(Me.chkLogOnAsUser)
        Me.Controls.Add(Me.GroupBoxUser)
        Me.Controls.Add(Me.lblNoSpacesInName)
        Me.Controls.Add(Me.cmdExeToLoad)
        Me.Controls.Add(Me.txtEXEToLoad)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDisplayNameOrTitle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtServiceName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Install My Service"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBoxUser.ResumeLayout(False)
        Me.GroupBoxUser.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtServiceName As System.Windows.Forms.TextBox
    Friend WithEvents txtDisplayNameOrTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblService As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblServiceStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerForServices As System.Windows.Forms.Timer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdInstall As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdUnInstall As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtEXEToLoad As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents cmdExeToLoad As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdUser As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblMissingInstallUtil As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblNoSpacesInName As System.Windows.Forms.Label
    Friend WithEvents GroupBoxUser As System.Windows.Forms.GroupBox
    Friend WithEvents chkLogOnAsUser As System.Windows.Forms.RadioButton
    Friend WithEvents chkLogOnAsSystem As System.Windows.Forms.RadioButton
    Friend WithEvents txtArgument As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdBase64 As System.Windows.Forms.Button
    Friend WithEvents txtBase64 As System.Windows.Forms.TextBox
    Friend WithEvents cmdBase64ToBinary As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents Label_Folder As System.Windows.Forms.Label
    Friend WithEvents chkAutoRestart As System.Windows.Forms.CheckBox
    Friend WithEvents cboPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TimerSave As System.Windows.Forms.Timer
    Friend WithEvents cmdLoadServiceINI As System.Windows.Forms.Button
    Friend WithEvents cmdSaveServiceINI As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdB64 As System.Windows.Forms.ToolStripButton

End Class
