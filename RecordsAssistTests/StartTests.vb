Imports BriraFen.PharmacyDivision.RecordsAssist

''' <summary>
''' Tests of start-up as StartMainWindow sets it up, of clsConfig saving and reloading, and of
''' scanning into the viewer.
''' </summary>
Public Class StartTests
    Inherits RecordsAssistTest

    <Fact>
    Public Sub StartLoadsSettingsListsWatchFolderAndCreatesErrorLog()
        ' Saved before StartMainWindow, whose new clsConfig reads it.
        SaveSetting("RecordsAssist", "Settings", "Company", "Corner Pharmacy")
        MakePage("a.tif", 20, Color.White)
        MakePage("b.tif", 20, Color.White)
        ' A non-TIFF file in the folder must stay out of the file list.
        File.WriteAllText(Path.Combine(Folder, "tiff-notes.txt"), "not a page")

        Using form As frmMedRecords = StartMainWindow()
            Assert.Equal("Corner Pharmacy", frmMedRecords.Config.Company)
            ' Sorted, since the list's order is not relied on.
            Assert.Equal({"a.tif", "b.tif"}, form.lstFolders.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(n) n))
            Assert.True(File.Exists(Path.Combine(Folder, "RecordsAssist_ErrorLog.xml")))
            ' The menu item opens the error log in notepad, which OpenedInNotepad replaces with a
            ' script that records the path it was given.
            Assert.Equal(Folder & "\RecordsAssist_ErrorLog.xml", OpenedInNotepad(AddressOf form.mnuShow.PerformClick))
        End Using
    End Sub

    <Fact>
    Public Sub ConfigKeepsSettingsAndScramblesPasswords()
        Dim config As New clsConfig
        config.Company = "Corner Pharmacy"
        config.SendToOtherFTP = True
        config.FTPPassword = "ftp secret"
        ' Added after the default "Medical Records", as the reloaded list shows.
        config.AddFileNames("Prescription", False)
        config.SaveConfig()

        Dim reloaded As New clsConfig
        Assert.Equal("Corner Pharmacy", reloaded.Company)
        Assert.True(reloaded.SendToOtherFTP)
        Assert.Equal("ftp secret", reloaded.FTPPassword)
        Assert.Equal({"Medical Records", "Prescription"}, reloaded.FileNames)
        ' The raw stored value differs from the password, yet the reloaded property gives the
        ' password back.
        Assert.NotEqual("ftp secret", GetSetting("RecordsAssist", "Settings", "FTPPassword"))
    End Sub

    <Fact>
    Public Sub ScanSavesFeedPagesToScanTempAndLoadsThem()
        Dim feed As String = Path.Combine(Folder, "feed")
        Directory.CreateDirectory(feed)
        File.Move(MakePage("page1.tif", 30, Color.Red), Path.Combine(feed, "page1.tif"))
        File.Move(MakePage("page2.tif", 50, Color.Blue), Path.Combine(feed, "page2.tif"))
        ' ScanRecord writes scantemp.tif under the program's Temp folder, so the folder must
        ' exist.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Temp"))
        ' Points scanning at the feed folder. The Finally clears it again so that later tests do
        ' not scan from this folder.
        Environment.SetEnvironmentVariable("RECORDSASSIST_SCAN_FOLDER", feed)
        Try
            Using form As frmMedRecords = StartMainWindow()
                CallPrivate(form, "ScanRecord")

                Assert.Equal(Application.StartupPath & "\Temp\scantemp.tif", GetPrivate(form, "strFilePath"))
                Dim pages As Collection = GetPrivate(form.TiffViewer1, "colImages")
                ' Widths 30 and 50 show that both feed pages were loaded, in feed order.
                Assert.Equal({30, 50}, pages.Cast(Of Image)().Select(Function(p) p.Width))
                Assert.Equal("Image Loaded", form.StatusBar.Panels(1).Text)
            End Using
        Finally
            Environment.SetEnvironmentVariable("RECORDSASSIST_SCAN_FOLDER", Nothing)
        End Try
    End Sub
End Class
