Imports System.Net
Imports System.Net.Sockets
Imports BriraFen.PharmacyDivision.RecordsAssist
Imports RecordsService

''' <summary>
''' Tests of frmMedRecords against a RecordsServer started for each test on a free loopback port,
''' keeping its records and posted files in Folder\service.
''' </summary>
Public Class RecordsServiceTests
    Inherits RecordsAssistTest

    Private ReadOnly m_server As RecordsServer
    Private ReadOnly m_address As String

    Public Sub New()
        ' Port 0 lets the system pick a free port. The probe is stopped at once so that the server
        ' can listen on that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        m_address = "http://127.0.0.1:" & port & "/"
        ' patients.xml is read from the test's output folder. The server matches its patients by
        ' first and last name parts, with case ignored.
        m_server = New RecordsServer(m_address, Path.Combine(Folder, "service"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "patients.xml"))
        m_server.Start()
    End Sub

    Public Overrides Sub Dispose()
        ' The server is stopped before the base Dispose deletes Folder, which holds the server's
        ' data folder.
        m_server.Stop()
        MyBase.Dispose()
    End Sub

    Private Function StartWithService() As frmMedRecords
        Dim form As frmMedRecords = StartMainWindow()
        ' Set after StartMainWindow, because that method puts a new clsConfig in the shared
        ' Config. The server answers by SOAPAction, so the path after the port only has to sit
        ' under its prefix.
        frmMedRecords.Config.DataTarget = m_address & "Services/RecordsAssist.asmx"
        Return form
    End Function

    Private Sub Find(ByVal form As frmMedRecords, ByVal name As String)
        ' Fills the name box and runs FindPatient, as a user's search does.
        form.txtName.Text = name
        CallPrivate(form, "FindPatient")
    End Sub

    <Fact>
    Public Sub FindPatientWithOneMatchShowsThePatient()
        Using form As frmMedRecords = StartWithService()
            ' A partial, lower-case name matches exactly one patient, so no list opens, and the
            ' full "Last, First" name replaces the typed text.
            Find(form, "smith, jo")

            Assert.Equal("Records Assist | Patient # 101", form.Text)
            Assert.Equal("Smith, John", form.txtName.Text)
            Assert.Equal("Springfield", form.lblCity.Text)
            ' The private patient ID agrees with the number in the title.
            Assert.Equal(101, GetPrivate(form, "lngPatientID"))
        End Using
    End Sub

    <Fact>
    Public Sub FindPatientWithSeveralMatchesTakesTheRowChosenInTheSearchList()
        Using form As frmMedRecords = StartWithService()
            form.Show()
            ' "Jones" matches several patients, so frmSearch opens. Row 1 is chosen and OK clicked
            ' directly, so the answer clicks no button by text.
            Answering(Function(dialog, text)
                          Dim search As frmSearch = TryCast(dialog, frmSearch)
                          search.grdPatients.CurrentRowIndex = 1
                          search.cmdOK.PerformClick()
                          Return Nothing
                      End Function, Sub() Find(form, "Jones"))
            Assert.Equal("Records Assist | Patient # 103", form.Text)
            Assert.True(form.Enabled)

            'Closed with the window's close box: no one is chosen, and Post has no patient.
            Answering(Function(dialog, text)
                          dialog.Close()
                          Return Nothing
                      End Function, Sub() Find(form, "Jones"))
            Assert.Equal("Records Assist | No Patient", form.Text)
            Assert.Equal(0, GetPrivate(form, "lngPatientID"))

            Answering(Function(dialog, text)
                          ' A double-click on the grid with the current row untouched takes the
                          ' first row, patient 102, where row 1 gave 103.
                          CallPrivate(TryCast(dialog, frmSearch).grdPatients, "OnDoubleClick", EventArgs.Empty)
                          Return Nothing
                      End Function, Sub() Find(form, "Jones"))
            Assert.Equal("Records Assist | Patient # 102", form.Text)

            ' Cancel clears the patient like the close box does, down to the city label, and the
            ' main window is enabled again.
            Answering(Function(dialog, text) "Cancel", Sub() Find(form, "Jones"))
            Assert.Equal("Records Assist | No Patient", form.Text)
            Assert.Equal("", form.lblCity.Text)
            Assert.True(form.Enabled)

            ' No match gives a message box, answered OK; its text is the last one seen.
            Answering(Function(dialog, text) "OK", Sub() Find(form, "Nobody"))
            Assert.Equal("No patient found by that name", Seen.Last())
        End Using
    End Sub

    <Fact>
    Public Sub PostInDatabaseModeStoresTheChosenPagesForThePatient()
        ' Three pages 10, 20 and 30 pixels wide.
        Dim document As String = MakeDocument("record.tif", 3)
        Using form As frmMedRecords = StartWithService()
            ' With SendToRSSFTP off, the pages go to the service's storeRecord. The server saves
            ' the decoded file as recordN.tif and adds a Record entry.
            frmMedRecords.Config.SendToRSSFTP = False
            Find(form, "Smith, John")
            CallPrivate(form, "loadImage", document)
            MovePagesToPostList(form.TiffViewer1, 2)
            ' Index 0 is "Medical Records", which the record's FileDesc then carries.
            form.TiffViewer1.cboPostName.SelectedIndex = 0

            CallPrivate(form, "PostRecord")

            Dim record As XmlElement = LoadRecords().DocumentElement("Record")
            Assert.Equal("101", record.GetAttribute("UserID"))
            Assert.Equal("2", record.GetAttribute("PageCount"))
            Assert.Equal("Medical Records", record.GetAttribute("FileDesc"))
            ' The stored file is named by the record, and its frame count shows that just the two
            ' chosen pages were posted.
            Using stored As Image = Image.FromFile(Path.Combine(Folder, "service", record.GetAttribute("FileName")))
                Assert.Equal(2, stored.GetFrameCount(Imaging.FrameDimension.Page))
            End Using
            ' A successful post empties the post list.
            Assert.Empty(form.TiffViewer1.lstPosts.Items)

            MovePagesToPostList(form.TiffViewer1, 1)
            form.TiffViewer1.cboPostName.SelectedIndex = 0
            ' The fourth toolbar button is expected to be enabled again once a page and a record
            ' type are chosen.
            Assert.True(form.ToolBar.Buttons(3).Enabled)

            'A small page ends with its bits per sample (8, 8, 8), not with the stream's unused buffer.
            CallPrivate(form, "PostRecord")
            ' LastChild is this second post's record, since the server appends each record to
            ' records.xml.
            Dim small() As Byte = File.ReadAllBytes(Path.Combine(Folder, "service", LoadRecords().DocumentElement.LastChild.Attributes("FileName").Value))
            Assert.NotEqual(0, small.Reverse().Take(8).Max())
        End Using
    End Sub

    <Fact>
    Public Sub PostByOtherFtpUploadsTheFileAndRecordsItsName()
        'Needs the FTP server that ftp-server.sh starts.
        Dim uploaded As String = "/home/recordsftp/images/ID000000001.tif"
        ' Any earlier upload is removed, so the checks below see this run's file.
        File.Delete(uploaded)
        Dim document As String = MakeDocument("record.tif", 3)
        Using form As frmMedRecords = StartWithService()
            With frmMedRecords.Config
                .SendToRSSFTP = False
                .SendToOtherFTP = True
                .FTPHostName = "127.0.0.1"
                .FTPUserName = "recordsftp"
                .FTPPassword = "recordsftp"
                ' A folder name the FTP server refuses, for the first, failing attempt.
                .WebsiteImageFolder = "missing"
            End With
            Find(form, "Smith, John")
            CallPrivate(form, "loadImage", document)
            MovePagesToPostList(form.TiffViewer1, 2)
            form.TiffViewer1.cboPostName.SelectedIndex = 0
            ' Posting through the toolbar handler with btnPost follows the user's path, unlike the
            ' direct PostRecord calls in the other tests.
            Dim post As Action = Sub() CallPrivate(form, "ToolBar_ButtonClick", form.ToolBar, New ToolBarButtonClickEventArgs(form.btnPost))

            'A folder the server refuses: the file stays here, nothing is recorded, the pages stay.
            'An error would open the comment dialog.
            Answering(Function(dialog, text) "Dont Send", post)
            Assert.Contains("Upload of ID000000001.tif failed.", form.TiffViewer1.RichTextBoxFTPDisplay.Text)
            Assert.True(File.Exists(Path.Combine(Folder, "ID000000001.tif")))
            Assert.False(File.Exists(Path.Combine(Folder, "service", "records.xml")))
            ' After the failure both pages stay in the post list, ready for the retry below.
            Assert.Equal(2, form.TiffViewer1.lstPosts.Items.Count)

            frmMedRecords.Config.WebsiteImageFolder = "images"
            Answering(Function(dialog, text) "Dont Send", post)

            ' A good upload opens no dialog and no message box.
            Assert.Empty(Seen)

            ' 226 is the FTP reply for a completed transfer, and it appears in the transfer log
            ' box. The user name, which here equals the password, must not appear there.
            Assert.Contains("226 ", form.TiffViewer1.RichTextBoxFTPDisplay.Text)
            Assert.DoesNotContain("recordsftp", form.TiffViewer1.RichTextBoxFTPDisplay.Text)
            Dim record As XmlElement = LoadRecords().DocumentElement("Record")
            Assert.Equal("ID000000001.tif", record.GetAttribute("FileName"))
            Assert.Equal("2", record.GetAttribute("PageCount"))
            Using stored As Image = Image.FromFile(uploaded)
                Assert.Equal(2, stored.GetFrameCount(Imaging.FrameDimension.Page))
            End Using
            ' GetFiles looks at Folder itself, not its subfolders. Only the source document
            ' remains, so the local ID000000001.tif is gone after a good upload.
            Assert.Equal({"record.tif"}, Directory.GetFiles(Folder, "*.tif").Select(AddressOf Path.GetFileName))
        End Using
    End Sub

    <Fact>
    Public Sub PostWithoutPatientAsksForOne()
        Using form As frmMedRecords = StartWithService()
            CallPrivate(form, "loadImage", MakeDocument("record.tif", 1))
            MovePagesToPostList(form.TiffViewer1, 1)
            ' No Find ran, so no patient is set. PostRecord stops at a message, and the server
            ' gets no record.
            Answering(Function(dialog, text) "OK", Sub() CallPrivate(form, "PostRecord"))
            Assert.Equal({"Please select patient!"}, Seen)
            Assert.False(File.Exists(Path.Combine(Folder, "service", "records.xml")))
        End Using
    End Sub

    Friend Function LoadRecords() As XmlDocument
        Dim records As New XmlDocument
        records.Load(Path.Combine(Folder, "service", "records.xml"))
        Return records
    End Function
End Class
