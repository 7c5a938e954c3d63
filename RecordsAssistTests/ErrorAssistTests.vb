Imports BriraFen.PharmacyDivision.RecordsAssist
Imports BriraFen.SharedComponents.ErrorAssist

''' <summary>
''' Tests of AppLogs: entries in the XML error log and the application log, the comment dialog
''' (frmInput) that LogError opens with some flag settings, and the printed report (frmPrint) built
''' from one Error node.
''' </summary>
Public Class ErrorAssistTests
    Inherits RecordsAssistTest

    <Fact>
    Public Sub LogErrorWithoutUiWritesOneErrorToTheLog()
        ' The space in "Records Assist" becomes an underscore in the error log's file name loaded
        ' below. The pharmacy name given here, not any LogError argument, is what lands in the
        ' PharmacyName attribute.
        Dim logs As New AppLogs(Folder, "Records Assist", "Corner Pharmacy", "rx@example.test", "555-0100", "42", "1.0", "0", "", False)

        ' With the flags True, True, False, False no dialog opens, so the call needs no Answering
        ' around it. The later tests pass True, False, True, True, and the comment dialog does
        ' open.
        logs.LogError("Object reference not set", "91", "RecordsAssist", 12, "frmMedRecords:FindPatient", "", True, True, False, False)

        Dim log As New XmlDocument
        log.Load(Path.Combine(Folder, "Records_Assist_ErrorLog.xml"))
        Dim errors As XmlNodeList = log.SelectNodes("/ErrorLogs/Error")
        ' Exactly one Error node shows that one call adds one entry to a log that did not exist
        ' before.
        Assert.Equal(1, errors.Count)
        Assert.Equal("Object reference not set", errors(0).Attributes("Description").Value)
        Assert.Equal("91", errors(0).Attributes("Number").Value)
        Assert.Equal("frmMedRecords:FindPatient", errors(0).Attributes("Procedure").Value)
        ' The line number goes in as the integer 12 and is read back as the attribute text "12".
        Assert.Equal("12", errors(0).Attributes("LineNumber").Value)
        Assert.Equal("Corner Pharmacy", errors(0).Attributes("PharmacyName").Value)
    End Sub

    <Fact>
    Public Sub DontSendAfterPreviewKeepsTheCommentInTheLogOnlyAndEnablesTheMainWindow()
        Using main As frmMedRecords = StartMainWindow()
            main.Show()
            ' Stage 0 means the comment is not yet typed and 1 means the preview is waiting to
            ' open. Stage 2 means the preview (frmPrint) has been answered, so the next tick on
            ' frmInput closes it.
            Dim stage As Integer = 0
            Dim enabledAfterPreview, enterKept As Boolean
            Answering(Function(form, text)
                          ' The preview is modal too. Answering it moves to stage 2, so the
                          ' comment dialog is only closed after the preview has come and gone.
                          If TypeOf form Is frmPrint Then stage = 2 : Return "Continue"
                          Dim input As frmInput = TryCast(form, frmInput)
                          ' Any other modal window, such as a message box, is answered "No". The
                          ' "This computer" check below shows that no such box came from sending.
                          If input Is Nothing Then Return "No"
                          If stage = 0 Then
                              stage = 1
                              input.txtComment.Text = "after a scan"
                              'Enter, typed in the comment, is the box's own key and does not send.
                              input.txtComment.Select(input.txtComment.TextLength, 0)
                              ' &H100 is the Windows key-down message, aimed at the comment box's
                              ' handle with the caret already moved to the end of the text.
                              ' PreProcessMessage returns True when a key is taken as a dialog
                              ' key, such as a default button, so False means the box keeps Enter.
                              Dim enter As Message = Message.Create(input.txtComment.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
                              enterKept = Not input.txtComment.PreProcessMessage(enter)
                              ' The key-down and then a character message (&H102 carrying 13, a
                              ' carriage return) go through the box's protected WndProc by
                              ' reflection. This is how a typed Enter reaches it, so a new line is
                              ' added after "after a scan".
                              CallPrivate(input.txtComment, "WndProc", enter)
                              Dim enterChar As Message = Message.Create(input.txtComment.Handle, &H102, New IntPtr(13), IntPtr.Zero)
                              CallPrivate(input.txtComment, "WndProc", enterChar)
                              'Clicked after this tick, so that later ticks answer the preview.
                              input.BeginInvoke(New Action(AddressOf input.cmdPreview.PerformClick))
                          ElseIf stage = 2 Then
                              ' Read on the first tick after the preview, to show that the dialog
                              ' was enabled again once frmPrint closed.
                              enabledAfterPreview = input.Enabled
                              'A disabled dialog takes no click: enabled here so that a failing run ends.
                              input.Enabled = True
                              Return "Dont Send"
                          End If
                          ' Nothing clicks no button on this tick; at stage 1 this leaves the
                          ' dialog open until the queued preview click runs.
                          Return Nothing
                      End Function,
                      Sub() main.RSAppLog.LogError("Disk full", "61", "RecordsAssist", 0, "frmMedRecords:PostRecord", "", True, False, True, True))

            Dim log As New XmlDocument
            ' This name has no underscore because StartMainWindow builds its AppLogs with
            ' "RecordsAssist".
            log.Load(Path.Combine(Folder, "RecordsAssist_ErrorLog.xml"))
            Assert.True(enterKept)
            ' Carriage returns are removed so that the check holds whether the stored new line is
            ' CR LF or LF alone.
            Assert.Equal("after a scan" & vbLf, log.SelectSingleNode("/ErrorLogs/Error").Attributes("Comments").Value.Replace(vbCr, ""))
            Assert.DoesNotContain(Seen, Function(seenText) seenText.StartsWith("This computer"))
            Assert.True(enabledAfterPreview)
            ' The main window must be usable again after the dialog closes with "Dont Send".
            Assert.True(main.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SendThatCannotReachTheErrorServiceOffersThePrintOut()
        Using main As frmMedRecords = StartMainWindow()
            main.Show()
            ' The comment dialog is answered "Send Error" and everything else "No", including the
            ' box offering the print-out.
            Answering(Function(form, text) If(TypeOf form Is frmInput, "Send Error", "No"),
                      Sub() main.RSAppLog.LogError("Disk full", "61", "RecordsAssist", 0, "frmMedRecords:PostRecord", "", True, False, True, True))

            ' Two texts: the comment dialog's, then the message box's. Each must close on its
            ' first answer for the count to be 2.
            Assert.Equal(2, Seen.Count)
            Assert.StartsWith("This computer does not support sending messages through WebServices.", Seen(1))
            Assert.True(main.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ApplicationLogWritesStartEntryAndEachWriteLog()
        ' The last argument set to True makes the constructor write a "Start Application" event,
        ' which is events(0) below.
        Dim logs As New AppLogs(Folder, "RecordsAssist", "", "", "", "", "1.0", "0", "", True)

        logs.WriteLog("Scan", "2 pages")

        Dim log As New XmlDocument
        log.Load(Path.Combine(Folder, "RecordsAssist_Log.xml"))
        Dim events As XmlNodeList = log.SelectNodes("/AppLogs/Event")
        Assert.Equal("Start Application", events(0).Attributes("EventType").Value)
        Assert.Equal("Scan", events(1).Attributes("EventType").Value)
        Assert.Equal("2 pages", events(1).Attributes("Data").Value)

        ' The expected path puts a backslash before the file name rather than using Path.Combine,
        ' as it is the text handed to notepad.
        Assert.Equal(Folder & "\RecordsAssist_Log.xml", OpenedInNotepad(AddressOf logs.OpenAppLog))
        Assert.Equal(Folder & "\RecordsAssist_ErrorLog.xml", OpenedInNotepad(AddressOf logs.OpenErrorLog))
    End Sub

    <Fact>
    Public Sub PrintReportCarriesTheErrorFields()
        Dim logs As New AppLogs(Folder, "RecordsAssist", "", "", "", "", "1.0", "0", "", False)
        ' "ID000000001.tif" is the data argument; the preview shows it as "Data:".
        logs.LogError("Disk full", "61", "RecordsAssist", 7, "frmMedRecords:PostRecord", "ID000000001.tif", True, True, False, False)
        Dim log As New XmlDocument
        log.Load(Path.Combine(Folder, "RecordsAssist_ErrorLog.xml"))

        Using report As New frmPrint
            ' The report takes the Error node itself, and its preview text is filled in by the
            ' time Show returns, so each attribute can be checked as a "Name: value" line.
            report.ErrorMessage = log.SelectSingleNode("/ErrorLogs/Error")
            report.Show()
            Assert.Contains("Description: Disk full", report.txtPreview.Text)
            Assert.Contains("Procedure: frmMedRecords:PostRecord", report.txtPreview.Text)
            Assert.Contains("LineNumber: 7", report.txtPreview.Text)
            Assert.Contains("Data: ID000000001.tif", report.txtPreview.Text)
        End Using
    End Sub
End Class
