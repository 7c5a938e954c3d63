Namespace BriraFen.SharedComponents.ErrorAssist
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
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
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents txtPreview As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrint))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip1.Active = True
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.txtPreview = New System.Windows.Forms.TextBox()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Preview Error"
        Me.ClientSize = New System.Drawing.Size(566, 270)
        Me.Location = New System.Drawing.Point(120, 213)
        Me.Icon = CType(resources.GetObject("frmPrint.Icon"), System.Drawing.Icon)
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmPrint"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdClose.Text = "&Continue"
        Me.cmdClose.Size = New System.Drawing.Size(73, 33)
        Me.cmdClose.Location = New System.Drawing.Point(303, 224)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.CausesValidation = True
        Me.cmdClose.Enabled = True
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.TabStop = True
        Me.cmdClose.Name = "cmdClose"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.Size = New System.Drawing.Size(81, 33)
        Me.cmdPrint.Location = New System.Drawing.Point(191, 224)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.CausesValidation = True
        Me.cmdPrint.Enabled = True
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.TabStop = True
        Me.cmdPrint.Name = "cmdPrint"
        Me.txtPreview.AutoSize = False
        Me.txtPreview.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreview.Size = New System.Drawing.Size(545, 193)
        Me.txtPreview.Location = New System.Drawing.Point(8, 8)
        Me.txtPreview.Multiline = True
        Me.txtPreview.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPreview.WordWrap = False
        Me.txtPreview.TabIndex = 0
        Me.txtPreview.AcceptsReturn = True
        Me.txtPreview.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPreview.BackColor = System.Drawing.SystemColors.Window
        Me.txtPreview.CausesValidation = True
        Me.txtPreview.Enabled = True
        Me.txtPreview.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPreview.HideSelection = True
        Me.txtPreview.ReadOnly = False
        Me.txtPreview.MaxLength = 0
        Me.txtPreview.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPreview.TabStop = True
        Me.txtPreview.Visible = True
        Me.txtPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPreview.Name = "txtPreview"
        Me.Controls.Add(cmdClose)
        Me.Controls.Add(cmdPrint)
        Me.Controls.Add(txtPreview)
    End Sub
#End Region 
End Class
End Namespace
