' SOAP client proxy for an error-reporting web service, built on SoapHttpClientProtocol. It offers
' two operations, each in a blocking form and a Begin/End pair: SetError sends contact details, a
' licence id as Long, a description and a product name; SetDotNetError sends a whole XML node. The
' blocking forms and the End forms return the first element of the response, cast to Boolean.
' Transport failures and SOAP faults surface as exceptions from Invoke, which AppLogs.ErrorSend
' catches.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BriraFen.SharedComponents.ErrorAssist.DotNetErrorService
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ErrorServiceSoap", [Namespace]:="http://errors.vendor.example/")>  _
    Public Class ErrorService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Url is set on each construction and can be changed before a call to reach another
        ''' endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = "http://errors.vendor.example/swlicensing/services/errorservice.asmx"
        End Sub
        
        ''' <summary>
        ''' The action and namespaces must match the service's description; Wrapped with Literal
        ''' puts the arguments as child elements of one element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://errors.vendor.example/SetError", RequestNamespace:="http://errors.vendor.example/", ResponseNamespace:="http://errors.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetError(ByVal PharmacyName As String, ByVal Phone As String, ByVal Email As String, ByVal LicenseID As Long, ByVal Description As String, ByVal AppProductName As String) As Boolean
            ' Invoke serializes the arguments in this order under their parameter names;
            ' results(0) holds the service's return value.
            Dim results() As Object = Me.Invoke("SetError", New Object() {PharmacyName, Phone, Email, LicenseID, Description, AppProductName})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the same SetError call without blocking; the IAsyncResult must later be passed to
        ''' EndSetError to get the result.
        ''' </summary>
        Public Function BeginSetError(ByVal PharmacyName As String, ByVal Phone As String, ByVal Email As String, ByVal LicenseID As Long, ByVal Description As String, ByVal AppProductName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetError", New Object() {PharmacyName, Phone, Email, LicenseID, Description, AppProductName}, callback, asyncState)
        End Function
        
        Public Function EndSetError(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://errors.vendor.example/SetDotNetError", RequestNamespace:="http://errors.vendor.example/", ResponseNamespace:="http://errors.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetDotNetError(ByVal newError As System.Xml.XmlNode) As Boolean
            Dim results() As Object = Me.Invoke("SetDotNetError", New Object() {newError})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts SetDotNetError without blocking; EndSetDotNetError with the returned IAsyncResult
        ''' yields the Boolean or rethrows the failure.
        ''' </summary>
        Public Function BeginSetDotNetError(ByVal newError As System.Xml.XmlNode, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetDotNetError", New Object() {newError}, callback, asyncState)
        End Function
        
        Public Function EndSetDotNetError(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
    End Class
    
End Namespace
