' Keeps the program's settings in RecordsAssist.xml in the startup folder, held as one in-memory
' XML document that every property reads and writes. The constructor ensures a temp folder exists,
' then loads the file or, when it is absent, builds an empty Configuration root. Each setting
' property finds its element by XPath and keeps the value in a Value attribute. A getter that
' finds no element adds one through createNode with a default value, while a setter updates or
' adds the element and marks the settings changed. Nothing reaches disk until SaveConfig runs
' while that flag is set.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Xml

Namespace RecordsAssist
Friend Class clsConfig
    '****************************************************************
    '*  Files
    '*      RecordsAssist.xml
    '*  RecordsAssist.xml
    '*      Configuration (node)
    '*          Version - File version used to the know how to process the 
    '*            configuration file (very important)
    '*          CompanySettings
    '*              Name - Name of company the software is registered to
    '*              DefaultFolder - Where the program will temporary store files pulled from the database
    '****************************************************************

    Private m_XMLConfig As XmlDataDocument
    ''' <summary>
    ''' Replaced by a new Collection on each FileNames read and in DeleteFileNames; the FileNames
    ''' getter hands this same object to the caller.
    ''' </summary>
    Private mcolFileNames As Collection
    Dim strQuery As String
    ''' <summary>
    ''' Full path of the settings file, set in the constructor and used by SaveConfig.
    ''' </summary>
    Dim strFilename As String
    ''' <summary>
    ''' Set by every setter, AddFileNames and DeleteFileNames, but not by createNode. Nodes added by
    ''' getters are written only if a later change sets this flag before SaveConfig.
    ''' </summary>
    Private m_blnConfigChanged As Boolean

    ''' <summary>
    ''' Value the Version getter writes when the document has no Version element.
    ''' </summary>
    Private Const CONFIGVERSION As String = "1"


    ''' <summary>
    ''' Callers may set this directly, e.g. to True so that SaveConfig writes elements that getters
    ''' added.
    ''' </summary>
    Public Property ConfigChanged() As Boolean
        Get
            ConfigChanged = m_blnConfigChanged
        End Get
        Set(ByVal Value As Boolean)
            m_blnConfigChanged = Value
        End Set
    End Property

    Public Property Version() As String
        Get
            ' The "//" path searches the whole document, so the first Version element at any depth
            ' is used.
            If m_XMLConfig.SelectSingleNode("//Version") Is Nothing Then
                ' The element is created under Configuration and its default is returned; the
                ' changed flag stays as it was.
                Version = createNode("Version", "Configuration", CONFIGVERSION)
            Else
                ' Assumes the element has a Value attribute, which every element made by
                ' createNode has.
                Version = m_XMLConfig.SelectSingleNode("//Version").Attributes("Value").Value
            End If
        End Get
        Set(ByVal Value As String)
            If m_XMLConfig.SelectSingleNode("//Version") Is Nothing Then
                Call createNode("Version", "Configuration", Value)
            Else
                m_XMLConfig.SelectSingleNode("//Version").Attributes("Value").Value = Value
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Version, but under CompanySettings; the getter's default is written into the
    ''' document as well as returned.
    ''' </summary>
    Public Property Company() As String
        Get
            If m_XMLConfig.SelectSingleNode("//CompanySettings/Name") Is Nothing Then
                Company = createNode("Name", "CompanySettings", "Contoso Ltd")
            Else
                Company = m_XMLConfig.SelectSingleNode("//CompanySettings/Name").Attributes("Value").Value
            End If
        End Get
        Set(ByVal Value As String)
            If m_XMLConfig.SelectSingleNode("//CompanySettings/Name") Is Nothing Then
                Call createNode("Name", "CompanySettings", Value)
            Else
                m_XMLConfig.SelectSingleNode("//CompanySettings/Name").Attributes("Value").Value = Value
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    Public Property DataTarget() As String
        Get
            If m_XMLConfig.SelectSingleNode("//CompanySettings/DataTarget") Is Nothing Then
                DataTarget = createNode("DataTarget", "CompanySettings", "http://fileserver.example/FileAttach/RecordsAssist.asmx")
            Else
                DataTarget = m_XMLConfig.SelectSingleNode("//CompanySettings/DataTarget").Attributes("Value").Value
            End If
        End Get
        Set(ByVal Value As String)
            If m_XMLConfig.SelectSingleNode("//CompanySettings/DataTarget") Is Nothing Then
                Call createNode("DataTarget", "CompanySettings", Value)
            Else
                m_XMLConfig.SelectSingleNode("//CompanySettings/DataTarget").Attributes("Value").Value = Value
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    Public Property Phone() As String
        Get
            If m_XMLConfig.SelectSingleNode("//CompanySettings/Phone") Is Nothing Then
                Phone = createNode("Phone", "CompanySettings", "555-555-0100")
            Else
                Phone = m_XMLConfig.SelectSingleNode("//CompanySettings/Phone").Attributes("Value").Value
            End If
        End Get
        Set(ByVal Value As String)
            If m_XMLConfig.SelectSingleNode("//CompanySettings/Phone") Is Nothing Then
                Call createNode("Phone", "CompanySettings", Value)
            Else
                m_XMLConfig.SelectSingleNode("//CompanySettings/Phone").Attributes("Value").Value = Value
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    Public Property Email() As String
        Get
            If m_XMLConfig.SelectSingleNode("//CompanySettings/Email") Is Nothing Then
                Email = createNode("Email", "CompanySettings", "support@contoso.example")
            Else
                Email = m_XMLConfig.SelectSingleNode("//CompanySettings/Email").Attributes("Value").Value
            End If
        End Get
        Set(ByVal Value As String)
            If m_XMLConfig.SelectSingleNode("//CompanySettings/Email") Is Nothing Then
                Call createNode("Email", "CompanySettings", Value)
            Else
                m_XMLConfig.SelectSingleNode("//CompanySettings/Email").Attributes("Value").Value = Value
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Kept and returned as text; the default is the string "0", as for Password.
    ''' </summary>
    Public Property License() As String
        Get
            If m_XMLConfig.SelectSingleNode("//CompanySettings/License") Is Nothing Then
                License = createNode("License", "CompanySettings", "0")
            Else
                License = m_XMLConfig.SelectSingleNode("//CompanySettings/License").Attributes("Value").Value
            End If
        End Get
        Set(ByVal Value As String)
            If m_XMLConfig.SelectSingleNode("//CompanySettings/License") Is Nothing Then
                Call createNode("License", "CompanySettings", Value)
            Else
                m_XMLConfig.SelectSingleNode("//CompanySettings/License").Attributes("Value").Value = Value
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Stored as plain text in the Value attribute like the other settings, and written to disk
    ''' with them by SaveConfig.
    ''' </summary>
    Public Property Password() As String
        Get
            If m_XMLConfig.SelectSingleNode("//CompanySettings/Password") Is Nothing Then
                Password = createNode("Password", "CompanySettings", "0")
            Else
                Password = m_XMLConfig.SelectSingleNode("//CompanySettings/Password").Attributes("Value").Value
            End If
        End Get
        Set(ByVal Value As String)
            If m_XMLConfig.SelectSingleNode("//CompanySettings/Password") Is Nothing Then
                Call createNode("Password", "CompanySettings", Value)
            Else
                m_XMLConfig.SelectSingleNode("//CompanySettings/Password").Attributes("Value").Value = Value
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Boolean settings are stored as CStr text ("True" or "False") and read back with CBool.
    ''' </summary>
    Public Property ADF() As Boolean
        Get
            If m_XMLConfig.SelectSingleNode("//Scanner/ADF") Is Nothing Then
                ' The result is set directly rather than taken from createNode, so False is
                ' returned even if the element could not be added.
                Call createNode("ADF", "Scanner", "False")
                ADF = False
            Else
                ' CBool raises an error when the stored text is neither a Boolean word nor a
                ' number, e.g. "yes".
                ADF = CBool(m_XMLConfig.SelectSingleNode("//Scanner/ADF").Attributes("Value").Value)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If m_XMLConfig.SelectSingleNode("//Scanner/ADF") Is Nothing Then
                Call createNode("ADF", "Scanner", CStr(Value))
            Else
                m_XMLConfig.SelectSingleNode("//Scanner/ADF").Attributes("Value").Value = CStr(Value)
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Same Boolean pattern as ADF, but under CompanySettings.
    ''' </summary>
    Public Property DeleteFile() As Boolean
        Get
            If m_XMLConfig.SelectSingleNode("//CompanySettings/DeleteFile") Is Nothing Then
                Call createNode("DeleteFile", "CompanySettings", "False")
                DeleteFile = False
            Else
                DeleteFile = CBool(m_XMLConfig.SelectSingleNode("//CompanySettings/DeleteFile").Attributes("Value").Value)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If m_XMLConfig.SelectSingleNode("//CompanySettings/DeleteFile") Is Nothing Then
                Call createNode("DeleteFile", "CompanySettings", CStr(Value))
            Else
                m_XMLConfig.SelectSingleNode("//CompanySettings/DeleteFile").Attributes("Value").Value = CStr(Value)
            End If
            m_blnConfigChanged = True
        End Set
    End Property

    Public Property DefaultFolder() As String
        Get
            If m_XMLConfig.SelectSingleNode("//CompanySettings/DefaultFolder") Is Nothing Then
                ' Default is the startup path plus \Temp\, e.g. C:\App gives C:\App\Temp\, the
                ' folder the constructor creates.
                DefaultFolder = createNode("DefaultFolder", "CompanySettings", Application.StartupPath & "\Temp\")
            Else
                DefaultFolder = m_XMLConfig.SelectSingleNode("//CompanySettings/DefaultFolder").Attributes("Value").Value
            End If
        End Get
        Set(ByVal Value As String)
            If m_XMLConfig.SelectSingleNode("//CompanySettings/DefaultFolder") Is Nothing Then
                Call createNode("DefaultFolder", "CompanySettings", Value)
            Else
                m_XMLConfig.SelectSingleNode("//CompanySettings/DefaultFolder").Attributes("Value").Value = Value
            End If
            m_blnConfigChanged = True
        End Set
    End Property


    '------------------------------------
    ' Gets all the file descriptions
    ' Usage: Dim <Name> As New Collection
    '        <Name> = clsConfig.FileNames
    '------------------------------------
    Public ReadOnly Property FileNames() As Collection
        Get
            Dim XMLNode As XmlNode
            Dim XMLNodelist As XmlNodeList

            mcolFileNames = New Collection

            ' With no Description under FileNames, one "Medical Records" entry is created first,
            ' so the list is empty only if createNode fails.
            If m_XMLConfig.SelectSingleNode("//FileNames/Description") Is Nothing Then
                Call createNode("Description", "FileNames", "Medical Records")
                ' GetElementsByTagName gathers every Description element in the document, not only
                ' those under FileNames, while FindFileName looks only under FileNames.
                XMLNodelist = m_XMLConfig.GetElementsByTagName("Description")
            Else
                XMLNodelist = m_XMLConfig.GetElementsByTagName("Description")
            End If
            For Each XMLNode In XMLNodelist
                ' Each entry is the Value attribute text.
                mcolFileNames.Add(XMLNode.Attributes("Value").Value)
            Next
            FileNames = mcolFileNames

            XMLNode = Nothing
            XMLNodelist = Nothing
        End Get
    End Property
    ''' <summary>
    ''' Adds a Description only when FindFileName finds no entry with the same text, so duplicates
    ''' are ignored; with bAsk the user confirms first in a Yes/No box.
    ''' </summary>
    Public Sub AddFileNames(ByRef vData As String, ByVal bAsk As Boolean)
        '**  [Config].XML
        '**      Configuration (node)
        '**          FileNames (node)
        '**              Description (node) = File description defined by the user

        If FindFileName(vData) Is Nothing Then
            If bAsk = True Then
                If MsgBox("File description does not exist, do you want to add.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call createNode("Description", "FileNames", vData)
                End If
            Else
                Call createNode("Description", "FileNames", vData)
            End If
            ' Set even when the user answers No, so a later SaveConfig still writes, including any
            ' elements that getters added.
            m_blnConfigChanged = True
        End If
    End Sub
    ''' <summary>
    ''' Removes the first Description under FileNames whose Value equals vData.
    ''' </summary>
    Public Sub DeleteFileNames(ByRef vData As String)
        Dim XMLNode As XmlNode
        Dim XMLNodelist As XmlNodeList

        '  delete XML node
        mcolFileNames = New Collection

        ' FindFileName returns Nothing when no entry matches, and the next line then raises an
        ' error, so callers must pass an existing description.
        XMLNode = FindFileName(vData)
        XMLNode.ParentNode.RemoveChild(XMLNode)
        m_blnConfigChanged = True

        XMLNode = Nothing
        XMLNodelist = Nothing
    End Sub

    ''' <summary>
    ''' Matches by string equality on the Value attribute; elements without a Value attribute are
    ''' skipped.
    ''' </summary>
    Private Function FindFileName(ByVal vData As String) As XmlNode
        Dim XMLNode As XmlNode
        For Each XMLNode In m_XMLConfig.SelectNodes("//FileNames/Description")
            If Not XMLNode.Attributes("Value") Is Nothing Then
                If XMLNode.Attributes("Value").Value = vData Then
                    Return XMLNode
                End If
            End If
        Next
        ' Nothing means no match; AddFileNames relies on this, while DeleteFileNames expects a
        ' match.
        Return Nothing
    End Function

    Public Sub SaveConfig()
        ' An error while saving skips the reset below, so ConfigChanged stays True and a later
        ' call writes again; the error goes on to the caller.
        On Error GoTo Bogus
        ' With no document loaded nothing is written, but the flag below is still cleared.
        If Not m_XMLConfig Is Nothing Then
            If m_blnConfigChanged = True Then
                ' Overwrites the file at strFilename with the whole in-memory document.
                m_XMLConfig.Save(strFilename)
            End If
        End If
        m_blnConfigChanged = False
        On Error GoTo 0
        Exit Sub
Bogus:
        ' Err.GetException passes the original exception on to the caller.
        Throw Err.GetException()
    End Sub


    '------------------------------------
    ' Creates XML schema with the Configuration node 
    '------------------------------------
    Sub New()
        MyBase.New()

        Dim FileReader As File

        ' The settings file always sits in the startup folder, beside the executable.
        strFilename = Application.StartupPath & "\RecordsAssist.xml"
        ' Any error ends the constructor without raising. A failed directory step still loads the
        ' file; a file that fails to load leaves settings that start again from the defaults.
        On Error GoTo errTest
        If Not Directory.Exists(Application.StartupPath & "\temp") Then
            ' Create the directory it does not exist. 
            Directory.CreateDirectory(Application.StartupPath & "\temp")
        End If
        If File.Exists(strFilename) Then
            m_XMLConfig = New XmlDataDocument
            Call m_XMLConfig.Load(strFilename)
        Else
            ' CreateConfig's SaveConfig call writes nothing here because the changed flag starts
            ' False, so the file first appears when a change is saved.
            Call CreateConfig()
        End If
        FileReader = Nothing
        On Error GoTo 0
        Exit Sub
errTest:
        ' Resume Next continues after the failing statement only when no document exists yet;
        ' otherwise the handler finishes and the constructor returns.
        If m_XMLConfig Is Nothing Then Resume Next
        If m_XMLConfig.DocumentElement Is Nothing Then Call CreateConfig()
    End Sub

    ''' <summary>
    ''' Replaces the in-memory document with one holding only an empty Configuration element; the
    ''' settings are added later on demand by createNode.
    ''' </summary>
    Private Sub CreateConfig()
        On Error GoTo errTest
        Dim XMLNode As XmlNode
        Dim XMLDocument As XmlDataDocument

        XMLDocument = New XmlDataDocument
        ' An empty namespace gives a plain Configuration element, which createNode's
        ' SelectSingleNode("Configuration") finds as the root.
        XMLNode = XMLDocument.CreateNode(XmlNodeType.Element, "", "Configuration", "")
        Call XMLDocument.AppendChild(XMLNode)

        m_XMLConfig = XMLDocument
        Call SaveConfig()

        XMLNode = Nothing
        XMLDocument = Nothing
        On Error GoTo 0
        Exit Sub
' Errors are dropped; if the failure came before the assignment, m_XMLConfig keeps its earlier
' value.
errTest:
    End Sub
    '------------------------------------
    ' createNode()
    ' Creates and attach the node defined by user node is added at the end of all nodes
    ' creates the parent node if does not exist
    ' Usage:  Dim <varname> = createNode( node name, parent name, default value)  
    '------------------------------------
    Private Function createNode(ByVal nodeName As String, ByVal nodeParent As String, ByVal defaultValue As String) As String
        Dim XMLNode As XmlNode
        Dim XMLNodeNew As XmlNode
        Dim XMLAttrib As XmlAttribute
        Try
            ' The parent is looked up anywhere in the document and, when missing, appended to the
            ' root, e.g. the first ADF read creates Configuration/Scanner/ADF.
            If m_XMLConfig.SelectSingleNode("//" & nodeParent) Is Nothing Then
                ' This path selects the root only when the root is named Configuration; otherwise
                ' XMLNode is Nothing, and the append below fails into the Catch.
                XMLNode = m_XMLConfig.SelectSingleNode("Configuration")
                XMLNodeNew = m_XMLConfig.CreateNode(XmlNodeType.Element, "", nodeParent, "")
                Call XMLNode.AppendChild(XMLNodeNew)
            End If
            ' Selected again so both branches go on with the first matching parent.
            XMLNode = m_XMLConfig.SelectSingleNode("//" & nodeParent)

            XMLNodeNew = m_XMLConfig.CreateNode(XmlNodeType.Element, "", nodeName, "")
            XMLAttrib = m_XMLConfig.CreateAttribute("Value")
            XMLAttrib.Value = defaultValue
            Call XMLNodeNew.Attributes.Append(XMLAttrib)
            ' The new element goes after the parent's existing children; nothing here checks for
            ' an element of the same name.
            Call XMLNode.AppendChild(XMLNodeNew)

            ' Returning the value lets getters pass back the default in one step; on any error the
            ' Catch leaves the result as Nothing.
            createNode = defaultValue

        Catch ex As Exception

        End Try

    End Function
End Class
End Namespace
