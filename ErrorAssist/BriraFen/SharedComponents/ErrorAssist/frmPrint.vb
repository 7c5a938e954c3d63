' A dialog that shows a plain-text error report built from an XML error node and can print it.
' ErrorMessage must be set before the form loads, because the setter turns the node's attributes
' into labelled lines. Load then adds a title line with this assembly's major.minor file version
' and a contact footer, and shows the result in the preview box. The Print button passes the
' finished text to Printing.
Imports System.Xml

Namespace BriraFen.SharedComponents.ErrorAssist
Friend Class frmPrint
    Inherits System.Windows.Forms.Form

	Private xmlErr As XmlNode
	Private strErr As String
	
	''' <summary>
	''' Every listed attribute must exist on the node, because a missing one yields Nothing and
	''' reading its Value throws.
	''' </summary>
	Public WriteOnly Property ErrorMessage() As XmlNode
		Set(ByVal Value As XmlNode)
			Me.xmlErr = Value
			strErr = ""
			strErr = strErr & "App Path: " & xmlErr.Attributes("Path").Value & vbCrLf
			strErr = strErr & "App Name: " & xmlErr.Attributes("Application").Value & vbCrLf
			strErr = strErr & "App Version: " & xmlErr.Attributes("Version").Value & vbCrLf
			strErr = strErr & "DB Version: " & xmlErr.Attributes("DBVersion").Value & vbCrLf
			strErr = strErr & "Source: " & xmlErr.Attributes("Source").Value & vbCrLf
			strErr = strErr & "Description: " & xmlErr.Attributes("Description").Value & vbCrLf
			strErr = strErr & "Number: " & xmlErr.Attributes("Number").Value & vbCrLf
			strErr = strErr & "Procedure: " & xmlErr.Attributes("Procedure").Value & vbCrLf
			strErr = strErr & "LineNumber: " & xmlErr.Attributes("LineNumber").Value & vbCrLf
			strErr = strErr & "Data: " & xmlErr.Attributes("Data").Value & vbCrLf
			strErr = strErr & "Comments: " & xmlErr.Attributes("Comments").Value & vbCrLf
		End Set
	End Property

	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		' Closing a dialog keeps this instance and its report text for a later ShowDialog.
		Me.Close()
	End Sub
	
	Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        ' Building Printing with text prints it immediately, and the object is not kept.
        Dim prt As New Printing(strErr)
	End Sub

    Private Sub frmPrint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        strErr = vbTab + "Northwind Labs Error Log" + vbTab & "ErrorAssist Version: " & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart & vbCrLf & strErr
        strErr = strErr & vbCrLf & vbCrLf & vbCrLf & "Send to:" & vbCrLf & "Northwind Labs" & vbCrLf & "Phone (555)010-0100" & vbCrLf & "Fax (555)010-0101" & vbCrLf & "100 Example Street ste.B" & vbCrLf & "Anytown, ST 00000" & vbCrLf & "support@northwind.example"
        Me.txtPreview.Text = strErr
    End Sub

End Class
End Namespace
