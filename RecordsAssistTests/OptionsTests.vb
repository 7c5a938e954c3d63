Imports BriraFen.PharmacyDivision.RecordsAssist

''' <summary>
''' Tests of frmOptions against the settings stored under "RecordsAssist" and "Settings", which the
''' base class clears before and after each test.
''' </summary>
Public Class OptionsTests
    Inherits RecordsAssistTest

    Private Function OpenOptions() As frmOptions
        ' A fresh clsConfig reads the current settings. The form then shows what a test saved just
        ' before, as the Company check below relies on.
        frmMedRecords.Config = New clsConfig
        Dim options As New frmOptions
        options.Show()
        Return options
    End Function

    <Fact>
    Public Sub SaveWritesEveryFieldAndCancelDropsEdits()
        ' Saved before OpenOptions, so the clsConfig it creates picks the value up.
        SaveSetting("RecordsAssist", "Settings", "Company", "Corner Pharmacy")
        Using options As frmOptions = OpenOptions()
            Assert.Equal("Corner Pharmacy", options.txtCompany.Text)
            options.txtCompany.Text = "Main Street Pharmacy"
            options.txtDataTarget.Text = "http://127.0.0.1:8080/Services/RecordsAssist.asmx"
            options.RadioButtonDB.Checked = True
            options.cmdSave.PerformClick()
        End Using
        ' A new clsConfig reads back from settings, so these checks see what cmdSave wrote, not
        ' the shared in-memory Config.
        Dim saved As New clsConfig
        Assert.Equal("Main Street Pharmacy", saved.Company)
        Assert.Equal("http://127.0.0.1:8080/Services/RecordsAssist.asmx", saved.DataTarget)
        ' Choosing the database option leaves both FTP flags off.
        Assert.False(saved.SendToRSSFTP Or saved.SendToOtherFTP)

        Using options As frmOptions = OpenOptions()
            options.txtCompany.Text = "Dropped"
            options.cmdCancel.PerformClick()
        End Using
        ' Cancel after an edit leaves the saved company as the earlier save set it.
        Assert.Equal("Main Street Pharmacy", New clsConfig().Company)
    End Sub

    <Fact>
    Public Sub RecordTypesAreAddedAndDeleted()
        Using options As frmOptions = OpenOptions()
            ' cmdAdd opens a dialog whose first text box takes the new type's name and is closed
            ' with OK. Any message box is answered "Yes".
            Answering(Function(dialog, text)
                          If dialog.GetType().Name = "MessageBoxForm" Then Return "Yes"
                          AllControls(dialog).OfType(Of TextBox)().First().Text = "Prescription"
                          Return "OK"
                      End Function, Sub() options.cmdAdd.PerformClick())
            ' "Medical Records" is the list's first entry before anything is added.
            Assert.Equal({"Medical Records", "Prescription"}, options.lstFileNames.Items.Cast(Of String)())

            options.lstFileNames.SelectedIndex = 0
            Answering(Function(dialog, text) "Yes", Sub() options.cmdDelete.PerformClick())
            Assert.Equal({"Prescription"}, options.lstFileNames.Items.Cast(Of String)())
            ' The deletion reaches the shared Config's list at once, without a save.
            Assert.Equal({"Prescription"}, frmMedRecords.Config.FileNames)
        End Using
    End Sub

    <Fact>
    Public Sub SendToChoiceEnablesItsFieldsAndOtherFtpNeedsThemAll()
        Using options As frmOptions = OpenOptions()
            options.RadioButtonDB.Checked = True
            Assert.True(options.txtWebsiteImageFolder.ReadOnly And options.txtFTPHostName.ReadOnly)
            options.RadioButtonRSSFTP.Checked = True
            Assert.False(options.txtWebsiteImageFolder.ReadOnly)
            Assert.True(options.txtFTPHostName.ReadOnly)
            options.RadioButtonOtherFTP.Checked = True
            Assert.False(options.txtFTPHostName.ReadOnly Or options.txtFTPUserName.ReadOnly Or options.txtFTPPassword.ReadOnly)

            options.txtFTPHostName.Text = "127.0.0.1"
            options.txtFTPUserName.Text = ""
            ' An empty user name stops the save: one message, the form stays open and
            ' SendToOtherFTP is not stored.
            Answering(Function(dialog, text) "OK", Sub() options.cmdSave.PerformClick())
            Assert.Equal({"You must have the FTP user name entered!"}, Seen)
            Assert.True(options.Visible)
            Assert.False(New clsConfig().SendToOtherFTP)
        End Using
    End Sub
End Class
