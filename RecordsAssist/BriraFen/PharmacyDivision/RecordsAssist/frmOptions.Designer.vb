Namespace BriraFen.PharmacyDivision.RecordsAssist
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmOptions
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.txtFTPHostName = New System.Windows.Forms.TextBox
        Me.LabelFTPHostName = New System.Windows.Forms.Label
        Me.LabelFTPPassword = New System.Windows.Forms.Label
        Me.txtFTPPassword = New System.Windows.Forms.TextBox
        Me.txtFTPUserName = New System.Windows.Forms.TextBox
        Me.LabelFTPUserName = New System.Windows.Forms.Label
        Me.txtWebsiteImageFolder = New System.Windows.Forms.TextBox
        Me.LabelWebsiteImageFolder = New System.Windows.Forms.Label
        Me.cmdFolder = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDefaultFolder = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPWD = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDataTarget = New System.Windows.Forms.TextBox
        Me.txtLicense = New System.Windows.Forms.TextBox
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.chkAuto = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.lstFileNames = New System.Windows.Forms.ListBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBoxSendTo = New System.Windows.Forms.GroupBox
        Me.RadioButtonOtherFTP = New System.Windows.Forms.RadioButton
        Me.RadioButtonRSSFTP = New System.Windows.Forms.RadioButton
        Me.RadioButtonDB = New System.Windows.Forms.RadioButton
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.GroupBoxSendTo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.txtFTPHostName)
        Me.Frame4.Controls.Add(Me.LabelFTPHostName)
        Me.Frame4.Controls.Add(Me.LabelFTPPassword)
        Me.Frame4.Controls.Add(Me.txtFTPPassword)
        Me.Frame4.Controls.Add(Me.txtFTPUserName)
        Me.Frame4.Controls.Add(Me.LabelFTPUserName)
        Me.Frame4.Controls.Add(Me.txtWebsiteImageFolder)
        Me.Frame4.Controls.Add(Me.LabelWebsiteImageFolder)
        Me.Frame4.Controls.Add(Me.cmdFolder)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Controls.Add(Me.txtDefaultFolder)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Controls.Add(Me.txtPWD)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.txtDataTarget)
        Me.Frame4.Controls.Add(Me.txtLicense)
        Me.Frame4.Controls.Add(Me.txtPhone)
        Me.Frame4.Controls.Add(Me.txtEmail)
        Me.Frame4.Controls.Add(Me.txtCompany)
        Me.Frame4.Controls.Add(Me.Label12)
        Me.Frame4.Controls.Add(Me.Label11)
        Me.Frame4.Controls.Add(Me.Label10)
        Me.Frame4.Controls.Add(Me.Label9)
        Me.Frame4.Controls.Add(Me.Frame5)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(16, 16)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(544, 272)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Company Info"
        '
        'txtFTPHostName
        '
        Me.txtFTPHostName.AcceptsReturn = True
        Me.txtFTPHostName.AutoSize = False
        Me.txtFTPHostName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFTPHostName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFTPHostName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFTPHostName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFTPHostName.Location = New System.Drawing.Point(296, 136)
        Me.txtFTPHostName.MaxLength = 0
        Me.txtFTPHostName.Name = "txtFTPHostName"
        Me.txtFTPHostName.ReadOnly = True
        Me.txtFTPHostName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFTPHostName.Size = New System.Drawing.Size(232, 20)
        Me.txtFTPHostName.TabIndex = 12
        Me.txtFTPHostName.Text = ""
        '
        'LabelFTPHostName
        '
        Me.LabelFTPHostName.AutoSize = True
        Me.LabelFTPHostName.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFTPHostName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFTPHostName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFTPHostName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFTPHostName.Location = New System.Drawing.Point(296, 120)
        Me.LabelFTPHostName.Name = "LabelFTPHostName"
        Me.LabelFTPHostName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFTPHostName.Size = New System.Drawing.Size(126, 16)
        Me.LabelFTPHostName.TabIndex = 10
        Me.LabelFTPHostName.Text = "FTP Host Name/Address"
        '
        'LabelFTPPassword
        '
        Me.LabelFTPPassword.AutoSize = True
        Me.LabelFTPPassword.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFTPPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFTPPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFTPPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFTPPassword.Location = New System.Drawing.Point(424, 168)
        Me.LabelFTPPassword.Name = "LabelFTPPassword"
        Me.LabelFTPPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFTPPassword.Size = New System.Drawing.Size(102, 16)
        Me.LabelFTPPassword.TabIndex = 16
        Me.LabelFTPPassword.Text = "FTP User Password"
        '
        'txtFTPPassword
        '
        Me.txtFTPPassword.Location = New System.Drawing.Point(424, 184)
        Me.txtFTPPassword.Name = "txtFTPPassword"
        Me.txtFTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtFTPPassword.ReadOnly = True
        Me.txtFTPPassword.Size = New System.Drawing.Size(104, 20)
        Me.txtFTPPassword.TabIndex = 20
        Me.txtFTPPassword.Text = ""
        '
        'txtFTPUserName
        '
        Me.txtFTPUserName.AcceptsReturn = True
        Me.txtFTPUserName.AutoSize = False
        Me.txtFTPUserName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFTPUserName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFTPUserName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFTPUserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFTPUserName.Location = New System.Drawing.Point(296, 184)
        Me.txtFTPUserName.MaxLength = 0
        Me.txtFTPUserName.Name = "txtFTPUserName"
        Me.txtFTPUserName.ReadOnly = True
        Me.txtFTPUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFTPUserName.Size = New System.Drawing.Size(104, 20)
        Me.txtFTPUserName.TabIndex = 19
        Me.txtFTPUserName.Text = ""
        '
        'LabelFTPUserName
        '
        Me.LabelFTPUserName.AutoSize = True
        Me.LabelFTPUserName.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFTPUserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFTPUserName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFTPUserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFTPUserName.Location = New System.Drawing.Point(296, 168)
        Me.LabelFTPUserName.Name = "LabelFTPUserName"
        Me.LabelFTPUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFTPUserName.Size = New System.Drawing.Size(83, 16)
        Me.LabelFTPUserName.TabIndex = 15
        Me.LabelFTPUserName.Text = "FTP User Name"
        '
        'txtWebsiteImageFolder
        '
        Me.txtWebsiteImageFolder.AcceptsReturn = True
        Me.txtWebsiteImageFolder.AutoSize = False
        Me.txtWebsiteImageFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtWebsiteImageFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWebsiteImageFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebsiteImageFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWebsiteImageFolder.Location = New System.Drawing.Point(296, 88)
        Me.txtWebsiteImageFolder.MaxLength = 0
        Me.txtWebsiteImageFolder.Name = "txtWebsiteImageFolder"
        Me.txtWebsiteImageFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWebsiteImageFolder.Size = New System.Drawing.Size(232, 20)
        Me.txtWebsiteImageFolder.TabIndex = 8
        Me.txtWebsiteImageFolder.Text = ""
        '
        'LabelWebsiteImageFolder
        '
        Me.LabelWebsiteImageFolder.AutoSize = True
        Me.LabelWebsiteImageFolder.BackColor = System.Drawing.SystemColors.Control
        Me.LabelWebsiteImageFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelWebsiteImageFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelWebsiteImageFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelWebsiteImageFolder.Location = New System.Drawing.Point(296, 72)
        Me.LabelWebsiteImageFolder.Name = "LabelWebsiteImageFolder"
        Me.LabelWebsiteImageFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelWebsiteImageFolder.Size = New System.Drawing.Size(112, 16)
        Me.LabelWebsiteImageFolder.TabIndex = 6
        Me.LabelWebsiteImageFolder.Text = "Website Image Folder"
        '
        'cmdFolder
        '
        Me.cmdFolder.Location = New System.Drawing.Point(504, 40)
        Me.cmdFolder.Name = "cmdFolder"
        Me.cmdFolder.Size = New System.Drawing.Size(24, 20)
        Me.cmdFolder.TabIndex = 4
        Me.cmdFolder.Text = "..."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(296, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(98, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Local Image Folder"
        '
        'txtDefaultFolder
        '
        Me.txtDefaultFolder.Location = New System.Drawing.Point(296, 40)
        Me.txtDefaultFolder.Name = "txtDefaultFolder"
        Me.txtDefaultFolder.ReadOnly = True
        Me.txtDefaultFolder.Size = New System.Drawing.Size(208, 20)
        Me.txtDefaultFolder.TabIndex = 3
        Me.txtDefaultFolder.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(144, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(93, 16)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "License Password"
        '
        'txtPWD
        '
        Me.txtPWD.Location = New System.Drawing.Point(144, 184)
        Me.txtPWD.Name = "txtPWD"
        Me.txtPWD.Size = New System.Drawing.Size(104, 20)
        Me.txtPWD.TabIndex = 18
        Me.txtPWD.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 216)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Data Target"
        '
        'txtDataTarget
        '
        Me.txtDataTarget.Location = New System.Drawing.Point(16, 232)
        Me.txtDataTarget.Name = "txtDataTarget"
        Me.txtDataTarget.Size = New System.Drawing.Size(232, 20)
        Me.txtDataTarget.TabIndex = 22
        Me.txtDataTarget.Text = ""
        '
        'txtLicense
        '
        Me.txtLicense.AcceptsReturn = True
        Me.txtLicense.AutoSize = False
        Me.txtLicense.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicense.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLicense.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicense.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicense.Location = New System.Drawing.Point(16, 184)
        Me.txtLicense.MaxLength = 0
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLicense.Size = New System.Drawing.Size(104, 20)
        Me.txtLicense.TabIndex = 17
        Me.txtLicense.Text = ""
        '
        'txtPhone
        '
        Me.txtPhone.AcceptsReturn = True
        Me.txtPhone.AutoSize = False
        Me.txtPhone.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPhone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhone.Location = New System.Drawing.Point(16, 136)
        Me.txtPhone.MaxLength = 0
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPhone.Size = New System.Drawing.Size(232, 20)
        Me.txtPhone.TabIndex = 11
        Me.txtPhone.Text = ""
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.AutoSize = False
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail.Location = New System.Drawing.Point(16, 88)
        Me.txtEmail.MaxLength = 0
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Size = New System.Drawing.Size(232, 20)
        Me.txtEmail.TabIndex = 7
        Me.txtEmail.Text = ""
        '
        'txtCompany
        '
        Me.txtCompany.AcceptsReturn = True
        Me.txtCompany.AutoSize = False
        Me.txtCompany.BackColor = System.Drawing.SystemColors.Window
        Me.txtCompany.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCompany.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompany.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCompany.Location = New System.Drawing.Point(16, 40)
        Me.txtCompany.MaxLength = 0
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCompany.Size = New System.Drawing.Size(232, 20)
        Me.txtCompany.TabIndex = 2
        Me.txtCompany.Text = ""
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(16, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(84, 16)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "License Number"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(16, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(82, 16)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Company Email"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(16, 120)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(86, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Company Phone"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(16, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(83, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Company Name"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.chkAuto)
        Me.Frame5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(296, 216)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(232, 48)
        Me.Frame5.TabIndex = 23
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Scanner"
        '
        'chkAuto
        '
        Me.chkAuto.BackColor = System.Drawing.SystemColors.Control
        Me.chkAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAuto.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAuto.Location = New System.Drawing.Point(16, 24)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAuto.Size = New System.Drawing.Size(176, 17)
        Me.chkAuto.TabIndex = 0
        Me.chkAuto.Text = "Automatic Document Feeder"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.lstFileNames)
        Me.Frame2.Controls.Add(Me.cmdAdd)
        Me.Frame2.Controls.Add(Me.cmdDelete)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(16, 304)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(369, 137)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Record Descriptions"
        '
        'lstFileNames
        '
        Me.lstFileNames.BackColor = System.Drawing.SystemColors.Window
        Me.lstFileNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFileNames.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFileNames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFileNames.ItemHeight = 14
        Me.lstFileNames.Location = New System.Drawing.Point(16, 24)
        Me.lstFileNames.Name = "lstFileNames"
        Me.lstFileNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFileNames.Size = New System.Drawing.Size(336, 60)
        Me.lstFileNames.TabIndex = 0
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(68, 96)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(105, 25)
        Me.cmdAdd.TabIndex = 1
        Me.cmdAdd.Text = "Add File Name"
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Location = New System.Drawing.Point(196, 96)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(105, 25)
        Me.cmdDelete.TabIndex = 2
        Me.cmdDelete.Text = "Delete File Name"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(400, 416)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 24)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(488, 416)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 24)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'GroupBoxSendTo
        '
        Me.GroupBoxSendTo.Controls.Add(Me.RadioButtonOtherFTP)
        Me.GroupBoxSendTo.Controls.Add(Me.RadioButtonRSSFTP)
        Me.GroupBoxSendTo.Controls.Add(Me.RadioButtonDB)
        Me.GroupBoxSendTo.Location = New System.Drawing.Point(400, 304)
        Me.GroupBoxSendTo.Name = "GroupBoxSendTo"
        Me.GroupBoxSendTo.Size = New System.Drawing.Size(160, 96)
        Me.GroupBoxSendTo.TabIndex = 2
        Me.GroupBoxSendTo.TabStop = False
        Me.GroupBoxSendTo.Text = "Send Image To"
        '
        'RadioButtonOtherFTP
        '
        Me.RadioButtonOtherFTP.Location = New System.Drawing.Point(8, 72)
        Me.RadioButtonOtherFTP.Name = "RadioButtonOtherFTP"
        Me.RadioButtonOtherFTP.Size = New System.Drawing.Size(136, 16)
        Me.RadioButtonOtherFTP.TabIndex = 2
        Me.RadioButtonOtherFTP.Text = "Other FTP"
        '
        'RadioButtonRSSFTP
        '
        Me.RadioButtonRSSFTP.Checked = True
        Me.RadioButtonRSSFTP.Location = New System.Drawing.Point(8, 44)
        Me.RadioButtonRSSFTP.Name = "RadioButtonRSSFTP"
        Me.RadioButtonRSSFTP.Size = New System.Drawing.Size(136, 16)
        Me.RadioButtonRSSFTP.TabIndex = 1
        Me.RadioButtonRSSFTP.TabStop = True
        Me.RadioButtonRSSFTP.Text = "RSS FTP"
        '
        'RadioButtonDB
        '
        Me.RadioButtonDB.Location = New System.Drawing.Point(8, 23)
        Me.RadioButtonDB.Name = "RadioButtonDB"
        Me.RadioButtonDB.Size = New System.Drawing.Size(136, 16)
        Me.RadioButtonDB.TabIndex = 0
        Me.RadioButtonDB.Text = "DB"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(578, 455)
        Me.Controls.Add(Me.GroupBoxSendTo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(417, 176)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.Frame4.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.GroupBoxSendTo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents txtLicense As System.Windows.Forms.TextBox
    Public WithEvents txtPhone As System.Windows.Forms.TextBox
    Public WithEvents txtEmail As System.Windows.Forms.TextBox
    Public WithEvents txtCompany As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents chkAuto As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents lstFileNames As System.Windows.Forms.ListBox
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtDataTarget As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPWD As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultFolder As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdFolder As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBoxSendTo As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonDB As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRSSFTP As System.Windows.Forms.RadioButton
    Public WithEvents LabelWebsiteImageFolder As System.Windows.Forms.Label
    Friend WithEvents RadioButtonOtherFTP As System.Windows.Forms.RadioButton
    Public WithEvents txtWebsiteImageFolder As System.Windows.Forms.TextBox
    Public WithEvents LabelFTPPassword As System.Windows.Forms.Label
    Friend WithEvents txtFTPPassword As System.Windows.Forms.TextBox
    Public WithEvents txtFTPUserName As System.Windows.Forms.TextBox
    Public WithEvents LabelFTPUserName As System.Windows.Forms.Label
    Public WithEvents txtFTPHostName As System.Windows.Forms.TextBox
    Public WithEvents LabelFTPHostName As System.Windows.Forms.Label
#End Region
End Class
End Namespace
