' Shows an error text in a dialog, collects a user comment and records whether the user chose to
' send. Set ErrorMessage before showing the form, because both send buttons write the trimmed
' comment into that node's existing Comments attribute. The caller then reads Send and the updated
' node.
Namespace BriraFen.SharedComponents.ErrorAssist
Friend Class frmInput
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Stays False unless Send is clicked, including when the form is closed from its title bar.
	''' </summary>
	Private m_blnSend As Boolean
	Private m_xmlErrorMessage As System.Xml.XmlNode
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	Public ReadOnly Property Send() As Boolean
		Get
			Send = m_blnSend
		End Get
	End Property
	''' <summary>
	''' The optional text only updates the label when the property is set; reading the property
	''' ignores it.
	''' </summary>
	Public Property ErrorMessage(Optional ByVal strMessage As String = "") As System.Xml.XmlNode
		Get
			ErrorMessage = m_xmlErrorMessage
		End Get
		Set(ByVal Value As System.Xml.XmlNode)
			Me.lblError.Text = strMessage
			m_xmlErrorMessage = Value
		End Set
	End Property
	Private Sub cmdDontSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDontSend.Click
		m_blnSend = False
		m_xmlErrorMessage.Attributes("Comments").Value = Trim(Me.txtComment.Text)
		' Closing ends ShowDialog but keeps the form, so the caller can still read Send and
		' ErrorMessage.
		Me.Close()
	End Sub
	Private Sub cmdPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPreview.Click
		' Passes the node as it stands; the typed comment is copied into it only by the Send and
		' Don't Send buttons.
		With New frmPrint
			.ErrorMessage = m_xmlErrorMessage
			.ShowDialog()
			.Dispose()
		End With
	End Sub
	Private Sub cmdSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSend.Click
		m_blnSend = True
		m_xmlErrorMessage.Attributes("Comments").Value = Trim(Me.txtComment.Text)
		Me.Close()
	End Sub
End Class
End Namespace
