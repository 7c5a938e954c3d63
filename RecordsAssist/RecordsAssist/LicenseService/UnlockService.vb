' Client proxy for a remote SOAP licensing service over HTTP. It offers two operations, each as a
' blocking call and as a Begin/End asynchronous pair. Every method packs its arguments into an
' object array in parameter order and passes it to the inherited Invoke or BeginInvoke. It then
' unpacks the returned array, where slot 0 holds the return value and any later slots hold the
' ByRef outputs. The constructor fixes the endpoint, which callers can reassign through Url before
' making a call.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RecordsAssist.LicenseService
    
    ''' <summary>
    ''' The debugger steps over these members. The binding name and namespace given here, together
    ''' with each method's attribute, set the SOAP action and the XML namespaces written into every
    ''' request.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UnlockServiceSoap", [Namespace]:="http://tempuri.org/swlicensing/UnlockService")>  _
    Public Class UnlockService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' Every call is sent to this address unless the caller overwrites Url after
            ' construction.
            Me.Url = "http://www.licensing.example/swlicensing/services/unlockservice.asmx"
        End Sub
        
        ''' <summary>
        ''' Bare parameter style writes each argument directly under the SOAP body rather than
        ''' inside a wrapper element named after the operation. Renaming a parameter therefore
        ''' changes the element name sent on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/swlicensing/UnlockService/WebGetUnlockCode", RequestNamespace:="http://tempuri.org/swlicensing/UnlockService", ResponseNamespace:="http://tempuri.org/swlicensing/UnlockService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function WebGetUnlockCode(ByVal nLicenseID As Long, ByVal sPwd As String, ByVal nCodeEntry As Long, ByVal nCompNumber As Long, ByRef nReturnCode1 As Long, ByRef nReturnCode2 As Long, ByRef sLicenseUpdate As String, ByRef sErrorMessage As String) As Boolean
            ' The four ByRef values are sent in the request as well as read back. The results
            ' array holds the Boolean first and then the ByRef outputs in declaration order, so
            ' results(1) to results(4) map to nReturnCode1, nReturnCode2, sLicenseUpdate and
            ' sErrorMessage.
            Dim results() As Object = Me.Invoke("WebGetUnlockCode", New Object() {nLicenseID, sPwd, nCodeEntry, nCompNumber, nReturnCode1, nReturnCode2, sLicenseUpdate, sErrorMessage})
            nReturnCode1 = CType(results(1),Long)
            nReturnCode2 = CType(results(2),Long)
            sLicenseUpdate = CType(results(3),String)
            sErrorMessage = CType(results(4),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The output arguments are ByVal here because nothing can be written back until the call
        ''' completes. Their returned values arrive only through EndWebGetUnlockCode. The string
        ''' name links this call to the attributed synchronous method, so the two names must stay in
        ''' step.
        ''' </summary>
        Public Function BeginWebGetUnlockCode(ByVal nLicenseID As Long, ByVal sPwd As String, ByVal nCodeEntry As Long, ByVal nCompNumber As Long, ByVal nReturnCode1 As Long, ByVal nReturnCode2 As Long, ByVal sLicenseUpdate As String, ByVal sErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("WebGetUnlockCode", New Object() {nLicenseID, sPwd, nCodeEntry, nCompNumber, nReturnCode1, nReturnCode2, sLicenseUpdate, sErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Needs the IAsyncResult returned by BeginWebGetUnlockCode. EndInvoke waits for completion
        ''' if required and yields the same array layout as the synchronous call, so the same index
        ''' mapping applies.
        ''' </summary>
        Public Function EndWebGetUnlockCode(ByVal asyncResult As System.IAsyncResult, ByRef nReturnCode1 As Long, ByRef nReturnCode2 As Long, ByRef sLicenseUpdate As String, ByRef sErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            nReturnCode1 = CType(results(1),Long)
            nReturnCode2 = CType(results(2),Long)
            sLicenseUpdate = CType(results(3),String)
            sErrorMessage = CType(results(4),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Only a date is returned, so there is no status flag. A SOAP fault from the service
        ''' surfaces as an exception thrown from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/swlicensing/UnlockService/checkLicense", RequestNamespace:="http://tempuri.org/swlicensing/UnlockService", ResponseNamespace:="http://tempuri.org/swlicensing/UnlockService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function checkLicense(ByVal License As String, ByVal Password As String, ByVal Application As Integer) As Date
            Dim results() As Object = Me.Invoke("checkLicense", New Object() {License, Password, Application})
            Return CType(results(0),Date)
        End Function
        
        Public Function BegincheckLicense(ByVal License As String, ByVal Password As String, ByVal Application As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("checkLicense", New Object() {License, Password, Application}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads slot 0 exactly as checkLicense does, after EndInvoke has waited for the matching
        ''' BegincheckLicense call.
        ''' </summary>
        Public Function EndcheckLicense(ByVal asyncResult As System.IAsyncResult) As Date
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Date)
        End Function
    End Class
End Namespace
