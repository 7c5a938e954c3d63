' Holds the program's settings in memory. The constructor loads each one from the per-user
' settings store through GetSetting, and SaveConfig writes them all back through SaveSetting under
' the same application and section names. Every property setter and both file-name list methods
' raise a changed flag, and only SaveConfig (or a direct set of ConfigChanged) clears it, so
' callers can tell whether there are unsaved edits. Missing or unusable stored values fall back to
' built-in defaults during construction. The file-name list lives in a growable array and is saved
' as a single pipe-joined string.
Option Strict On
Namespace BriraFen.PharmacyDivision.RecordsAssist
Friend Class clsConfig
#Region "Class Variables"
    Private m_sVersion As String = ""
    Private m_sCompany As String = ""
    Private m_sDataTarget As String = ""
    Private m_sPhone As String = ""
    Private m_sEmail As String = ""
    Private m_sLicense As String = ""
    Private m_sPassword As String = ""
    Private m_bDeleteFile As Boolean = False
    Private m_bSendToRSSFTP As Boolean = False
    Private m_bSendToOtherFTP As Boolean = False
    Private m_sDefaultFolder As String = ""
    Private m_sWebsiteImageFolder As String = ""
    Private m_sFTPHostName As String = ""
    Private m_sFTPUserName As String = ""
    Private m_sFTPPassword As String = ""
    ''' <summary>
    ''' Starts False and stays False through construction, because the constructor writes the fields
    ''' directly rather than through the setters.
    ''' </summary>
    Private m_bConfigChanged As Boolean = False
    Private m_bADF As Boolean = False
#End Region
#Region "Arrays"
    ''' <summary>
    ''' Stays Nothing until the first entry is added. It can still be Nothing after construction if
    ''' the stored list holds only blank entries, which is why SaveConfig checks for Nothing before
    ''' looping.
    ''' </summary>
    Private m_sFileNames() As String
#End Region
#Region "Properties"
    ''' <summary>
    ''' Field initializers run before the constructor body, so this instance already exists when New
    ''' passes the stored passwords to TomsDeCrypt.
    ''' </summary>
    Dim tc As New TomsCrypt.TomsCrypt
    ''' <summary>
    ''' The setter is public, so a caller can clear the flag without saving or force it on to
    ''' trigger a save.
    ''' </summary>
    Public Property ConfigChanged() As Boolean
        Get
            Return (m_bConfigChanged)
        End Get
        Set(ByVal Value As Boolean)
            m_bConfigChanged = Value
        End Set
    End Property

    Public Property Version() As String
        Get
            Return (m_sVersion)
        End Get
        Set(ByVal Value As String)
            m_sVersion = Value
            ' This setter and the ones below it mark the configuration as changed even when the
            ' new value equals the old one.
            m_bConfigChanged = True
        End Set
    End Property
    Public Property Company() As String
        Get
            Return (m_sCompany)
        End Get
        Set(ByVal Value As String)
            m_sCompany = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property DataTarget() As String
        Get
            Return (m_sDataTarget)
        End Get
        Set(ByVal Value As String)
            m_sDataTarget = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return (m_sPhone)
        End Get
        Set(ByVal Value As String)
            m_sPhone = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property Email() As String
        Get
            Return (m_sEmail)
        End Get
        Set(ByVal Value As String)
            m_sEmail = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property License() As String
        Get
            Return (m_sLicense)
        End Get
        Set(ByVal Value As String)
            m_sLicense = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property Password() As String
        Get
            Return (m_sPassword)
        End Get
        Set(ByVal Value As String)
            m_sPassword = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property ADF() As Boolean
        Get
            Return (m_bADF)
        End Get
        Set(ByVal Value As Boolean)
            m_bADF = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property DeleteFile() As Boolean
        Get
            Return (m_bDeleteFile)
        End Get
        Set(ByVal Value As Boolean)
            m_bDeleteFile = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property SendToRSSFTP() As Boolean
        Get
            Return (m_bSendToRSSFTP)
        End Get
        Set(ByVal Value As Boolean)
            m_bSendToRSSFTP = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property SendToOtherFTP() As Boolean
        Get
            Return (m_bSendToOtherFTP)
        End Get
        Set(ByVal Value As Boolean)
            m_bSendToOtherFTP = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property DefaultFolder() As String
        Get
            Return (m_sDefaultFolder)
        End Get
        Set(ByVal Value As String)
            m_sDefaultFolder = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property WebsiteImageFolder() As String
        Get
            Return (m_sWebsiteImageFolder)
        End Get
        Set(ByVal Value As String)
            m_sWebsiteImageFolder = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property FTPHostName() As String
        Get
            Return (m_sFTPHostName)
        End Get
        Set(ByVal Value As String)
            m_sFTPHostName = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property FTPUserName() As String
        Get
            Return (m_sFTPUserName)
        End Get
        Set(ByVal Value As String)
            m_sFTPUserName = Value
            m_bConfigChanged = True
        End Set
    End Property
    Public Property FTPPassword() As String
        Get
            Return (m_sFTPPassword)
        End Get
        Set(ByVal Value As String)
            m_sFTPPassword = Value
            m_bConfigChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Returns the field's own array rather than a copy. Writing into an element therefore changes
    ''' the list without raising ConfigChanged.
    ''' </summary>
    Public ReadOnly Property FileNames() As String()
        Get
            Return (m_sFileNames)
        End Get
    End Property
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Appends one entry at the end and does not check for duplicates. With bAsk True the entry is
    ''' added only if the user answers Yes. sData is only read, although it is passed ByRef.
    ''' </summary>
    Public Sub AddFileNames(ByRef sData As String, ByVal bAsk As Boolean)
        If bAsk = True Then
            If MsgBox("File description does not exist, do you want to add.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If m_sFileNames Is Nothing Then
                    ReDim Preserve m_sFileNames(0)
                Else
                    ' The new upper bound is the old length, so the array grows by one slot. For
                    ' example, a 2-element array becomes 3 elements and the new value lands at
                    ' index 2.
                    ReDim Preserve m_sFileNames(m_sFileNames.Length)
                End If
                m_sFileNames(m_sFileNames.GetUpperBound(0)) = sData
            End If
        Else
            If m_sFileNames Is Nothing Then
                ReDim Preserve m_sFileNames(0)
            Else
                ReDim Preserve m_sFileNames(m_sFileNames.Length)
            End If
            m_sFileNames(m_sFileNames.GetUpperBound(0)) = sData
        End If
        ' This runs on both branches, so the flag is raised even when the user declines the prompt
        ' and nothing was added.
        m_bConfigChanged = True
    End Sub
    ''' <summary>
    ''' Removes every entry equal to sData, not just the first one. Order is kept by copying the
    ''' survivors into a freshly built array.
    ''' </summary>
    Public Sub DeleteFileNames(ByRef sData As String)
        Dim sTemp() As String = m_sFileNames
        Dim i As Integer = 0
        Dim j As Integer
        ' The list is rebuilt from the copy. If every entry matches, it becomes an empty array.
        m_sFileNames = New String() {}
        For j = 0 To sTemp.GetUpperBound(0)
            ' Example: with {"A","B","A"} and sData "A", only "B" is copied, at index 0, leaving
            ' {"B"}. The counter i tracks the next free slot.
            If sData <> sTemp(j) Then
                ReDim Preserve m_sFileNames(i)
                m_sFileNames(i) = sTemp(j)
                i += 1
            End If
        Next
        m_bConfigChanged = True
    End Sub
    ''' <summary>
    ''' Writes every setting, not just the ones that changed, and then clears the changed flag.
    ''' </summary>
    Public Sub SaveConfig()
        If m_bADF = True Then
            ' Booleans are stored as "1" or "0" because the constructor accepts only those two
            ' strings for boolean settings.
            SaveSetting("RecordsAssist", "Settings", "ADF", "1")
        Else
            SaveSetting("RecordsAssist", "Settings", "ADF", "0")
        End If
        If m_bDeleteFile = True Then
            SaveSetting("RecordsAssist", "Settings", "DeleteFile", "1")
        Else
            SaveSetting("RecordsAssist", "Settings", "DeleteFile", "0")
        End If
        If m_bSendToOtherFTP = True Then
            SaveSetting("RecordsAssist", "Settings", "SendToOtherFTP", "1")
        Else
            SaveSetting("RecordsAssist", "Settings", "SendToOtherFTP", "0")
        End If
        If m_bSendToRSSFTP = True Then
            SaveSetting("RecordsAssist", "Settings", "SendToRSSFTP", "1")
        Else
            SaveSetting("RecordsAssist", "Settings", "SendToRSSFTP", "0")
        End If
        SaveSetting("RecordsAssist", "Settings", "Company", m_sCompany)
        SaveSetting("RecordsAssist", "Settings", "DataTarget", m_sDataTarget)
        SaveSetting("RecordsAssist", "Settings", "DefaultFolder", m_sDefaultFolder)
        SaveSetting("RecordsAssist", "Settings", "Email", m_sEmail)
        Dim sfn As String = ""
        Dim i As Integer
        If Not m_sFileNames Is Nothing Then
            For i = 0 To m_sFileNames.GetUpperBound(0)
                ' Empty entries are skipped, and each kept entry gets a trailing pipe. For
                ' example, {"A","","B"} is saved as "A|B|".
                If m_sFileNames(i) <> "" Then
                    sfn += m_sFileNames(i) & "|"
                End If
            Next
        End If
        ' If nothing was kept, a single default entry is stored instead, so the saved list is
        ' never empty.
        If sfn.Trim = "" Then
            sfn = "Medical Records"
        End If
        SaveSetting("RecordsAssist", "Settings", "FileNames", sfn)
        SaveSetting("RecordsAssist", "Settings", "FTPHostName", m_sFTPHostName)
        Dim sScramble As String
        ' A non-empty password is passed through TomsEnCrypt before storing. An empty one is
        ' stored as-is, which the constructor reads back as no password.
        If m_sFTPPassword <> "" Then
            sScramble = tc.TomsEnCrypt(m_sFTPPassword)
            SaveSetting("RecordsAssist", "Settings", "FTPPassword", sScramble)
        Else
            SaveSetting("RecordsAssist", "Settings", "FTPPassword", m_sFTPPassword)
        End If
        SaveSetting("RecordsAssist", "Settings", "FTPUserName", m_sFTPUserName)
        SaveSetting("RecordsAssist", "Settings", "License", m_sLicense)
        If m_sPassword <> "" Then
            sScramble = tc.TomsEnCrypt(m_sPassword)
            SaveSetting("RecordsAssist", "Settings", "Password", sScramble)
        Else
            SaveSetting("RecordsAssist", "Settings", "Password", m_sPassword)
        End If
        SaveSetting("RecordsAssist", "Settings", "Phone", m_sPhone)
        SaveSetting("RecordsAssist", "Settings", "Version", m_sVersion)
        SaveSetting("RecordsAssist", "Settings", "WebsiteImageFolder", m_sWebsiteImageFolder)
        ' Clearing the flag here is what tells callers that the stored settings now match memory.
        m_bConfigChanged = False
    End Sub
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Reads each setting, treating an empty stored string as missing and substituting a default.
    ''' One result is that saving an empty Company, Email, Phone or similar value and reloading
    ''' brings back the default rather than the blank.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Only "0" or "1" is accepted. CBool turns "1" into True and "0" into False, and any other
        ' text, including a missing key, falls to the default.
        Dim sTemp As String = GetSetting("RecordsAssist", "Settings", "DeleteFile", "")
        If (sTemp = "0" Or sTemp = "1") Then
            m_bDeleteFile = CBool(sTemp)
        Else
            m_bDeleteFile = False
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "SendToOtherFTP", "")
        If (sTemp = "0" Or sTemp = "1") Then
            m_bSendToOtherFTP = CBool(sTemp)
        Else
            m_bSendToOtherFTP = False
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "SendToRSSFTP", "")
        If (sTemp = "0" Or sTemp = "1") Then
            m_bSendToRSSFTP = CBool(sTemp)
        Else
            ' Unlike the other boolean settings, this one defaults to True when it is missing or
            ' invalid.
            m_bSendToRSSFTP = True
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "ADF", "")
        If (sTemp = "0" Or sTemp = "1") Then
            m_bADF = CBool(sTemp)
        Else
            m_bADF = False
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "Company", "")
        If sTemp <> "" Then
            m_sCompany = sTemp
        Else
            m_sCompany = "Northwind Systems"
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "DataTarget", "")
        If sTemp <> "" Then
            m_sDataTarget = sTemp
        Else
            m_sDataTarget = "http://www.sitename.com/Services/RecordsAssist.asmx"
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "DefaultFolder", "")
        If sTemp <> "" Then
            m_sDefaultFolder = sTemp
        Else
            m_sDefaultFolder = Application.StartupPath & "\Temp\"
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "Email", "")
        If sTemp <> "" Then
            m_sEmail = sTemp
        Else
            m_sEmail = "support@vendor.example"
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "FileNames", "")
        If sTemp <> "" Then
            ' The text saved by SaveConfig ends with a pipe, so the split yields a trailing empty
            ' element. For example, "A|B|" becomes {"A","B",""}, and the Trim check below drops
            ' the blank.
            Dim sFileNames() As String = sTemp.Split(CChar("|"))
            Dim j As Integer
            For j = 0 To sFileNames.GetUpperBound(0)
                If sFileNames(j).Trim <> "" Then
                    If m_sFileNames Is Nothing Then
                        ReDim Preserve m_sFileNames(0)
                    Else
                        ReDim Preserve m_sFileNames(m_sFileNames.Length)
                    End If
                    ' Entries are added untrimmed. Only entirely blank pieces are skipped, so an
                    ' entry with surrounding spaces keeps those spaces.
                    m_sFileNames(m_sFileNames.GetUpperBound(0)) = sFileNames(j)
                End If
            Next
        Else
            ' With no stored list at all, the list starts with the same single default entry that
            ' SaveConfig writes when the list is empty.
            ReDim Preserve m_sFileNames(0)
            m_sFileNames(0) = "Medical Records"
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "FTPHostName", "")
        If sTemp <> "" Then
            m_sFTPHostName = sTemp
        Else
            ' The FTP host, user name and password, the license and the program password all
            ' default to empty, so an empty value means "not configured".
            m_sFTPHostName = ""
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "FTPPassword", "")
        If sTemp <> "" Then
            ' Non-empty stored text goes to TomsDeCrypt, mirroring the TomsEnCrypt call in
            ' SaveConfig.
            m_sFTPPassword = tc.TomsDeCrypt(sTemp)
        Else
            m_sFTPPassword = ""
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "FTPUserName", "")
        If sTemp <> "" Then
            m_sFTPUserName = sTemp
        Else
            m_sFTPUserName = ""
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "License", "")
        If sTemp <> "" Then
            m_sLicense = sTemp
        Else
            m_sLicense = ""
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "Password", "")
        If sTemp <> "" Then
            m_sPassword = tc.TomsDeCrypt(sTemp)
        Else
            m_sPassword = ""
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "Phone", "")
        If sTemp <> "" Then
            m_sPhone = sTemp
        Else
            m_sPhone = "(555) 010-0100"
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "Version", "")
        If sTemp <> "" Then
            m_sVersion = sTemp
        Else
            ' Without a stored value, the version comes from the running application's product
            ' version rather than a fixed string.
            m_sVersion = Application.ProductVersion
        End If
        sTemp = GetSetting("RecordsAssist", "Settings", "WebsiteImageFolder", "")
        If sTemp <> "" Then
            ' Like the other string settings, any non-empty stored folder value replaces the
            ' default exactly as stored.
            m_sWebsiteImageFolder = sTemp
        Else
            m_sWebsiteImageFolder = "http://www.sitename.com/Secure/PatientRecords/"
        End If
    End Sub
#End Region
#Region "Private Methods"
    Private Sub CreateConfig()

    End Sub
    Private Function createNode(ByVal nodeName As String, ByVal nodeParent As String, ByVal defaultValue As String) As String

    End Function
#End Region
End Class
End Namespace
