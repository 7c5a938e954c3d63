' Keeps two XML log files for an application and sends error nodes to a web service, falling back
' to printing. The constructor builds both file paths from the application folder and name and
' always creates or loads the error log. It creates or loads the application log, and records a
' start event, only when logApp is True. WriteLog and the start and end writers append an Event
' element under the AppLogs root and save the whole file after each append, so they need that
' application log to be loaded. Failures in these methods end in a message box rather than
' reaching the caller.
Option Strict On
Option Explicit On 
Imports System.Xml
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Namespace ErrorAssist
''' <summary>
''' Holds the loaded log documents, their file paths and the company and version details given to
''' the constructor.
''' </summary>
Public Class AppLogs
	Private frmInput As frmInput
	Private frmPrint As frmPrint
	''' <summary>
	''' Set from the logApp argument; it records whether the constructor loaded the application log.
	''' </summary>
	Private m_blnLogApp As Boolean
	Private strMessage As String
	''' <summary>
	''' Only read by ErrorSend, where True skips the offer to print after a failed send.
	''' </summary>
	Private m_blnHideUI As Boolean

#Region " Variable Declarations "
	'Errors Variables
	Private m_strErrorMessage As String
	'Pharmacy Information Variables
	Private m_strCompanyName As String
	Private m_strPhone As String
	Private m_strEmail As String
	Private m_strLicenseNumber As String
	'Application Information
	Private m_strAppVersion As String
	Private m_strDBVersion As String
	Private m_strDataTarget As String
	Private m_strAppPath As String
	Private m_strAppProductName As String
	'Application Logs Variables
	Private m_strErrorFile As String
	Private m_strAppFile As String
	''' <summary>
	''' Both documents stay in memory, and every write saves the whole document back to its path.
	''' </summary>
	Private xmlErrorLog As System.Xml.XmlDataDocument
	Private xmlAppLog As System.Xml.XmlDataDocument
#End Region

	''' <summary>
	''' Leaves every field Nothing, so the logging and Open methods have no document or path to work
	''' with and end in their message boxes.
	''' </summary>
	Public Sub New()

	End Sub
	Public Sub New(ByVal appPath As String, ByVal appName As String, ByVal companyName As String, ByVal companyEmail As String, ByVal companyPhone As String, ByVal companyLicense As String, ByVal appVersion As String, ByVal dbVersion As String, ByVal dataTarget As String, Optional ByVal logApp As Boolean = False)
		'The error log is initialized for every instance
		Me.m_strErrorFile = appPath & "\" & Replace(appName, " ", "_") & "_ErrorLog.xml"
		Me.m_strAppFile = appPath & "\" & Replace(appName, " ", "_") & "_Log.xml"
		' Creates a file holding only an empty root the first time, and loads the existing file
		' afterwards, so entries build up across runs.
		If System.IO.File.Exists(m_strErrorFile) = False Then
			xmlErrorLog = createErrorLog(Me.m_strErrorFile)
			xmlErrorLog.Save(Me.m_strErrorFile)
		Else
			xmlErrorLog = New XmlDataDocument
			xmlErrorLog.Load(Me.m_strErrorFile)
		End If
		'Application logs are initialized only if Error Assist loads it
		If logApp = True Then
			If System.IO.File.Exists(Me.m_strAppFile) = False Then
				Me.xmlAppLog = Me.createAppLog(Me.m_strAppFile)
				Me.xmlAppLog.Save(Me.m_strAppFile)
			Else
				Me.xmlAppLog = New XmlDataDocument
				Me.xmlAppLog.Load(Me.m_strAppFile)
			End If
			' Runs before the fields below are set, so it depends only on xmlAppLog and
			' m_strAppFile being assigned above.
			Me.WriteStartLog()
		End If
		Try
			Me.m_strDataTarget = dataTarget
			'Pharmacy Information
			Me.m_strCompanyName = companyName
			Me.m_strPhone = companyPhone
			Me.m_strEmail = companyEmail
			Me.m_strLicenseNumber = companyLicense
			'Application Information
			Me.m_strAppVersion = appVersion
			Me.m_strDBVersion = dbVersion
			Me.m_strAppPath = appPath
			Me.m_strAppProductName = appName
			Me.m_blnLogApp = logApp
		Catch ex As Exception
			strMessage = "Error Assist has encountered an error, Please call Harbor Lane Systems" & vbNewLine & "at (555)010-0147 and inform us of this error." & vbNewLine & "Description: " & Err.Description _
			 & vbNewLine & "Procedure: AppLogs:Class_Initialize" & "Line Number: " & CStr(Err.Erl)
			MsgBox(strMessage, MsgBoxStyle.OKOnly, "Error Assist Problem")
		End Try
	End Sub

#Region " XML Logs Methods "
	''' <summary>
	''' Builds a document whose only content is an empty ErrorLogs root element; the caller saves
	''' it.
	''' </summary>
	Private Function createErrorLog(ByVal fileName As String) As XmlDataDocument
		Dim xmlFile As New System.Xml.XmlDataDocument
		Dim xmlNode As System.Xml.XmlNode
		Try
			xmlNode = xmlFile.CreateNode(XmlNodeType.Element, "", "ErrorLogs", "")
			xmlFile.AppendChild(xmlNode)
			Return xmlFile
		Catch ex As Exception

		End Try
	End Function
	''' <summary>
	''' Same as createErrorLog but with an AppLogs root, which the XPath "/AppLogs" in the writers
	''' expects.
	''' </summary>
	Private Function createAppLog(ByVal fileName As String) As XmlDataDocument
		Dim xmlFile As New System.Xml.XmlDataDocument
		Dim xmlNode As System.Xml.XmlNode
		Try
			xmlNode = xmlFile.CreateNode(XmlNodeType.Element, "", "AppLogs", "")
			xmlFile.AppendChild(xmlNode)
			Return xmlFile
		Catch ex As Exception

		End Try
	End Function
	''' <summary>
	''' Adds an Event with EventType "Start Application" and the current time as Data, then saves,
	''' so the start is on disk even if the program stops before WriteEndLog.
	''' </summary>
	Private Sub WriteStartLog()
		Dim xmlEvent As System.Xml.XmlNode
		Dim xmlParentNode As System.Xml.XmlNode
		Dim xmlEventAttribute As System.Xml.XmlAttribute
		Try
			xmlParentNode = Me.xmlAppLog.SelectSingleNode("/AppLogs")
			xmlEvent = Me.xmlAppLog.CreateNode(XmlNodeType.Element, "", "Event", "")
			xmlEventAttribute = Me.xmlAppLog.CreateAttribute("EventType")
			xmlEventAttribute.Value = "Start Application"
			xmlEvent.Attributes.Append(xmlEventAttribute)
			xmlEventAttribute = Me.xmlAppLog.CreateAttribute("Data")
			' CStr(Now) uses the current culture's date and time format, so the Data text can
			' differ between machines.
			xmlEventAttribute.Value = CStr(Now)
			xmlEvent.Attributes.Append(xmlEventAttribute)
			xmlParentNode.AppendChild(xmlEvent)
			Me.xmlAppLog.Save(Me.m_strAppFile)
		Catch ex As Exception
			strMessage = "Error Assist has encountered an error, Please call Harbor Lane Systems" & vbNewLine & "at (555)010-0147 and inform us of this error." & vbNewLine & "Description: " & Err.Description _
			  & vbNewLine & "Procedure: AppLogs:WriteStartLog" & "Line Number: " & CStr(Err.Erl)
			MsgBox(strMessage, MsgBoxStyle.OKOnly, "Error Assist Problem")
		End Try
	End Sub
	''' <summary>
	''' Mirrors WriteStartLog with EventType "End Application"; nothing in this class calls it.
	''' </summary>
	Private Sub WriteEndLog()
		Dim xmlParentNode As System.Xml.XmlNode
		Dim xmlEvent As System.Xml.XmlNode
		Dim xmlEventAttribute As System.Xml.XmlAttribute
		Try
			xmlParentNode = Me.xmlAppLog.SelectSingleNode("/AppLogs")
			xmlEvent = Me.xmlAppLog.CreateNode(XmlNodeType.Element, "", "Event", "")
			xmlEventAttribute = Me.xmlAppLog.CreateAttribute("EventType")
			xmlEventAttribute.Value = "End Application"
			xmlEvent.Attributes.Append(xmlEventAttribute)
			xmlEventAttribute = Me.xmlAppLog.CreateAttribute("Data")
			xmlEventAttribute.Value = CStr(Now)
			xmlEvent.Attributes.Append(xmlEventAttribute)
			xmlParentNode.AppendChild(xmlEvent)
			Me.xmlAppLog.Save(Me.m_strAppFile)
		Catch ex As Exception
			strMessage = "Error Assist has encountered an error, Please call Harbor Lane Systems" & vbNewLine & "at (555)010-0147 and inform us of this error." & vbNewLine & "Description: " & Err.Description _
			  & vbNewLine & "Procedure: AppLogs:WriteStartLog" & "Line Number: " & CStr(Err.Erl)
			MsgBox(strMessage, MsgBoxStyle.OKOnly, "Error Assist Problem")
		End Try
	End Sub
#End Region

#Region " Web Logs Methods "
	''' <summary>
	''' Passes the error node to the service's SetDotNetError. Any exception, such as no network
	''' access, is treated as the service being unavailable.
	''' </summary>
	Private Sub ErrorSend(ByVal xmlError As System.Xml.XmlNode)
		Dim blnResult As Boolean
		Dim service As New DotNetErrorService.ErrorService
		Try
			blnResult = service.SetDotNetError(xmlError)
		Catch ex As Exception
			' When the user agrees, the same node is shown in a modal frmPrint, and the reference
			' is released once the dialog closes.
			If m_blnHideUI = False Then
				If MsgBox("This computer does not support sending messages through WebServices." & vbNewLine & "Would you like to print this message to fax it in?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name) = MsgBoxResult.Yes Then
					frmPrint = New frmPrint
					With frmPrint
						.ErrorMessage = xmlError
						.ShowDialog()
					End With
					frmPrint = Nothing
				End If
			End If
		End Try
	End Sub
#End Region

#Region " New Log Methods "
	''' <summary>
	''' Appends an Event whose EventType and Data are the two arguments, for example ("Login",
	''' "Refill screen") gives &lt;Event EventType="Login" Data="Refill screen" /&gt;. It needs the
	''' application log loaded by New with logApp True.
	''' </summary>
	Public Sub WriteLog(ByVal MessageType As String, ByRef Message As String)
		Dim xmlEvent As System.Xml.XmlNode
		Dim xmlParentNode As System.Xml.XmlNode
		Dim xmlEventAttribute As System.Xml.XmlAttribute
		Try
			xmlParentNode = Me.xmlAppLog.SelectSingleNode("/AppLogs")
			xmlEvent = Me.xmlAppLog.CreateNode(XmlNodeType.Element, "", "Event", "")
			xmlEventAttribute = Me.xmlAppLog.CreateAttribute("EventType")
			xmlEventAttribute.Value = MessageType
			xmlEvent.Attributes.Append(xmlEventAttribute)
			xmlEventAttribute = Me.xmlAppLog.CreateAttribute("Data")
			' The message goes into an attribute value, so line breaks and quotes are escaped by
			' the XML writer rather than breaking the file.
			xmlEventAttribute.Value = Message
			xmlEvent.Attributes.Append(xmlEventAttribute)
			xmlParentNode.AppendChild(xmlEvent)
			' Saving after each event rewrites the whole file, so each call costs more as the log
			' grows.
			Me.xmlAppLog.Save(Me.m_strAppFile)
		Catch ex As Exception
			strMessage = "Error Assist has encountered an error, Please call Harbor Lane Systems" & vbNewLine & "at (555)010-0147 and inform us of this error." & vbNewLine & "Description: " & Err.Description _
			 & vbNewLine & "Procedure: AppLogs:WriteStartLog" & "Line Number: " & CStr(Erl)
			MsgBox(strMessage, MsgBoxStyle.OKOnly, "Error Assist Problem")
		End Try
	End Sub

	''' <summary>
	''' Opens the error log path fixed in New in Notepad. Shell returns without waiting, so the
	''' program keeps running while the file is open.
	''' </summary>
	Public Sub OpenErrorLog()
		Dim cmdText As String
		Try
			' The error log New writes. For example, "C:\Rx" and "Rx Manager" give
			' "C:\Rx\Rx_Manager_ErrorLog.xml". The quotes keep a path with spaces as one argument.
			cmdText = "notepad.exe """ & Me.m_strErrorFile & """"
			Shell(cmdText, AppWinStyle.NormalFocus)
		Catch ex As Exception
			strMessage = "Error Assist has encountered an error, Please call Harbor Lane Systems" & vbNewLine & "at (555)010-0147 and inform us of this error." & vbNewLine & "Description: " & Err.Description _
			  & vbNewLine & "Procedure: AppLogs:OpenErrorLog" & "Line Number: " & CStr(Erl)
			MsgBox(strMessage, MsgBoxStyle.OKOnly, "Error Assist Problem")
		End Try
	End Sub
	''' <summary>
	''' Same as OpenErrorLog, for the application log file.
	''' </summary>
	Public Sub OpenAppLog()
		Dim cmdText As String
		Try
			' The application log WriteLog saves, "C:\Rx\Rx_Manager_Log.xml".
			cmdText = "notepad.exe """ & Me.m_strAppFile & """"
			Shell(cmdText, AppWinStyle.NormalFocus)
		Catch ex As Exception
			strMessage = "Error Assist has encountered an error, Please call Harbor Lane Systems" & vbNewLine & "at (555)010-0147 and inform us of this error." & vbNewLine & "Description: " & Err.Description _
			  & vbNewLine & "Procedure: AppLogs:OpenAppLog" & "Line Number: " & CStr(Erl)
			MsgBox(strMessage, MsgBoxStyle.OKOnly, "Error Assist Problem")
		End Try
	End Sub

#End Region

#Region " Properties "
	''' <summary>
	''' The properties only read or replace the values stored by the constructor; nothing in this
	''' class uses them to build the logs.
	''' </summary>
	Public Property PharmacyName() As String
		Get
			Return Me.m_strCompanyName
		End Get
		Set(ByVal Value As String)
			Me.m_strCompanyName = Value
		End Set
	End Property
	Public Property Phone() As String
		Get
			Return Me.m_strPhone
		End Get
		Set(ByVal Value As String)
			Me.m_strPhone = Value
		End Set
	End Property
	Public Property Email() As String
		Get
			Return Me.m_strEmail
		End Get
		Set(ByVal Value As String)
			Me.m_strEmail = Value
		End Set
	End Property
	Public Property LicenseNumber() As String
		Get
			Return Me.m_strLicenseNumber
		End Get
		Set(ByVal Value As String)
			Me.m_strLicenseNumber = Value
		End Set
	End Property
	Public Property AppVersion() As String
		Get
			Return Me.m_strAppVersion
		End Get
		Set(ByVal Value As String)
			Me.m_strAppVersion = Value
		End Set
	End Property
	Public Property DBVersion() As String
		Get
			Return Me.m_strDBVersion
		End Get
		Set(ByVal Value As String)
			Me.m_strDBVersion = Value
		End Set
	End Property
	Public Property DataTarget() As String
		Get
			Return Me.m_strDataTarget
		End Get
		Set(ByVal Value As String)
			Me.m_strDataTarget = Value
		End Set
	End Property
	Public Property AppProductName() As String
		Get
			Return Me.m_strAppProductName
		End Get
		Set(ByVal Value As String)
			Me.m_strAppProductName = Value
		End Set
	End Property
	''' <summary>
	''' Changing this after construction does not move the logs, because both file paths were built
	''' once in New.
	''' </summary>
	Public Property AppPath() As String
		Get
			Return Me.m_strAppPath
		End Get
		Set(ByVal Value As String)
			Me.m_strAppPath = Value
		End Set
	End Property

#End Region

End Class
End Namespace
