Namespace BriraFen.SharedComponents.ErrorAssist
Partial Class frmInput
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInput))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ToolTip1.Active = True
		Me.cmdPreview = New System.Windows.Forms.Button()
		Me.cmdDontSend = New System.Windows.Forms.Button()
		Me.cmdSend = New System.Windows.Forms.Button()
		Me.txtComment = New System.Windows.Forms.TextBox()
		Me.Image1 = New System.Windows.Forms.PictureBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.lblError = New System.Windows.Forms.Label()
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Error Assist"
		Me.ClientSize = New System.Drawing.Size(439, 269)
		Me.Location = New System.Drawing.Point(99, 182)
		Me.ControlBox = False
		Me.Icon = CType(resources.GetObject("frmInput.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmInput"
		Me.cmdPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdPreview.Text = "&Preview Error"
		Me.cmdPreview.Size = New System.Drawing.Size(81, 33)
		Me.cmdPreview.Location = New System.Drawing.Point(16, 224)
		Me.cmdPreview.TabIndex = 3
		Me.cmdPreview.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPreview.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPreview.CausesValidation = True
		Me.cmdPreview.Enabled = True
		Me.cmdPreview.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPreview.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPreview.TabStop = True
		Me.cmdPreview.Name = "cmdPreview"
		Me.cmdDontSend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdDontSend.Text = "&Dont Send"
		Me.cmdDontSend.Size = New System.Drawing.Size(73, 33)
		Me.cmdDontSend.Location = New System.Drawing.Point(352, 224)
		Me.cmdDontSend.TabIndex = 2
		Me.cmdDontSend.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDontSend.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDontSend.CausesValidation = True
		Me.cmdDontSend.Enabled = True
		Me.cmdDontSend.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDontSend.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDontSend.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDontSend.TabStop = True
		Me.cmdDontSend.Name = "cmdDontSend"
		Me.cmdSend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdSend.Text = "&Send Error"
		Me.AcceptButton = Me.cmdSend
		Me.cmdSend.Size = New System.Drawing.Size(81, 33)
		Me.cmdSend.Location = New System.Drawing.Point(256, 224)
		Me.cmdSend.TabIndex = 1
		Me.cmdSend.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSend.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSend.CausesValidation = True
		Me.cmdSend.Enabled = True
		Me.cmdSend.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSend.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSend.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSend.TabStop = True
		Me.cmdSend.Name = "cmdSend"
		Me.txtComment.AutoSize = False
		Me.txtComment.Size = New System.Drawing.Size(417, 65)
		Me.txtComment.Location = New System.Drawing.Point(8, 152)
		Me.txtComment.TabIndex = 0
		Me.txtComment.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtComment.AcceptsReturn = True
		Me.txtComment.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtComment.BackColor = System.Drawing.SystemColors.Window
		Me.txtComment.CausesValidation = True
		Me.txtComment.Enabled = True
		Me.txtComment.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtComment.HideSelection = True
		Me.txtComment.ReadOnly = False
		Me.txtComment.MaxLength = 0
		Me.txtComment.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtComment.Multiline = True
		Me.txtComment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtComment.TabStop = True
		Me.txtComment.Visible = True
		Me.txtComment.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtComment.Name = "txtComment"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.Location = New System.Drawing.Point(8, 40)
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Enabled = True
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me.Image1.Visible = True
		Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Image1.Name = "Image1"
		Me.Label2.Text = "Enter User comments here: "
		Me.Label2.Size = New System.Drawing.Size(131, 13)
		Me.Label2.Location = New System.Drawing.Point(8, 136)
		Me.Label2.TabIndex = 5
		Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Enabled = True
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.UseMnemonic = True
		Me.Label2.Visible = True
		Me.Label2.AutoSize = True
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label2.Name = "Label2"
		Me.lblError.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblError.Size = New System.Drawing.Size(361, 105)
		Me.lblError.Location = New System.Drawing.Point(64, 24)
		Me.lblError.TabIndex = 4
		Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblError.BackColor = System.Drawing.SystemColors.Control
		Me.lblError.Enabled = True
		Me.lblError.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblError.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblError.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblError.UseMnemonic = True
		Me.lblError.Visible = True
		Me.lblError.AutoSize = False
		Me.lblError.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblError.Name = "lblError"
		Me.Controls.Add(cmdPreview)
		Me.Controls.Add(cmdDontSend)
		Me.Controls.Add(cmdSend)
		Me.Controls.Add(txtComment)
		Me.Controls.Add(Image1)
		Me.Controls.Add(Label2)
		Me.Controls.Add(lblError)
	End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdPreview As System.Windows.Forms.Button
	Public WithEvents cmdDontSend As System.Windows.Forms.Button
	Public WithEvents cmdSend As System.Windows.Forms.Button
	Public WithEvents txtComment As System.Windows.Forms.TextBox
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblError As System.Windows.Forms.Label
#End Region

End Class
End Namespace
