' Keeps two XML log files beside the application: an error log of Error elements under an
' ErrorLogs root, and, only when the constructor gets logApp True, an application log of Event
' elements under an AppLogs root. The constructor derives both file names from the path and name.
' It creates each file with an empty root when absent, or loads it otherwise, and writes a start
' event. LogError builds an Error node from the stored details and its arguments, may let frmInput
' add comments, appends and saves it, then hands it to ErrorSend. ErrorSend calls the error web
' service and falls back to a print-out through frmPrint. Each write saves the whole document to
' disk straight away.
Imports System.IO
Imports System.Web.Services
Imports System.Xml


Namespace BriraFen.SharedComponents.ErrorAssist
Public Class AppLogs
    ''' <summary>
    ''' Created by LogError only for the comment dialog, then disposed and set back to Nothing.
    ''' </summary>
    Private frmInput As frmInput
    ''' <summary>
    ''' Created by ErrorSend only when the user accepts the print offer.
    ''' </summary>
    Private frmPrint As frmPrint

    ''' <summary>
    ''' In-memory copy of the error log file; each change is written back to m_strErrorFile as a
    ''' whole document.
    ''' </summary>
    Private xmlErrorLog As XmlDataDocument
    ''' <summary>
    ''' Stays Nothing unless the constructor got logApp True, so WriteLog then ends in its Catch
    ''' message box.
    ''' </summary>
    Private xmlAppLog As XmlDataDocument

    Private m_blnLogApp As Boolean
    Private m_strErrorMessage As String
    Private m_strCompanyName As String
    Private m_strPhone As String
    Private m_strEmail As String
    Private m_strLicenseNumber As String
    Private m_strAppVersion As String
    Private m_strDBVersion As String
    Private m_strAppPath As String
    Private m_strDataTarget As String
    Private m_strAppProductName As String
    Private m_strErrorFile As String
    Private m_strAppFile As String
    Private strMessage As String
    ''' <summary>
    ''' Set by each LogError call so ErrorSend, which gets only the node, knows whether it may show
    ''' the print offer.
    ''' </summary>
    Private m_blnHideUI As Boolean

    ''' <summary>
    ''' Sets nothing: the file paths and XML documents stay Nothing, so the log-writing methods need
    ''' the other constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal appPath As String, ByVal appName As String, _
                    ByVal companyName As String, ByVal companyEmail As String, _
                    ByVal companyPhone As String, ByVal companyLicense As String, ByVal appVersion As String, _
                    ByVal dbVersion As String, ByVal dataTarget As String, Optional ByVal logApp As Boolean = False)

        ' For example, appPath "C:\App" and appName "My App" give "C:\App\My_App_ErrorLog.xml";
        ' appPath is expected without a trailing backslash, or the separator doubles.
        m_strErrorFile = appPath + "\" + Replace(appName, " ", "_") + "_ErrorLog.xml"
        m_strAppFile = appPath + "\" + Replace(appName, " ", "_") + "_Log.xml"
        ' Saving a new file that holds just the root means later loads always find the node that
        ' SelectSingleNode("/ErrorLogs") looks for.
        If Not File.Exists(m_strErrorFile) Then
            xmlErrorLog = createErrorLog(m_strErrorFile)
            xmlErrorLog.Save(m_strErrorFile)
        Else
            xmlErrorLog = New XmlDataDocument
            ' Loading keeps earlier errors, so new ones are appended after them.
            xmlErrorLog.Load(m_strErrorFile)
        End If

        If logApp Then
            If Not File.Exists(m_strAppFile) Then
                xmlAppLog = createAppLog(m_strAppFile)
                xmlAppLog.Save(m_strAppFile)
            Else
                xmlAppLog = New XmlDataDocument
                xmlAppLog.Load(m_strAppFile)
            End If
            ' Each construction with logApp True adds one Start Application event, marking the
            ' start of a run in the log.
            Me.WriteStartLog()
        End If

        Try
            ' These values become the leading attributes of every Error node that LogError builds.
            m_strDataTarget = dataTarget

            m_strCompanyName = companyName
            m_strPhone = companyPhone
            m_strEmail = companyEmail
            m_strLicenseNumber = companyLicense
            m_strAppVersion = appVersion
            m_strDBVersion = dbVersion
            m_strAppPath = appPath
            m_strAppProductName = appName
            m_blnLogApp = logApp

        Catch Ex As Exception
            strMessage = "Error Assist has encountered an error, Please call Example Vendor" + Microsoft.VisualBasic.ControlChars.NewLine + "at (555)010-0199 and inform us of this error." + Microsoft.VisualBasic.ControlChars.NewLine + "Description: " + Err.Description + Microsoft.VisualBasic.ControlChars.NewLine + _
                  "Procedure: AppLogs:Class_Initialize" & "Line Number: " & Err.Erl
            MsgBox(strMessage, , "Error Assist Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a document whose only content is the ErrorLogs root; saving it is left to the caller.
    ''' </summary>
    Private Function createErrorLog(ByVal fileName As String) As XmlDataDocument
        Dim xml As Xml.XmlDataDocument
        Dim root As XmlNode
        xml = New XmlDataDocument
        Try
            ' An empty namespace leaves the root unqualified, which is what the unprefixed XPath
            ' "/ErrorLogs" matches.
            root = xml.CreateNode(XmlNodeType.Element, "", "ErrorLogs", "")
            xml.AppendChild(root)
            Return xml
        Catch Ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Same as createErrorLog, but with an AppLogs root, which matches the "/AppLogs" lookups of
    ''' the event writers.
    ''' </summary>
    Private Function createAppLog(ByVal fileName As String) As XmlDataDocument
        Dim xml As Xml.XmlDataDocument
        Dim root As XmlNode
        xml = New XmlDataDocument
        Try
            root = xml.CreateNode(XmlNodeType.Element, "", "AppLogs", "")
            xml.AppendChild(root)
            Return xml
        Catch Ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Appends a Start Application event whose Data is the current time, then saves the app log
    ''' file.
    ''' </summary>
    Private Sub WriteStartLog()
        Try
            Dim xmlRoot As XmlNode
            Dim xmlEvent As XmlNode
            Dim xmlAttrib As XmlAttribute

            xmlRoot = xmlAppLog.SelectSingleNode("/AppLogs")

            xmlEvent = xmlAppLog.CreateNode(Xml.XmlNodeType.Element, "", "Event", "")
            xmlAttrib = xmlAppLog.CreateAttribute("EventType")
            xmlAttrib.Value = "Start Application"
            xmlEvent.Attributes.Append(xmlAttrib)

            xmlAttrib = xmlAppLog.CreateAttribute("Data")
            ' The Date from Now() is stored as a string in the current culture's date format.
            xmlAttrib.Value = Now()

            xmlEvent.Attributes.Append(xmlAttrib)
            xmlRoot.AppendChild(xmlEvent)
            xmlAppLog.Save(m_strAppFile)

        Catch Ex As Exception
            strMessage = "Error Assist has encountered an error, Please call Example Vendor" + Microsoft.VisualBasic.ControlChars.NewLine + "at (555)010-0199 and inform us of this error." + Microsoft.VisualBasic.ControlChars.NewLine + "Description: " + Err.Description + Microsoft.VisualBasic.ControlChars.NewLine + _
                  "Procedure: AppLogs:WriteStartLog" & "Line Number: " & Erl()
            MsgBox(strMessage, , "Error Assist Problem")
        End Try
    End Sub
    ''' <summary>
    ''' Same as WriteStartLog, but it records an End Application event.
    ''' </summary>
    Private Sub WriteEndLog()
        Try
            Dim xmlRoot As XmlNode
            Dim xmlEvent As XmlNode
            Dim xmlAttrib As XmlAttribute

            xmlRoot = xmlAppLog.SelectSingleNode("/AppLogs")

            xmlEvent = xmlAppLog.CreateNode(Xml.XmlNodeType.Element, "", "Event", "")
            xmlAttrib = xmlAppLog.CreateAttribute("EventType")
            xmlAttrib.Value = "End Application"
            xmlEvent.Attributes.Append(xmlAttrib)

            xmlAttrib = xmlAppLog.CreateAttribute("Data")
            xmlAttrib.Value = Now()

            xmlEvent.Attributes.Append(xmlAttrib)
            xmlRoot.AppendChild(xmlEvent)
            xmlAppLog.Save(m_strAppFile)

        Catch Ex As Exception
            strMessage = "Error Assist has encountered an error, Please call Example Vendor" + Microsoft.VisualBasic.ControlChars.NewLine + "at (555)010-0199 and inform us of this error." + Microsoft.VisualBasic.ControlChars.NewLine + "Description: " + Err.Description + Microsoft.VisualBasic.ControlChars.NewLine + _
                  "Procedure: AppLogs:WriteStartLog" & "Line Number: " & Erl()
            MsgBox(strMessage, , "Error Assist Problem")
        End Try
    End Sub
    ''' <summary>
    ''' Records one error as an Error element of the error log, carrying the pharmacy details kept
    ''' here, the application's path, name and versions, the arguments, and the user's Comments.
    ''' blnSaveLog: the error is added to the error log file.
    ''' blnHideUI: no dialog is shown, neither the comment dialog nor the print offer.
    ''' blnAskUser: the comment dialog opens; Send lets the error be sent, Dont Send keeps it only in
    ''' the log.
    ''' blnSend: the error goes to the error service, and on failure the user is offered a print-out.
    ''' </summary>
    Public Sub LogError(ByVal Description As String, ByVal Number As String, ByVal Source As String, _
                        ByVal LineNumber As Integer, ByVal Procedure As String, ByVal Data As String, _
                        ByVal blnSaveLog As Boolean, ByVal blnHideUI As Boolean, ByVal blnAskUser As Boolean, ByVal blnSend As Boolean)
        Dim xmlRoot As XmlNode
        Dim xmlError As XmlNode
        Dim xmlAttrib As XmlAttribute

        Try
            m_blnHideUI = blnHideUI
            m_strErrorMessage = Description

            ' strNames and strValues are parallel: index i of one pairs with index i of the other,
            ' e.g. index 1 gives PharmacyName the value of m_strCompanyName, so a new field must
            ' go into both at the same position. Comments starts empty for the dialog to fill.
            Dim strNames() As String = {"Date", "PharmacyName", "Phone", "Email", "LicenseNumber", "DataTarget", "Path", "Application", "Version", _
                                        "DBVersion", "Source", "Description", "Number", "Procedure", "LineNumber", "Data", "Comments"}
            Dim strValues() As String = {CStr(Now()), m_strCompanyName, m_strPhone, m_strEmail, m_strLicenseNumber, m_strDataTarget, m_strAppPath, m_strAppProductName, m_strAppVersion, _
                                         m_strDBVersion, Source, Description, Number, Procedure, CStr(LineNumber), Data, ""}

            ' The node belongs to xmlErrorLog but is attached only when blnSaveLog is True, so an
            ' error that is only sent never reaches the file.
            xmlError = xmlErrorLog.CreateNode(Xml.XmlNodeType.Element, "", "Error", "")
            For intCount As Integer = 0 To strNames.GetUpperBound(0)
                xmlAttrib = xmlErrorLog.CreateAttribute(strNames(intCount))
                xmlAttrib.Value = strValues(intCount)
                xmlError.Attributes.Append(xmlAttrib)
            Next

            ' The dialog writes the user's comments into the node before it is saved or sent.
            If blnAskUser And Not blnHideUI Then
                Me.frmInput = New frmInput
                Me.frmInput.ErrorMessage(Description) = xmlError
                Me.frmInput.ShowDialog()
                ' Dont Send cancels sending even when the caller asked for it; when the dialog is
                ' skipped, blnSend keeps its passed value.
                blnSend = blnSend And Me.frmInput.Send
                Me.frmInput.Dispose()
                Me.frmInput = Nothing
            End If

            ' Saving after the dialog means the stored node already holds the user's comments.
            If blnSaveLog Then
                xmlRoot = xmlErrorLog.SelectSingleNode("/ErrorLogs")
                xmlRoot.AppendChild(xmlError)
                xmlErrorLog.Save(m_strErrorFile)
            End If

            ' Sending comes after saving, so a failed send still leaves the error on disk when
            ' blnSaveLog is True.
            If blnSend Then
                ErrorSend(xmlError)
            End If

        Catch Ex As Exception
            strMessage = "Error Assist has encountered an error, Please call Example Vendor" + Microsoft.VisualBasic.ControlChars.NewLine + "at (555)010-0199 and inform us of this error." + Microsoft.VisualBasic.ControlChars.NewLine + "Description: " + Err.Description + Microsoft.VisualBasic.ControlChars.NewLine + _
                  "Procedure: AppLogs:LogError" & "Line Number: " & Erl()
            MsgBox(strMessage, , "Error Assist Problem")
        End Try
    End Sub
    ''' <summary>
    ''' Exceptions from the service call are caught here and never reach LogError; only an exception
    ''' leads to the print offer, not a False result.
    ''' </summary>
    Private Sub ErrorSend(ByVal xmlError As XmlNode)
        Dim isRead As Boolean
        ' A new proxy is built for each send, using the endpoint set in its constructor.
        Dim serviceError As New DotNetErrorService.ErrorService
        Try
            isRead = serviceError.SetDotNetError(xmlError)
        Catch ex As Exception
            ' Uses the hide flag of the most recent LogError call; with the UI hidden, a failed
            ' send is dropped silently.
            If Not m_blnHideUI Then
                Dim Answer As MsgBoxResult
                Answer = MsgBox("This computer does not support sending messages through WebServices." + ControlChars.NewLine + _
                            "Would you like to print this message to fax it in?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, _
                            Reflection.Assembly.GetExecutingAssembly.GetName.Name)
                If Answer = MsgBoxResult.Yes Then
                    Me.frmPrint = New frmPrint
                    With Me.frmPrint
                        .ErrorMessage = xmlError
                        .ShowDialog()
                    End With
                    Me.frmPrint = Nothing
                End If
            End If
        End Try

    End Sub
    ''' <summary>
    ''' These properties replace the values the constructor stored, and affect only Error nodes that
    ''' LogError builds later.
    ''' </summary>
    Property PharmacyName() As String
        Get
            Return m_strCompanyName
        End Get
        Set(ByVal value As String)
            m_strCompanyName = value
        End Set
    End Property
    Property Phone() As String
        Get
            Return m_strPhone
        End Get
        Set(ByVal value As String)
            m_strPhone = value
        End Set
    End Property
    Property Email() As String
        Get
            Return m_strEmail
        End Get
        Set(ByVal value As String)
            m_strEmail = value
        End Set
    End Property
    Property LicenseNumber() As String
        Get
            Return m_strLicenseNumber
        End Get
        Set(ByVal value As String)
            m_strLicenseNumber = value
        End Set
    End Property
    Property AppVersion() As String
        Get
            Return m_strAppVersion
        End Get
        Set(ByVal value As String)
            m_strAppVersion = value
        End Set
    End Property
    Property DBVersion() As String
        Get
            Return m_strDBVersion
        End Get
        Set(ByVal value As String)
            m_strDBVersion = value
        End Set
    End Property
    Property DataTarget() As String
        Get
            Return m_strDataTarget
        End Get
        Set(ByVal value As String)
            m_strDataTarget = value
        End Set
    End Property
    Property AppProductName() As String
        Get
            Return m_strAppProductName
        End Get
        Set(ByVal value As String)
            m_strAppProductName = value
        End Set
    End Property

    Property AppPath() As String
        Get
            Return m_strAppPath
        End Get
        Set(ByVal value As String)
            m_strAppPath = value
        End Set
    End Property

    ''' <summary>
    ''' Appends an Event whose EventType is MessageType and whose Data is Message, then saves the
    ''' whole app log, so each call rewrites the file; Message is only read.
    ''' </summary>
    Public Sub WriteLog(ByVal MessageType As String, ByRef Message As String)
        Dim xmlRoot As XmlNode
        Dim xmlEvent As XmlNode
        Dim xmlAttrib As XmlAttribute

        Try
            xmlRoot = xmlAppLog.SelectSingleNode("/AppLogs")

            xmlEvent = xmlAppLog.CreateNode(Xml.XmlNodeType.Element, "", "Event", "")
            xmlAttrib = xmlAppLog.CreateAttribute("EventType")
            xmlAttrib.Value = MessageType
            xmlEvent.Attributes.Append(xmlAttrib)

            xmlAttrib = xmlAppLog.CreateAttribute("Data")
            xmlAttrib.Value = Message

            xmlEvent.Attributes.Append(xmlAttrib)
            xmlRoot.AppendChild(xmlEvent)
            xmlAppLog.Save(m_strAppFile)

        Catch Ex As Exception
            strMessage = "Error Assist has encountered an error, Please call Example Vendor" + Microsoft.VisualBasic.ControlChars.NewLine + "at (555)010-0199 and inform us of this error." + Microsoft.VisualBasic.ControlChars.NewLine + "Description: " + Err.Description + Microsoft.VisualBasic.ControlChars.NewLine + _
                  "Procedure: AppLogs:WriteStartLog" & "Line Number: " & Erl()
            MsgBox(strMessage, , "Error Assist Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the error log file in Notepad as a separate process.
    ''' </summary>
    Public Sub OpenErrorLog()
        Dim strAppError As String
        Try
            ' The error log New writes. For example, "My App" gives
            ' notepad.exe "C:\App\My_App_ErrorLog.xml". The quotes keep a path with spaces as one
            ' argument.
            strAppError = "notepad.exe """ + m_strErrorFile + """"
            ' With Wait False, Shell returns at once and the timeout of -1 has no effect; this
            ' method does not wait for Notepad to close.
            Call Shell(strAppError, AppWinStyle.MaximizedFocus, False, -1)
        Catch ex As Exception
            strMessage = "Error Assist has encountered an error, Please call Example Vendor" + Microsoft.VisualBasic.ControlChars.NewLine + "at (555)010-0199 and inform us of this error." + Microsoft.VisualBasic.ControlChars.NewLine + "Description: " + Err.Description + Microsoft.VisualBasic.ControlChars.NewLine + _
                 "Procedure: AppLogs:OpenErrorLog" & "Line Number: " & Erl()
            MsgBox(strMessage, , "Error Assist Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the app log file in Notepad; the path is set by the constructor even when logApp was
    ''' False and no such file was created.
    ''' </summary>
    Public Sub OpenAppLog()
        Dim strAppLog As String
        Try
            ' For example, "My App" gives "C:\App\My_App_Log.xml".
            strAppLog = "notepad.exe """ + m_strAppFile + """"
            Call Shell(strAppLog, AppWinStyle.MaximizedFocus, False, -1)
        Catch ex As Exception
            strMessage = "Error Assist has encountered an error, Please call Example Vendor" + Microsoft.VisualBasic.ControlChars.NewLine + "at (555)010-0199 and inform us of this error." + Microsoft.VisualBasic.ControlChars.NewLine + "Description: " + Err.Description + Microsoft.VisualBasic.ControlChars.NewLine + _
                "Procedure: AppLogs:OpenAppLog" & "Line Number: " & Erl()
            MsgBox(strMessage, , "Error Assist Problem")
        End Try
    End Sub


End Class
End Namespace
