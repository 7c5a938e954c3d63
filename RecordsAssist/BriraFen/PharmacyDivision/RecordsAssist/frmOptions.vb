' An options dialog that loads settings from the shared frmMedRecords.Config into its controls,
' then writes them back and calls SaveConfig when the user saves. Cancel only closes, so text and
' mode edits are thrown away. Record file type edits go to the config right away through
' AddFileNames and DeleteFileNames, and FillList reloads the list after each change. Three radio
' buttons pick the delivery mode, and their handlers set which FTP text boxes can be edited. Save
' checks the FTP fields only for the other-FTP mode.
Option Strict Off
Option Explicit On

Namespace BriraFen.PharmacyDivision.RecordsAssist
Friend Class frmOptions
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Copy of the file type names taken by the last FillList call; each refill replaces it.
	''' </summary>
	Dim m_sFileNames() As String
	
    	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        	Me.Close()
    	End Sub
	
	Private Sub FillList()
        ' Loops from 0 to GetUpperBound(0), so an empty array gives an upper bound of -1 and the
        ' list stays empty.
        m_sFileNames = frmMedRecords.Config.FileNames()
        lstFileNames.Items.Clear()
        For I As Integer = 0 To m_sFileNames.GetUpperBound(0)
            lstFileNames.Items.Add(m_sFileNames(I))
        Next
	End Sub
	
	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		Dim msg As String
        msg = InputBox("Enter a description for medical record file type", "Medical record file type")
        ' The entered description goes straight to the config, and the refill shows the list as
        ' the config now holds it.
        frmMedRecords.Config.AddFileNames(msg, False)
        FillList()
    End Sub

    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim msg As MsgBoxResult
        msg = MsgBox("Delete Filename?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name)
        If msg = MsgBoxResult.Yes Then
            ' The entry is deleted by the selected item's text, not by its index.
            Dim sFileName As String = lstFileNames.Text
            frmMedRecords.Config.DeleteFileNames(sFileName)
        ElseIf msg = MsgBoxResult.No Then
            'do nothing
        End If
        ' Runs for both answers, so the list is always reloaded from the config.
        FillList()
    End Sub

    Private Sub RadioButtonDB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDB.CheckedChanged
        ' Database mode locks all four delivery boxes and greys them with the form's own back
        ' color.
        txtWebsiteImageFolder.ReadOnly = True
        txtFTPHostName.ReadOnly = True
        txtFTPUserName.ReadOnly = True
        txtFTPPassword.ReadOnly = True
        txtWebsiteImageFolder.BackColor = Me.BackColor
        txtFTPHostName.BackColor = Me.BackColor
        txtFTPUserName.BackColor = Me.BackColor
        txtFTPPassword.BackColor = Me.BackColor
    End Sub

    Private Sub RadioButtonRSSFTP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRSSFTP.CheckedChanged
        ' RSS FTP mode lets only the website image folder be edited.
        txtWebsiteImageFolder.ReadOnly = False
        txtFTPHostName.ReadOnly = True
        txtFTPUserName.ReadOnly = True
        txtFTPPassword.ReadOnly = True
        txtWebsiteImageFolder.BackColor = Color.White
        txtFTPHostName.BackColor = Me.BackColor
        txtFTPUserName.BackColor = Me.BackColor
        txtFTPPassword.BackColor = Me.BackColor
    End Sub

    Private Sub RadioButtonOtherFTP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonOtherFTP.CheckedChanged
        ' Other FTP mode opens all four boxes, which are the fields Save requires for this mode.
        txtWebsiteImageFolder.ReadOnly = False
        txtFTPHostName.ReadOnly = False
        txtFTPUserName.ReadOnly = False
        txtFTPPassword.ReadOnly = False
        txtWebsiteImageFolder.BackColor = Color.White
        txtFTPHostName.BackColor = Color.White
        txtFTPUserName.BackColor = Color.White
        txtFTPPassword.BackColor = Color.White
    End Sub

    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        With frmMedRecords.Config

            txtCompany.Text = .Company
            txtPhone.Text = .Phone
            txtEmail.Text = .Email
            txtLicense.Text = .License
            txtPWD.Text = .Password
            chkAuto.Checked = .ADF
            txtDataTarget.Text = .DataTarget
            txtDefaultFolder.Text = .DefaultFolder
            txtWebsiteImageFolder.Text = .WebsiteImageFolder
            txtFTPHostName.Text = .FTPHostName
            txtFTPUserName.Text = .FTPUserName
            txtFTPPassword.Text = .FTPPassword

            ' SendToRSSFTP wins if both flags are set, and neither flag means database mode.
            ' Setting Checked raises the matching handler, which sets up the text boxes.
            If .SendToRSSFTP Then
                RadioButtonRSSFTP.Checked = True
            ElseIf .SendToOtherFTP Then
                RadioButtonOtherFTP.Checked = True
            Else
                RadioButtonDB.Checked = True
            End If
        End With
        FillList()
        cmdAdd.Enabled = True
        cmdDelete.Enabled = True

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        With frmMedRecords.Config
            ''SET OPTIONS
            If RadioButtonDB.Checked Then
                .SendToRSSFTP = False
                .SendToOtherFTP = False
            ElseIf RadioButtonRSSFTP.Checked Then
                .SendToRSSFTP = True
                .SendToOtherFTP = False
            Else
                If txtFTPHostName.Text = "" Then
                    MessageBox.Show("You must have the host name or ip address entered!", "User Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtFTPHostName.Focus()
                    ' Leaving here writes nothing to the config and keeps the dialog open with
                    ' focus on the empty box.
                    Exit Sub
                End If
                If txtFTPUserName.Text = "" Then
                    MessageBox.Show("You must have the FTP user name entered!", "User Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtFTPUserName.Focus()
                    Exit Sub
                End If
                If txtFTPPassword.Text = "" Then
                    MessageBox.Show("You must have the FTP user password entered!", "User Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtFTPPassword.Focus()
                    Exit Sub
                End If
                .SendToRSSFTP = False
                .SendToOtherFTP = True
            End If
            .Company = txtCompany.Text
            .Phone = txtPhone.Text
            .Email = txtEmail.Text
            .License = txtLicense.Text
            .Password = txtPWD.Text
            ' CBool of CheckState turns Unchecked (0) into False and both Checked (1) and
            ' Indeterminate (2) into True.
            .ADF = CBool(chkAuto.CheckState)
            .DataTarget = txtDataTarget.Text
            .DefaultFolder = txtDefaultFolder.Text
            .WebsiteImageFolder = txtWebsiteImageFolder.Text
            .FTPHostName = txtFTPHostName.Text
            .FTPUserName = txtFTPUserName.Text
            .FTPPassword = txtFTPPassword.Text
            ' Runs only after every property has been assigned, so one save stores the whole form.
            .SaveConfig()
        End With
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the text box changes here, and the config gets the folder when Save is clicked.
    ''' </summary>
    Private Sub cmdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFolder.Click
        ' Cancel keeps the folder already shown.
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then txtDefaultFolder.Text = FolderBrowserDialog1.SelectedPath
    End Sub
End Class
End Namespace
