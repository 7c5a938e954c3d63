' An About dialog that, when loaded, fills its caption and labels from the running assembly's
' name, file version and company name, and closes when OK is clicked.
Option Strict Off
Option Explicit On 
Namespace BriraFen.PharmacyDivision.RecordsAssist
Friend Class frmAbout
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub
	
	Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = "About " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Name
		Me.lblVersion.Text = "Version: " & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart
		Me.lblTitle.Text = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name
		Me.lblCompany.Text = "Company: " & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).CompanyName
	End Sub
End Class
End Namespace
