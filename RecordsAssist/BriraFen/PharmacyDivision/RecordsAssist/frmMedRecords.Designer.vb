Namespace BriraFen.PharmacyDivision.RecordsAssist
Partial Class frmMedRecords

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lblEmail As System.Windows.Forms.Label
    Public WithEvents lblZip As System.Windows.Forms.Label
    Public WithEvents lblState As System.Windows.Forms.Label
    Public WithEvents lblCity As System.Windows.Forms.Label
    Public WithEvents lblAddress As System.Windows.Forms.Label
    Public WithEvents fraPatient As System.Windows.Forms.GroupBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents Line2 As System.Windows.Forms.Label
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents lblInfo As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Public WithEvents mnuSep3 As System.Windows.Forms.MenuItem
    Public WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Public WithEvents mnuPost As System.Windows.Forms.MenuItem
    Public WithEvents mnuClose As System.Windows.Forms.MenuItem
    Public WithEvents mnuSep1 As System.Windows.Forms.MenuItem
    Public WithEvents mnuScan As System.Windows.Forms.MenuItem
    Public WithEvents mnuSelScan As System.Windows.Forms.MenuItem
    Public WithEvents mnuSep2 As System.Windows.Forms.MenuItem
    Public WithEvents mnuExit As System.Windows.Forms.MenuItem
    Public WithEvents mnuFile As System.Windows.Forms.MenuItem
    Public WithEvents mnuUpgrade As System.Windows.Forms.MenuItem
    Public WithEvents mnuShow As System.Windows.Forms.MenuItem
    Friend WithEvents TiffViewer1 As BriraFen.PharmacyDivision.RecordsAssist.tiffViewer
    Public WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents btnOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnPost As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents btnPatient As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnScan As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnZoom As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnUnZoom As System.Windows.Forms.ToolBarButton
    Public MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents Status As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ImageStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents LicenseStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents lstFolders As System.Windows.Forms.ListView
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents filePopup As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuOpenFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteFile As System.Windows.Forms.MenuItem
    Friend WithEvents TwainPro As PegasusImaging.WinForms.TwainPro3.PICTwainPro
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMedRecords))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraPatient = New System.Windows.Forms.GroupBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.lblZip = New System.Windows.Forms.Label
        Me.lblState = New System.Windows.Forms.Label
        Me.lblCity = New System.Windows.Forms.Label
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuSep3 = New System.Windows.Forms.MenuItem
        Me.mnuOpen = New System.Windows.Forms.MenuItem
        Me.mnuPost = New System.Windows.Forms.MenuItem
        Me.mnuClose = New System.Windows.Forms.MenuItem
        Me.mnuSep1 = New System.Windows.Forms.MenuItem
        Me.mnuScan = New System.Windows.Forms.MenuItem
        Me.mnuSelScan = New System.Windows.Forms.MenuItem
        Me.mnuSep2 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuUpgrade = New System.Windows.Forms.MenuItem
        Me.mnuShow = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.ToolBar = New System.Windows.Forms.ToolBar
        Me.btnPatient = New System.Windows.Forms.ToolBarButton
        Me.btnScan = New System.Windows.Forms.ToolBarButton
        Me.btnOpen = New System.Windows.Forms.ToolBarButton
        Me.btnPost = New System.Windows.Forms.ToolBarButton
        Me.btnClose = New System.Windows.Forms.ToolBarButton
        Me.btnZoom = New System.Windows.Forms.ToolBarButton
        Me.btnUnZoom = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.Status = New System.Windows.Forms.StatusBarPanel
        Me.ImageStatus = New System.Windows.Forms.StatusBarPanel
        Me.LicenseStatus = New System.Windows.Forms.StatusBarPanel
        Me.TiffViewer1 = New BriraFen.PharmacyDivision.RecordsAssist.tiffViewer
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.chkDelete = New System.Windows.Forms.CheckBox
        Me.lstFolders = New System.Windows.Forms.ListView
        Me.colFileName = New System.Windows.Forms.ColumnHeader
        Me.colPath = New System.Windows.Forms.ColumnHeader
        Me.filePopup = New System.Windows.Forms.ContextMenu
        Me.mnuOpenFile = New System.Windows.Forms.MenuItem
        Me.mnuDeleteFile = New System.Windows.Forms.MenuItem
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher
        Me.TwainPro = New PegasusImaging.WinForms.TwainPro3.PICTwainPro
        Me.fraPatient.SuspendLayout()
        CType(Me.Status, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LicenseStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraPatient
        '
        Me.fraPatient.BackColor = System.Drawing.SystemColors.Control
        Me.fraPatient.Controls.Add(Me.lblEmail)
        Me.fraPatient.Controls.Add(Me.lblZip)
        Me.fraPatient.Controls.Add(Me.lblState)
        Me.fraPatient.Controls.Add(Me.lblCity)
        Me.fraPatient.Controls.Add(Me.lblAddress)
        Me.fraPatient.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPatient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPatient.Location = New System.Drawing.Point(248, 56)
        Me.fraPatient.Name = "fraPatient"
        Me.fraPatient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPatient.Size = New System.Drawing.Size(321, 89)
        Me.fraPatient.TabIndex = 3
        Me.fraPatient.TabStop = False
        Me.fraPatient.Text = "Patient Info"
        Me.ToolTip1.SetToolTip(Me.fraPatient, "Patients information")
        '
        'lblEmail
        '
        Me.lblEmail.BackColor = System.Drawing.SystemColors.Control
        Me.lblEmail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmail.Location = New System.Drawing.Point(8, 64)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmail.Size = New System.Drawing.Size(305, 17)
        Me.lblEmail.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.lblEmail, "Patients information")
        '
        'lblZip
        '
        Me.lblZip.BackColor = System.Drawing.SystemColors.Control
        Me.lblZip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZip.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZip.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZip.Location = New System.Drawing.Point(208, 40)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZip.Size = New System.Drawing.Size(105, 17)
        Me.lblZip.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lblZip, "Patients information")
        '
        'lblState
        '
        Me.lblState.BackColor = System.Drawing.SystemColors.Control
        Me.lblState.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblState.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblState.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblState.Location = New System.Drawing.Point(176, 40)
        Me.lblState.Name = "lblState"
        Me.lblState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblState.Size = New System.Drawing.Size(25, 17)
        Me.lblState.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.lblState, "Patients information")
        '
        'lblCity
        '
        Me.lblCity.BackColor = System.Drawing.SystemColors.Control
        Me.lblCity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCity.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCity.Location = New System.Drawing.Point(8, 40)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCity.Size = New System.Drawing.Size(161, 17)
        Me.lblCity.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lblCity, "Patients information")
        '
        'lblAddress
        '
        Me.lblAddress.BackColor = System.Drawing.SystemColors.Control
        Me.lblAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAddress.Location = New System.Drawing.Point(8, 16)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAddress.Size = New System.Drawing.Size(305, 17)
        Me.lblAddress.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lblAddress, "Patients information")
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.AutoSize = False
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(16, 64)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(217, 19)
        Me.txtName.TabIndex = 2
        Me.txtName.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtName, "Patients last name")
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInfo.Location = New System.Drawing.Point(16, 88)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo.Size = New System.Drawing.Size(217, 57)
        Me.lblInfo.TabIndex = 4
        Me.lblInfo.Text = "Search by last name, first name or both by entering all or part of each name and " & _
            "then press patient button on toolbar. Empty search will return all patients"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(117, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Last Name, First Name"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptions, Me.mnuSep3, Me.mnuOpen, Me.mnuPost, Me.mnuClose, Me.mnuSep1, Me.mnuScan, Me.mnuSelScan, Me.mnuSep2, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 0
        Me.mnuOptions.Text = "&Options..."
        '
        'mnuSep3
        '
        Me.mnuSep3.Index = 1
        Me.mnuSep3.Text = "-"
        '
        'mnuOpen
        '
        Me.mnuOpen.Index = 2
        Me.mnuOpen.Text = "Open &Document..."
        '
        'mnuPost
        '
        Me.mnuPost.Index = 3
        Me.mnuPost.Text = "&Post Document"
        '
        'mnuClose
        '
        Me.mnuClose.Index = 4
        Me.mnuClose.Text = "&Close Document"
        '
        'mnuSep1
        '
        Me.mnuSep1.Index = 5
        Me.mnuSep1.Text = "-"
        '
        'mnuScan
        '
        Me.mnuScan.Index = 6
        Me.mnuScan.Text = "&Scan Document"
        '
        'mnuSelScan
        '
        Me.mnuSelScan.Index = 7
        Me.mnuSelScan.Text = "Se&lect Scanner..."
        '
        'mnuSep2
        '
        Me.mnuSep2.Index = 8
        Me.mnuSep2.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 9
        Me.mnuExit.Text = "E&xit"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 1
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUpgrade, Me.mnuShow, Me.mnuAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuUpgrade
        '
        Me.mnuUpgrade.Index = 0
        Me.mnuUpgrade.Text = "&Upgrade Records Assist"
        '
        'mnuShow
        '
        Me.mnuShow.Index = 1
        Me.mnuShow.Text = "Show Logfile..."
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 2
        Me.mnuAbout.Text = "&About"
        '
        'ToolBar
        '
        Me.ToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnPatient, Me.btnScan, Me.btnOpen, Me.btnPost, Me.btnClose, Me.btnZoom, Me.btnUnZoom})
        Me.ToolBar.DropDownArrows = True
        Me.ToolBar.ImageList = Me.ImageList1
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowToolTips = True
        Me.ToolBar.Size = New System.Drawing.Size(788, 43)
        Me.ToolBar.TabIndex = 0
        '
        'btnPatient
        '
        Me.btnPatient.ImageIndex = 2
        Me.btnPatient.Text = "Patient"
        '
        'btnScan
        '
        Me.btnScan.ImageIndex = 4
        Me.btnScan.Text = "Scan"
        '
        'btnOpen
        '
        Me.btnOpen.ImageIndex = 1
        Me.btnOpen.Text = "Open"
        '
        'btnPost
        '
        Me.btnPost.ImageIndex = 3
        Me.btnPost.Text = "Post"
        '
        'btnClose
        '
        Me.btnClose.ImageIndex = 5
        Me.btnClose.Text = "Close"
        '
        'btnZoom
        '
        Me.btnZoom.ImageIndex = 8
        Me.btnZoom.Text = "+ Zoom"
        '
        'btnUnZoom
        '
        Me.btnUnZoom.ImageIndex = 8
        Me.btnUnZoom.Text = "- Zoom"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 561)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Status, Me.ImageStatus, Me.LicenseStatus})
        Me.StatusBar.ShowPanels = True
        Me.StatusBar.Size = New System.Drawing.Size(788, 32)
        Me.StatusBar.SizingGrip = False
        Me.StatusBar.TabIndex = 8
        Me.StatusBar.Text = "StatusBar"
        '
        'Status
        '
        Me.Status.MinWidth = 200
        Me.Status.Text = "Idle"
        Me.Status.Width = 200
        '
        'ImageStatus
        '
        Me.ImageStatus.MinWidth = 200
        Me.ImageStatus.Text = "Image posted"
        Me.ImageStatus.Width = 200
        '
        'LicenseStatus
        '
        Me.LicenseStatus.MinWidth = 200
        Me.LicenseStatus.Text = "Expires:"
        Me.LicenseStatus.Width = 200
        '
        'TiffViewer1
        '
        Me.TiffViewer1.Location = New System.Drawing.Point(0, 152)
        Me.TiffViewer1.Name = "TiffViewer1"
        Me.TiffViewer1.Size = New System.Drawing.Size(788, 404)
        Me.TiffViewer1.TabIndex = 7
        '
        'chkDelete
        '
        Me.chkDelete.Location = New System.Drawing.Point(584, 132)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(192, 16)
        Me.chkDelete.TabIndex = 6
        Me.chkDelete.Text = "Delete file after all images posted"
        Me.chkDelete.Visible = False
        '
        'lstFolders
        '
        Me.lstFolders.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colPath})
        Me.lstFolders.ContextMenu = Me.filePopup
        Me.lstFolders.Location = New System.Drawing.Point(580, 48)
        Me.lstFolders.Name = "lstFolders"
        Me.lstFolders.Size = New System.Drawing.Size(204, 100)
        Me.lstFolders.TabIndex = 5
        Me.lstFolders.View = System.Windows.Forms.View.List
        '
        'colFileName
        '
        Me.colFileName.Text = "File Name"
        Me.colFileName.Width = 200
        '
        'colPath
        '
        Me.colPath.Text = "File Size"
        '
        'filePopup
        '
        Me.filePopup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenFile, Me.mnuDeleteFile})
        '
        'mnuOpenFile
        '
        Me.mnuOpenFile.Index = 0
        Me.mnuOpenFile.Text = "Open"
        '
        'mnuDeleteFile
        '
        Me.mnuDeleteFile.Index = 1
        Me.mnuDeleteFile.Text = "Delete"
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.NotifyFilter = System.IO.NotifyFilters.FileName
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'TwainPro
        '
        Me.TwainPro.Caption = ""
        Me.TwainPro.FTPPassword = ""
        Me.TwainPro.FTPUserName = ""
        Me.TwainPro.Manufacturer = ""
        Me.TwainPro.PICPassword = ""
        Me.TwainPro.ProductFamily = ""
        Me.TwainPro.ProductName = ""
        Me.TwainPro.ProxyServer = ""
        Me.TwainPro.SN = ""
        Me.TwainPro.VersionInfo = ""
        '
        'frmMedRecords
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(788, 593)
        Me.Controls.Add(Me.lstFolders)
        Me.Controls.Add(Me.chkDelete)
        Me.Controls.Add(Me.TiffViewer1)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.fraPatient)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblInfo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(116, 221)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMedRecords"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Records Assist"
        Me.fraPatient.ResumeLayout(False)
        CType(Me.Status, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LicenseStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
