'TwainPro.ini Settings
'SC_APPDISABLE = false
'SC_APPTIMEOUT = 30
'SC_CLOSEDSM = true
'SC_DEFAULTDS = Twain_32.dll
'SC_EXITAFTERACQUIRE = true
'SC_EXITONERROR = false
'SC_FEEDERENABLES =
'SC_KEEPDSOPEN = false
'SC_LASTDS = Twain_32.dll
'SC_MODULE = PICTwainPro
'SC_MULTIPAGEFILE = false
'SC_SHOWPROGRESS = true
'SC_SHOWUI = false
'SC_SHOWUIFIRSTXFER = false
'SC_SMARTDUPLEX =
'SC_XFERTOCLIPBOARD = false
'SC_XFERTOFILE = false
'SC_XFERTOPRINTER = false
'SC_XFERTOThumbnailFolder = false


Imports System.ComponentModel
Imports BriraFen.SharedComponents.ErrorAssist.AppLogs
Imports PegasusImaging.WinForms.TwainPro3
Imports System.IO

Namespace BriraFen.PharmacyDivision.RecordsAssist
Friend Class frmMedRecords
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for its common dialogs, such as
    ''' OpenFileDialog.
    ''' </summary>
    <STAThread()> Shared Sub Main()
        Application.Run(New frmMedRecords())
    End Sub

    'Holds the file path of the last scanned photo
    Private strFilePath As String

    'Holds the patient id for the patient currently loaded
    Private lngPatientID As Integer

    'boolean value of true means more images, false means no images
    Private blnImagesLeft As Boolean

    'Keeps track of the number of images scanned
    Private intNumScanned As Integer

    'Collection that holds the images
    Private colImages As New Collection

    'Create errorlog file for component
    Public RSAppLog As BriraFen.SharedComponents.ErrorAssist.AppLogs

    'configuration Class
    Public Shared Config As clsConfig

    Const PRODUCTNUMBER As Integer = 10

    ''' <summary>
    ''' The unlock call comes before InitializeComponent, which creates the TwainPro control.
    ''' hParentWnd can only be set after that, and reading Me.Handle creates the window handle if it
    ''' does not exist yet.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Unlocks the TWAIN toolkit (licence codes are placeholders)
        UnlockPICTwainPro.PS_Unlock(0, 0, 0, 0)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'provide the form handle to the TwainPro control
        TwainPro.hParentWnd = Me.Handle.ToInt32

        ' Wired with AddHandler instead of a Handles clause. Adding Handles mnuUpgrade.Click as
        ' well would run the handler twice per click.
        AddHandler mnuUpgrade.Click, AddressOf mnuUpgrade_Click

    End Sub

#Region "Form Code"
    Private Sub frmMedRecords_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            ' Created first because the options check, the watcher folder, the error log and the
            ' checkbox all read it.
            Config = New clsConfig

            'Check default settings
            If Config.Company = "" Or Config.Phone = "" Or Config.Email = "" Then
                MsgBox("Please configure company settings." & ControlChars.CrLf & "ie. Name, Email, Phone")
                Dim frm As New frmOptions
                frm.ShowDialog()
                frm = Nothing
            End If

            'Setup file watcher
            FileSystemWatcher1.Filter = "*.tif"

            ' Falls back to the startup folder when the configured one is missing. Either way the
            ' path ends with a backslash, so "C:\Scans" becomes "C:\Scans\".
            If Directory.Exists(Config.DefaultFolder) Then
                FileSystemWatcher1.Path = Config.DefaultFolder & "\"
            Else
                FileSystemWatcher1.Path = Application.StartupPath & "\"
            End If

            ' The path must be set before the file list is filled, because populateFiles lists
            ' FileSystemWatcher1.Path and the Created and Deleted events run it again.
            FileSystemWatcher1.EnableRaisingEvents = True

            'populate file list
            populateFiles()

            'Setup error logging
            RSAppLog = New BriraFen.SharedComponents.ErrorAssist.AppLogs(Application.StartupPath, FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).ProductName, Config.Company, Config.Email, Config.Phone, Config.License, FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart, "0", "", False)

            'setup delte file checkbox
            chkDelete.Checked = Config.DeleteFile

            'Login to UnlockService, verify license
            If Not checkUnlock() Then
                End
            End If

            'Update main window with information
            StatusBar.Panels(1).Text = "Image Not Loaded"
            ' Reached only when checkUnlock returned True; a False result has already ended the
            ' process. Panels follow the designer order: 0 status text, 1 image state, 2 licence
            ' expiry.
            StatusBar.Panels(0).Text = "status: Idle..."

            'Set Button Status
            ToolBar.Buttons(4).Enabled = False
            ' Button indexes follow the designer AddRange order: 0 Patient, 1 Scan, 2 Open, 3
            ' Post, 4 Close, 5 "+ Zoom", 6 "- Zoom". Reordering the buttons there shifts every
            ' index used in this form.
            ToolBar.Buttons(3).Enabled = False
            ToolBar.Buttons(5).Enabled = False
            ToolBar.Buttons(6).Enabled = False

        Catch ex As Exception

            ' An error before the log is set up is shown and ends the program, whose licence is
            ' then still unchecked.
            If RSAppLog Is Nothing Then MsgBox(Err.Description) : End
            RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:Form_Load", "", True, False, True, True)

        End Try

    End Sub

    Private Sub frmMedRecords_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'Free up image and close patient
        TiffViewer1.Disconnect()

        ' CloseRecord returns True only when closeFile completes. On an error it logs and returns
        ' the default False, which keeps the form open.
        If Not CloseRecord() Then
            eventArgs.Cancel = True
        End If

    End Sub

    Private Sub frmMedRecords_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

        On Error GoTo ERROR_HANDLER

        ' Saving must come before End, which ends the process at once.
        Config.SaveConfig()

        End

        On Error GoTo 0
        Exit Sub
ERROR_HANDLER:

        RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:Form_Unload", "", True, False, True, True)

    End Sub
#End Region

#Region "Menu Handlers"
    Public Sub mnuAbout_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Popup
        mnuAbout_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        Dim frm As New frmAbout
        frm.ShowDialog()
        frm = Nothing
    End Sub

    Public Sub mnuClose_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClose.Popup
        mnuClose_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClose.Click
        CloseRecord()
    End Sub

    Public Sub mnuExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Popup
        mnuExit_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Public Sub mnuOpen_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpen.Popup
        mnuOpen_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpen.Click
        openFile()
    End Sub

    Public Sub mnuOptions_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOptions.Popup
        mnuOptions_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOptions.Click

        Dim frm As New frmOptions
        frm.ShowDialog()
        frm = Nothing

    End Sub

    Public Sub mnuPost_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPost.Popup
        mnuPost_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuPost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPost.Click
        PostRecord()
    End Sub

    Public Sub mnuScan_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScan.Popup
        mnuScan_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuScan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScan.Click
        ScanRecord()
    End Sub

    Public Sub mnuSelScan_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSelScan.Popup
        mnuSelScan_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuSelScan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSelScan.Click

        Try
            TwainPro.SelectSource()
        Catch ex As Exception
            RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:mnuSelScan_Click", "", True, False, True, True)
        End Try

    End Sub

    Public Sub mnuShow_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuShow.Popup
        mnuShow_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuShow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuShow.Click

        On Error GoTo ERROR_HANDLER

        ' The error log that RSAppLog writes beside the program, for example notepad.exe
        ' "C:\Program Files\App\RecordsAssist_ErrorLog.xml".
        RSAppLog.OpenErrorLog()
        On Error GoTo 0
        Exit Sub

ERROR_HANDLER:
        RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:mnuShow_Click", "", True, False, True, True)

    End Sub

    Public Sub mnuUpgrade_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUpgrade.Popup
        mnuUpgrade_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuUpgrade_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The licence is the only upgrade path: it is checked with the service again.
        checkUnlock()
    End Sub
#End Region

#Region "Private Functions"

    '---------------------------------------------------------------------------------------
    ' Procedure : FindPatient
    ' Date      : 5/4/2006
    ' Purpose   : Finds a record based on name.  Searches all patients that have this last name,
    '           : Returns a patient search form will all patients. Rowid will return the selected patient
    '           : If the function times-out it isn't because the function fails, it is more
    '           : likely that there are too many patients with that last name or the las name
    '           : is very common (ie Smith, etc)
    '---------------------------------------------------------------------------------------
    '
    Private Sub FindPatient()

        Dim frmPatientSearch As frmSearch    'Patient search form
        Dim psdsSearch As New DataSet        'Patient dataset
        Dim webPatients As wsRecordsAssist.RecordsAssist         'Web service handle
        Dim lngRowID As Long                 'Row in patient dataset
        Dim strLastname As String            'Last name
        Dim strFirstName As String           'Firstname
        Dim strName As String = txtName.Text    'Patient name being searched

        strLastname = ""
        strFirstName = ""

        On Error GoTo ERROR_HANDLER

        StatusBar.Panels(0).Text = "status: Finding Patient"

        'Get proxy handle
        webPatients = New wsRecordsAssist.RecordsAssist

        'find name
        If InStr(1, txtName.Text, ",") Then

            ' Splits at the last comma. "Smith, John" has its comma at index 5 and length 11, so
            ' the last name is "Smith" and the first name is Substring(6, 5) = " John", trimmed to
            ' "John". "Doe, Jr, Ann" gives "Doe, Jr" and "Ann". Without a comma the whole text is
            ' the last name and the first name stays "".
            strLastname = Trim(strName.Substring(0, strName.LastIndexOf(",")))
            strFirstName = Trim(strName.Substring(strName.LastIndexOf(",") + 1, strName.Length - strName.LastIndexOf(",") - 1))

        Else

            strLastname = Trim(strName)

        End If

        'Get patients list by name
        psdsSearch = webPatients.getPatients(strFirstName, strLastname)

        'Check number of patients available
        Select Case psdsSearch.Tables("Patients").Rows.Count

            'No patient
            Case 0

                MsgBox("No patient found by that name", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Patient Info")
                ' -1 marks no selection. The block below treats every negative row the same,
                ' including a negative rowID from the search form.
                lngRowID = -1

                'One patient
            Case 1

                'Default to first patent on list
                lngRowID = 0

                'values > 1
            Case Else

                'Default form name to search for patient
                frmPatientSearch = New frmSearch

                'Pass patients to patient collection on Search form
                frmPatientSearch.patientDataSet = psdsSearch

                'show form
                frmPatientSearch.ShowDialog()

                'Get patientID back from form
                lngRowID = frmPatientSearch.rowID

        End Select

        'patient found
        If lngRowID >= 0 Then

            'Update display with patient information. Make sure that the return ID
            'is equal to the ID on the patient list
            txtName.Text = "" & psdsSearch.Tables("Patients").Rows(lngRowID).Item("PatientName")
            lblEmail.Text = "" & psdsSearch.Tables("Patients").Rows(lngRowID).Item("Email")
            lblState.Text = "" & psdsSearch.Tables("Patients").Rows(lngRowID).Item("State")
            lblZip.Text = "" & psdsSearch.Tables("Patients").Rows(lngRowID).Item("ZipCode")
            lblCity.Text = "" & psdsSearch.Tables("Patients").Rows(lngRowID).Item("City")
            lblAddress.Text = "" & psdsSearch.Tables("Patients").Rows(lngRowID).Item("Address")
            ' lngPatientID is the ID PostRecord posts against; the no-patient branch clears it.
            lngPatientID = psdsSearch.Tables("Patients").Rows(lngRowID).Item("UserID")
            Me.Text = "Records Assist | Patient # " & psdsSearch.Tables("Patients").Rows(lngRowID).Item("UserID")

        Else

            txtName.Text = ""
            lblEmail.Text = ""
            lblState.Text = ""
            lblZip.Text = ""
            lblCity.Text = ""
            lblAddress.Text = ""
            Me.Text = "Records Assist | No Patient"
            lngPatientID = 0

            'Disable post button until patient is selected
            ToolBar.Buttons(3).Enabled = False

        End If

        StatusBar.Panels(0).Text = "status: Idle..."

        On Error GoTo 0
        Exit Sub

ERROR_HANDLER:

        RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:FindPatient", "", True, False, True, True)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : ScanRecord
    ' Date      : 9/14/2005
    ' Purpose   : Scans in document.  Will only handle one run at a time.  Keeps a temporary
    '           : folder for information waiting to be uploaded.
    '           : A temporary file is placed in the temp folder as the scan tif image.
    '---------------------------------------------------------------------------------------
    Private Sub ScanRecord()

        ' Cleared first because only TwainPro_PostScandotNet sets it during the session. If no
        ' page is saved, nothing is loaded.
        strFilePath = ""

        'close record
        If Not CloseRecord() Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        With TwainPro

            'setup twain vars
            intNumScanned = 0
            ' intNumScanned is reset before this so the first page saved by
            ' TwainPro_PostScandotNet starts a new file. SetCapabilities opens the TWAIN session
            ' that StartSession then uses.
            SetCapabilities()
            .Debug = True
            .ShowUI = False
            .CloseOnCancel = True

            'Start scan
            Try

                .StartSession()

            Catch ex As Exception

                ' Exceptions whose ErrorCode is 0 are not logged.
                If .ErrorCode > 0 Then

                    RSAppLog.LogError("TWAIN: " & .ErrorString, .ErrorCode.ToString, "TWAIN DRIVER", Err.Erl, "frmMedRecords:TWAIN START", "", True, False, True, True)

                End If

            End Try

            'load image
            If strFilePath <> "" Then loadImage(strFilePath)

            'Close selected twain profile
            Try

                ' Runs even when StartSession threw, since that Catch only logs. By then loadImage
                ' has already been called on the scanned file.
                .CloseSession()

            Catch ex As Exception

                If .ErrorCode > 0 Then

                    RSAppLog.LogError("TWAIN: " & .ErrorString, .ErrorCode.ToString, "TWAIN DRIVER", Err.Erl, "frmMedRecords:TWAIN STOP", "", True, False, True, True)

                End If

            End Try

        End With


        'Set default post ready status
        StatusBar.Panels(0).Text = "status: Idle..."

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : PostRecord
    ' Date      : 9/14/2005
    ' Purpose   : Saves image and all subsequent information to webserver
    '---------------------------------------------------------------------------------------
    'Save image and all subsequent information to webserver
    Private Sub PostRecord()

        Try

            Cursor.Current = Cursors.WaitCursor

            ' lngPatientID is 0 until FindPatient picks a patient.
            TiffViewer1.postImages(lngPatientID)

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:PostRecord", "", True, False, True, True)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : openFile
    ' Date      : 9/14/2005
    ' Purpose   : Lets the user pick a tiff file and loads it
    '---------------------------------------------------------------------------------------
    Private Sub openFile()
        Dim strFile As String
        strFile = ""

        With OpenFileDialog1
            .Filter = "Tiff files (*.tif)|*.tif|All files (*.*)|*.*"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            strFile = .FileName
        End With

        If strFile <> "" Then
            loadImage(strFile)
        End If

    End Sub


    '---------------------------------------------------------------------------------------
    ' Procedure : loadImage
    ' Date      : 5/24/2006
    ' Purpose   : Loads image into form and collection
    '---------------------------------------------------------------------------------------
    'move image to collection to tiff viewer
    Private Sub loadImage(ByVal strFilename As String)

        Try

            Cursor.Current = Cursors.WaitCursor

            ' Set before CloseRecord, which only resets the viewer and colImages, so the path
            ' survives it.
            strFilePath = strFilename

            'close record
            If Not CloseRecord() Then
                Exit Sub
            End If

            ' Read through File so the path works wherever the file system does (Image.FromFile
            ' hands the path to GDI+ as it is); the file itself is not kept open.
            Dim imagSaveTiffImage As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(strFilePath)))

            'Step through pages, move to collection
            Dim timGuid As Guid
            Dim timFrameDimension As System.Drawing.Imaging.FrameDimension
            Dim numTotalFrames As Integer
            Dim intFrameCurrent As Integer

            ' GetFrameCount along this first dimension gives the page count, such as 3 for a
            ' three-page scan, and SelectActiveFrame steps along the same dimension.
            timGuid = imagSaveTiffImage.FrameDimensionsList(0)

            timFrameDimension = New System.Drawing.Imaging.FrameDimension(timGuid)
            numTotalFrames = imagSaveTiffImage.GetFrameCount(timFrameDimension)
            intFrameCurrent = 0
            ' A new Collection per load keeps the keys unique: a three-page file adds "Frame0",
            ' "Frame1" and "Frame2", and a repeated key would throw.
            colImages = New Collection

            For intFrameCurrent = 0 To numTotalFrames - 1

                'Set the active frame of the Image object to the
                'next frame in the tiff.
                imagSaveTiffImage.SelectActiveFrame(timFrameDimension, intFrameCurrent)

                'Add a copy of the active frame to the collection (Clone copies the whole
                'image, which GDI+ under Mono shows at its first frame)
                colImages.Add(New Bitmap(imagSaveTiffImage), "Frame" & intFrameCurrent)

            Next

            TiffViewer1.loadImage(colImages, strFilePath)

            'dispose image
            imagSaveTiffImage.Dispose()

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:OpenRecord", "", True, False, True, True)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : CloseRecord
    ' Date      : 9/14/2005
    ' Purpose   : Closes record
    '---------------------------------------------------------------------------------------
    'close out document & free up memory
    Private Function CloseRecord() As Boolean

        On Error GoTo ERROR_HANDLER

        If Not TiffViewer1.closeFile() Then Exit Function
        ' The field is replaced rather than cleared, so a Collection already handed to the viewer
        ' is left untouched.
        colImages = New Collection

        CloseRecord = True

        On Error GoTo 0
        Exit Function

ERROR_HANDLER:

        RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:CloseRecord", "", True, False, True, True)

    End Function
#End Region

#Region "Events"

    Private Sub txtName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Enter (13) runs the search, so pressing Enter in the name box works the same as the
        ' Patient button.
        If KeyAscii = 13 Then
            FindPatient()
        End If

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
#End Region

#Region "Toolbar Handlers"

    Private Sub ToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar.ButtonClick

        'assign new text status based on requested function
        Select Case e.Button.Text

            ' Dispatch is by button Text, so renaming a button in the designer disconnects its
            ' action without any error.
            Case "Patient"
                FindPatient()

            Case "Scan"
                ScanRecord()

            Case "Post"
                PostRecord()

            Case "Close"
                CloseRecord()

            Case "Open"
                openFile()

            Case "+ Zoom"
                TiffViewer1.Zoom()

            Case "- Zoom"
                TiffViewer1.UnZoom()

        End Select

    End Sub

#End Region

#Region "TwainPro Handlers"

    '---------------------------------------------------------------------------------------
    ' Procedure : TwainPro_PreScandotNet
    ' Date      : 7/10/2006
    ' Purpose   : Notifies user when scan session has begun
    '---------------------------------------------------------------------------------------
    'Notifies user when scan session has begun
    Private Sub TwainPro_PreScandotNet(ByVal classPtr As Integer, ByVal objID As Integer, ByVal Cancel As Boolean) Handles TwainPro.PreScandotNet

        Try

            StatusBar.Panels(0).Text = "status: scanning"

        Catch ex As Exception

            RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:TwainPro_PreScandotNet", "", True, False, True, True)

        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : TwainPro_PostScandotNet
    ' Date      : 7/10/2006
    ' Purpose   : moves file to temp folder as soon as scan of image is completed
    '---------------------------------------------------------------------------------------
    'moves file to temp file
    Private Sub TwainPro_PostScandotNet(ByVal classPtr As Integer, ByVal objID As Integer, ByVal Cancel As Boolean) Handles TwainPro.PostScandotNet

        Try

            intNumScanned = intNumScanned + 1

            ' Every page goes to the same file under the Temp folder below the startup path; the
            ' folder is not created here.
            strFilePath = Application.StartupPath & "\Temp\scantemp.tif"

            ' The first page of a session is saved on its own and later pages are appended. A
            ' three-page scan saves page 1 with SaveMultiPage False and pages 2 and 3 with it
            ' True, giving one three-page file.
            If intNumScanned = 1 Then
                TwainPro.SaveMultiPage = False
            Else
                TwainPro.SaveMultiPage = True
            End If

            TwainPro.SaveFile(strFilePath)

        Catch ex As Exception

            RSAppLog.LogError(Err.Description, Err.Number.ToString, Err.Source, Err.Erl, "frmMedRecords:TwainPro_PostScandotNet", "", True, False, True, True)

        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : SetCapabilities
    ' Date      : 9/14/2005   [2/16/2007]
    ' Purpose   : Preset capabilities for TWAIN DRIVER
    '---------------------------------------------------------------------------------------
    'Pre-Scan capabilities
    Private Sub SetCapabilities()

        With TwainPro
            ' One failing SetCapOut jumps to the Catch and skips every capability after it.
            ' Without Config.ADF the last three are never set.
            Try

                'cap settings
                .OpenSession()

                ' CapTypeOut is set once and not changed below, so every SetCapOut here, including
                ' the CapAdvanced one, uses the same type.
                .CapTypeOut = CType(0, tagenumCapType)
                .Capability = CType(6, tagenumCapability)
                .CapValueOut = 0
                .SetCapOut()

                'cap settings
                .Capability = CType(11, tagenumCapability)
                .CapValueOut = 150
                .SetCapOut()

                'cap settings
                .Capability = CType(12, tagenumCapability)
                .CapValueOut = 150
                .SetCapOut()

                'if ADF set it, otherwise default to false (manual feed)
                If Config.ADF Then
                    'Possibly TX DOCUMENT FEEDER ONLY
                    'cap settings
                    .Capability = CType(25, tagenumCapability)
                    .CapValueOut = 1
                    .SetCapOut()

                    'Possibly TX SCAN DUPLEX
                    'cap settings
                    .Capability = CType(20, tagenumCapability)
                    .CapValueOut = 1
                    .SetCapOut()

                    'cap settings
                    .CapAdvanced = 4131
                    .CapValueOut = 1
                    .SetCapOut()
                End If

            Catch ex As Exception

                If .ErrorCode > 0 Then

                    RSAppLog.LogError("TWAIN ERROR: " & .ErrorString, .ErrorCode.ToString, "TWAIN DRIVER", Err.Erl, "frmMedRecords:SetCapabilities", "", True, False, True, True)

                End If

            End Try
        End With

    End Sub

#End Region

#Region "TiffViewer Handlers"

    '---------------------------------------------------------------------------------------
    ' Procedure : TiffViewer1_imageLoaded
    ' Date      : 5/1/2006
    ' Purpose   : Loaded events notifier
    '---------------------------------------------------------------------------------------
    'Notifies user when image has been loaded
    Private Sub TiffViewer1_imageLoaded(ByVal Loaded As Boolean) Handles TiffViewer1.imageLoaded

        If Loaded Then
            StatusBar.Panels(1).Text = "Image Loaded"
        Else
            StatusBar.Panels(1).Text = "Image Not Loaded"
        End If

        'Set Button Status
        ToolBar.Buttons(2).Enabled = Not Loaded
        ' Open (2) is the inverse of the others, so a second file cannot be opened from the
        ' toolbar while one is loaded.
        ToolBar.Buttons(4).Enabled = Loaded
        ToolBar.Buttons(5).Enabled = Loaded
        ToolBar.Buttons(6).Enabled = Loaded

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : TiffViewer1_postReady
    ' Date      : 5/1/2006
    ' Purpose   : Notifies user when image has been loaded
    '           : and the patient has been selected
    '---------------------------------------------------------------------------------------
    'Notifies user when image has been loaded
    '     and the patient has been selected
    Private Sub TiffViewer1_postReady(ByVal Ready As Boolean, ByVal ImagesLeft As Boolean) Handles TiffViewer1.postReady

        If Ready Then
            StatusBar.Panels(1).Text = "Post Ready"
        Else
            StatusBar.Panels(1).Text = "Post Not Ready"
        End If

        'Set Button Status
        ToolBar.Buttons(3).Enabled = Ready
        blnImagesLeft = ImagesLeft

    End Sub
#End Region

#Region "File Watcher Handlers"

    '---------------------------------------------------------------------------------------
    ' Procedure : FileSystemWatcher1_Deleted
    ' Date      : 5/11/2006
    ' Purpose   : Wathces file system for deleted or created file
    '---------------------------------------------------------------------------------------
    Private Sub FileSystemWatcher1_Deleted(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Deleted

        ' SynchronizingObject is the form, so these events arrive on the UI thread and
        ' populateFiles can update lstFolders directly. A delete from the list menu also comes
        ' back through here.
        populateFiles()

    End Sub

    Private Sub FileSystemWatcher1_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Created

        populateFiles()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : lstFolders_DoubleClick
    ' Date      : 5/11/2006
    ' Purpose   : user double clicks on item in file list
    '---------------------------------------------------------------------------------------
    Private Sub lstFolders_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFolders.DoubleClick

        ' SubItems(1) holds the full path stored by populateFiles; the item text is only the file
        ' name.
        loadImage(lstFolders.SelectedItems(0).SubItems(1).Text)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : mnuOpenFile_Click
    ' Date      : 5/15/2006
    ' Purpose   : Open file event
    '---------------------------------------------------------------------------------------
    Private Sub mnuOpenFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenFile.Click

        If lstFolders.SelectedItems.Count > 0 Then loadImage(lstFolders.SelectedItems(0).SubItems(1).Text)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : mnuDeleteFile_Click
    ' Date      : 5/15/2006
    ' Purpose   : Deletes file
    '---------------------------------------------------------------------------------------
    Private Sub mnuDeleteFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteFile.Click

        Try

            ' A successful delete raises the watcher's Deleted event, which refreshes the list.
            ' Any failure shows the same "File in use" message.
            File.Delete(lstFolders.SelectedItems(0).SubItems(1).Text)

        Catch ex As Exception

            MsgBox("File in use")

        End Try


    End Sub

#End Region

#Region "checkbox handler"

    Private Sub chkDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelete.CheckedChanged

        ' Within this form, Config reaches disk only through SaveConfig in frmMedRecords_Closed.
        ' Setting the checkbox in Load also fires this handler with the same value.
        Config.DeleteFile = chkDelete.Checked
    End Sub

#End Region

#Region "License Function"

    '---------------------------------------------------------------------------------------
    ' Procedure : checkUnlock
    ' Date      : 3/14/2007
    ' Purpose   : Check licensing
    '---------------------------------------------------------------------------------------
    'Check licensing
    Private Function checkUnlock() As Boolean

        Dim ws As New LicenseService.UnlockService
        ' Compared with Now including the time of day, so a licence date at midnight counts as
        ' expired from 00:00 that day. Only the date part is shown in the status bar.
        Dim dtmLicense As Date

' Both GoTo jumps return here after the options dialog, so the service is asked again with
' whatever licence and password Config then holds. The loop ends only when the licence is current
' or the user answers No.
nextStep:
        Try

            'Returns the license based on serial number, password, and the identifying product number
            dtmLicense = ws.checkLicense(Config.License, Config.Password, PRODUCTNUMBER)

            'Checks to see if license has expired
            If dtmLicense >= Now Then

                'License is still good
                StatusBar.Panels(2).Text = "Expires: " & dtmLicense.Date

                'exits subroutine
                Return True

            Else

                'Pops a message box asking if the user entered
                'a valid license.  If not, quit program
                If MsgBox("Your license shows to be expired, would you like to check your license information?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    Dim frm As New frmOptions
                    frm.ShowDialog()
                    GoTo nextStep

                Else

                    'clean trial and register crypt object
                    Dim tc As New TomsCrypt.TomsCrypt
                    ' The trial counter is only read after the service returned a past date and
                    ' the user declined to check the licence. A service call that throws goes to
                    ' the Catch and never reaches it.
                    Dim trial As String

                    'Get trial key
                    trial = GetSetting("RecordsAssist", "Settings", "Trial", "")

                    'if no key
                    If trial <> "" Then

                        'decrypt key
                        Try
                            ' The stored value is encrypted. A value that cannot be decrypted is
                            ' treated as an expired trial.
                            trial = tc.TomsDeCrypt(trial)
                        Catch ex As Exception
                            MessageBox.Show("Your trial period has expired." & ControlChars.NewLine & "You must call Bluefield Systems to license this software." & ControlChars.NewLine & "Telephone: (555) 010-0142 or (555) 010-0187", "Trial Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End Try

                        'Check count when done
                        If IsNumeric(trial) Then
                            If trial = "0" Then
                                MessageBox.Show("Your trial period has expired." & ControlChars.NewLine & "You must call Bluefield Systems to license this software." & ControlChars.NewLine & "Telephone: (555) 010-0142 or (555) 010-0187", "Trial Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            Else
                                ' The count is decremented and saved before the message, so a
                                ' start that reaches here uses one: a stored "3" becomes "2" and
                                ' this start is allowed. A stored "1" becomes "0", which still
                                ' allows this start, but the next start that gets this far is
                                ' refused.
                                trial = (CInt(trial) - 1).ToString
                                ' SaveSetting writes to the same per-user registry key GetSetting
                                ' reads, so the count is kept separately for each Windows user.
                                SaveSetting("RecordsAssist", "Settings", "Trial", tc.TomsEnCrypt(trial))
                                MessageBox.Show("Your trial period ends after " & trial & " more uses." & ControlChars.NewLine & "To license this software now, you must call Bluefield Systems." & ControlChars.NewLine & "Telephone: (555) 010-0142 or (555) 010-0187", "Trial Period", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return True
                            End If
                        Else
                            ' Non-numeric decrypted text shows the expired message and falls
                            ' through to the final Return False.
                            MessageBox.Show("Your trial period has expired." & ControlChars.NewLine & "You must call Bluefield Systems to license this software." & ControlChars.NewLine & "Telephone: (555) 010-0142 or (555) 010-0187", "Trial Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Else
                        MessageBox.Show("Your trial period has expired." & ControlChars.NewLine & "You must call Bluefield Systems to license this software." & ControlChars.NewLine & "Telephone: (555) 010-0142 or (555) 010-0187", "Trial Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If
                End If
            End If

        Catch ex As Exception

            'Pops a message box asking if the user entered
            'a valid license.  If not, quit program
            If MsgBox("Your license shows to be expired, would you like to check your license information?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim frm As New frmOptions
                frm.ShowDialog()
                GoTo nextStep

            Else

                ' Any exception from the service gets the same expired prompt. Answering No
                ' returns False without consulting the trial counter.
                Return False

            End If

        End Try

        ' Reached only from the non-numeric trial branch; every other path returns inside the Try.
        Return False

    End Function

#End Region

#Region "Populate Files"

    '---------------------------------------------------------------------------------------
    ' Procedure : populateFiles
    ' Date      : 7/12/2006
    ' Purpose   : populates the file list
    '---------------------------------------------------------------------------------------
    Private Sub populateFiles()

        'Declarations
        Dim strFiles() As String
        Dim lngCount As Integer

        'Get the path of a document in the directory
        strFiles = Directory.GetFiles(FileSystemWatcher1.Path)

        'Clear out the list view
        lstFolders.Items.Clear()

        'If a document was found, then put it in the list view
        'with it's full path.
        If strFiles.Length > 0 Then
            For lngCount = 0 To strFiles.Length - 1
                ' Substring test on the lowercased extension, so "Page1.TIF" and "page.tiff" both
                ' pass.
                If Path.GetExtension(strFiles(lngCount)).ToLower.IndexOf("tif") > 0 Then
                    ' The item text is the file name, "page1.tif" for "C:\Scans\page1.tif", and the
                    ' full path goes in SubItems(1).
                    Dim fileItem As ListViewItem = lstFolders.Items.Add(Path.GetFileName(strFiles(lngCount)))
                    fileItem.SubItems.Add(strFiles(lngCount))
                End If
            Next
        End If

    End Sub

#End Region

End Class
End Namespace
