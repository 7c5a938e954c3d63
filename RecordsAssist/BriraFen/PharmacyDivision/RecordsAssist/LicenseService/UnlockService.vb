Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace BriraFen.PharmacyDivision.RecordsAssist.LicenseService
    
    ''' <summary>
    ''' SOAP client for the licensing service. Unlike the records proxy, its address is fixed when
    ''' the proxy is built.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UnlockServiceSoap", [Namespace]:="http://tempuri.org/swlicensing/UnlockService")>  _
    Public Class UnlockService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor sets up the SOAP client defaults before the address below is
            ' assigned.
            MyBase.New
            ' Every new instance starts with this address. Url is still a settable property of the
            ' base class, so a caller can point one instance elsewhere before its first call.
            Me.Url = "http://licensing.example/swlicensing/services/unlockservice.asmx"
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/swlicensing/UnlockService/WebGetUnlockCode", RequestNamespace:="http://tempuri.org/swlicensing/UnlockService", ResponseNamespace:="http://tempuri.org/swlicensing/UnlockService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function WebGetUnlockCode(ByVal nLicenseID As Long, ByVal sPwd As String, ByVal nCodeEntry As Long, ByVal nCompNumber As Long, ByRef nReturnCode1 As Long, ByRef nReturnCode2 As Long, ByRef sLicenseUpdate As String, ByRef sErrorMessage As String) As Boolean
            ' The ByRef values are also sent in the request. Afterwards results(0) is the return
            ' value, and results(1) to results(4) are the outputs in declared order.
            Dim results() As Object = Me.Invoke("WebGetUnlockCode", New Object() {nLicenseID, sPwd, nCodeEntry, nCompNumber, nReturnCode1, nReturnCode2, sLicenseUpdate, sErrorMessage})
            ' These assignments run only after Invoke returns. If Invoke throws, for example on a
            ' SOAP fault, the caller's ByRef variables keep the values they were passed with.
            nReturnCode1 = CType(results(1),Long)
            nReturnCode2 = CType(results(2),Long)
            sLicenseUpdate = CType(results(3),String)
            sErrorMessage = CType(results(4),String)
            ' With Option Strict Off, a Nothing entry converts to False here, to 0 for the Long
            ' outputs and to Nothing for the strings. So a missing element cannot be told apart
            ' from an explicit False or zero.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginWebGetUnlockCode(ByVal nLicenseID As Long, ByVal sPwd As String, ByVal nCodeEntry As Long, ByVal nCompNumber As Long, ByVal nReturnCode1 As Long, ByVal nReturnCode2 As Long, ByVal sLicenseUpdate As String, ByVal sErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This takes the output parameters ByVal; their returned values are delivered only by
            ' EndWebGetUnlockCode.
            Return Me.BeginInvoke("WebGetUnlockCode", New Object() {nLicenseID, sPwd, nCodeEntry, nCompNumber, nReturnCode1, nReturnCode2, sLicenseUpdate, sErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndWebGetUnlockCode(ByVal asyncResult As System.IAsyncResult, ByRef nReturnCode1 As Long, ByRef nReturnCode2 As Long, ByRef sLicenseUpdate As String, ByRef sErrorMessage As String) As Boolean
            ' asyncResult must be the one BeginWebGetUnlockCode returned on this instance. A fault
            ' or transport error from the call is thrown here, not in the Begin method.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The index layout matches the synchronous method, because both calls send the same
            ' method name and the same eight-element argument array.
            nReturnCode1 = CType(results(1),Long)
            nReturnCode2 = CType(results(2),Long)
            sLicenseUpdate = CType(results(3),String)
            sErrorMessage = CType(results(4),String)
            ' As in the synchronous method, a Nothing entry converts to False rather than raising
            ' an error.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/swlicensing/UnlockService/checkLicense", RequestNamespace:="http://tempuri.org/swlicensing/UnlockService", ResponseNamespace:="http://tempuri.org/swlicensing/UnlockService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function checkLicense(ByVal License As String, ByVal Password As String, ByVal Application As Integer) As Date
            ' The service's answer is a Date, converted directly from the reply.
            Dim results() As Object = Me.Invoke("checkLicense", New Object() {License, Password, Application})
            ' If the entry is Nothing, CType returns the default Date, 1/1/0001, instead of
            ' throwing. A caller comparing this value against today would then see a date long
            ' past.
            Return CType(results(0),Date)
        End Function
        
        '''<remarks/>
        Public Function BegincheckLicense(ByVal License As String, ByVal Password As String, ByVal Application As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This returns at once. The callback runs when the reply arrives, and passing the
            ' IAsyncResult to EndcheckLicense yields the Date or rethrows any failure.
            Return Me.BeginInvoke("checkLicense", New Object() {License, Password, Application}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndcheckLicense(ByVal asyncResult As System.IAsyncResult) As Date
            ' This blocks until the reply arrives if the call has not finished yet. Any service
            ' fault surfaces from this line.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The conversion matches checkLicense, so a Nothing entry again gives the default
            ' Date.
            Return CType(results(0),Date)
        End Function
    End Class
    
End Namespace
