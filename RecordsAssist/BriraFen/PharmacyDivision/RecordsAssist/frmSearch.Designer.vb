Namespace BriraFen.PharmacyDivision.RecordsAssist

	Partial Class frmSearch
		Inherits System.Windows.Forms.Form

		'Form overrides dispose to clean up the component list.
		Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
			End If
			MyBase.Dispose(disposing)
		End Sub

		'Required by the Windows Form Designer
		Private components As System.ComponentModel.IContainer

		Friend WithEvents cmdOK As System.Windows.Forms.Button
		Friend WithEvents cmdCancel As System.Windows.Forms.Button
		Friend WithEvents grdPatients As System.Windows.Forms.DataGrid

		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.  
		'Do not modify it using the code editor.
		<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
			Me.grdPatients = New System.Windows.Forms.DataGrid
			Me.cmdOK = New System.Windows.Forms.Button
			Me.cmdCancel = New System.Windows.Forms.Button
			CType(Me.grdPatients, System.ComponentModel.ISupportInitialize).BeginInit()
			Me.SuspendLayout()
			'
			'grdPatients
			'
			Me.grdPatients.DataMember = ""
			Me.grdPatients.HeaderForeColor = System.Drawing.SystemColors.ControlText
			Me.grdPatients.Location = New System.Drawing.Point(8, 8)
			Me.grdPatients.Name = "grdPatients"
			Me.grdPatients.Size = New System.Drawing.Size(564, 208)
			Me.grdPatients.TabIndex = 0
			'
			'cmdOK
			'
			Me.cmdOK.Location = New System.Drawing.Point(408, 228)
			Me.cmdOK.Name = "cmdOK"
			Me.cmdOK.Size = New System.Drawing.Size(72, 24)
			Me.cmdOK.TabIndex = 1
			Me.cmdOK.Text = "&OK"
			'
			'cmdCancel
			'
			Me.cmdCancel.Location = New System.Drawing.Point(496, 228)
			Me.cmdCancel.Name = "cmdCancel"
			Me.cmdCancel.Size = New System.Drawing.Size(72, 24)
			Me.cmdCancel.TabIndex = 2
			Me.cmdCancel.Text = "&Cancel"
			'
			'frmSearch
			'
			Me.AcceptButton = Me.cmdOK
			Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
			Me.ClientSize = New System.Drawing.Size(580, 266)
			Me.Controls.Add(Me.cmdCancel)
			Me.Controls.Add(Me.cmdOK)
			Me.Controls.Add(Me.grdPatients)
			Me.Name = "frmSearch"
			Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
			Me.Text = "Search Patients"
			CType(Me.grdPatients, System.ComponentModel.ISupportInitialize).EndInit()
			Me.ResumeLayout(False)

		End Sub

	End Class

End Namespace
