Namespace BriraFen.PharmacyDivision.RecordsAssist
Partial Class tiffViewer
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pnlImg As System.Windows.Forms.Panel
    Friend WithEvents pctView As System.Windows.Forms.PictureBox
    Friend WithEvents pnlThumbnails As System.Windows.Forms.Panel
    Friend WithEvents lstPosts As System.Windows.Forms.ListBox
    Friend WithEvents cboPostName As System.Windows.Forms.ComboBox
    Friend WithEvents lblPost As System.Windows.Forms.Label
    Friend WithEvents RichTextBoxFTPDisplay As System.Windows.Forms.RichTextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.pnlImg = New System.Windows.Forms.Panel
        Me.RichTextBoxFTPDisplay = New System.Windows.Forms.RichTextBox
        Me.pctView = New System.Windows.Forms.PictureBox
        Me.pnlThumbnails = New System.Windows.Forms.Panel
        Me.lstPosts = New System.Windows.Forms.ListBox
        Me.cboPostName = New System.Windows.Forms.ComboBox
        Me.lblPost = New System.Windows.Forms.Label
        Me.pnlImg.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlImg
        '
        Me.pnlImg.AutoScroll = True
        Me.pnlImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlImg.Controls.Add(Me.RichTextBoxFTPDisplay)
        Me.pnlImg.Controls.Add(Me.pctView)
        Me.pnlImg.Location = New System.Drawing.Point(152, 0)
        Me.pnlImg.Name = "pnlImg"
        Me.pnlImg.Size = New System.Drawing.Size(632, 400)
        Me.pnlImg.TabIndex = 3
        '
        'RichTextBoxFTPDisplay
        '
        Me.RichTextBoxFTPDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBoxFTPDisplay.Location = New System.Drawing.Point(5, 340)
        Me.RichTextBoxFTPDisplay.Name = "RichTextBoxFTPDisplay"
        Me.RichTextBoxFTPDisplay.ReadOnly = True
        Me.RichTextBoxFTPDisplay.Size = New System.Drawing.Size(615, 48)
        Me.RichTextBoxFTPDisplay.TabIndex = 0
        Me.RichTextBoxFTPDisplay.Text = ""
        Me.RichTextBoxFTPDisplay.Visible = False
        '
        'pctView
        '
        Me.pctView.Location = New System.Drawing.Point(0, 0)
        Me.pctView.Name = "pctView"
        Me.pctView.Size = New System.Drawing.Size(512, 300)
        Me.pctView.TabIndex = 0
        Me.pctView.TabStop = False
        '
        'pnlThumbnails
        '
        Me.pnlThumbnails.AutoScroll = True
        Me.pnlThumbnails.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlThumbnails.Location = New System.Drawing.Point(0, 160)
        Me.pnlThumbnails.Name = "pnlThumbnails"
        Me.pnlThumbnails.Size = New System.Drawing.Size(152, 240)
        Me.pnlThumbnails.TabIndex = 4
        '
        'lstPosts
        '
        Me.lstPosts.Location = New System.Drawing.Point(0, 40)
        Me.lstPosts.Name = "lstPosts"
        Me.lstPosts.Size = New System.Drawing.Size(152, 121)
        Me.lstPosts.TabIndex = 2
        '
        'cboPostName
        '
        Me.cboPostName.Location = New System.Drawing.Point(0, 0)
        Me.cboPostName.Name = "cboPostName"
        Me.cboPostName.Size = New System.Drawing.Size(152, 21)
        Me.cboPostName.TabIndex = 0
        '
        'lblPost
        '
        Me.lblPost.AutoSize = True
        Me.lblPost.Location = New System.Drawing.Point(0, 24)
        Me.lblPost.Name = "lblPost"
        Me.lblPost.Size = New System.Drawing.Size(78, 16)
        Me.lblPost.TabIndex = 1
        Me.lblPost.Text = "Post Frames..."
        '
        'tiffViewer
        '
        Me.Controls.Add(Me.lblPost)
        Me.Controls.Add(Me.cboPostName)
        Me.Controls.Add(Me.lstPosts)
        Me.Controls.Add(Me.pnlThumbnails)
        Me.Controls.Add(Me.pnlImg)
        Me.Name = "tiffViewer"
        Me.Size = New System.Drawing.Size(784, 400)
        Me.pnlImg.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
