' Client proxy for a remote records SOAP service over HTTP. It searches patients, uploads a file
' as a record, reports an error as XML, and checks a license. Each operation has a blocking method
' plus a Begin/End pair sharing one SOAP contract. Every method passes its arguments to the
' inherited Invoke or BeginInvoke as an object array in parameter order. It casts slot 0 of the
' result array to the return type, since none of these operations has ByRef outputs. The
' constructor fixes the endpoint, and callers can reassign Url before calling.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RecordsAssist.wsRecordsAssist
    
    ''' <summary>
    ''' The binding namespace here differs from the licensing proxy's. Identically named operations
    ''' in the two classes therefore carry different SOAP actions and element namespaces and are
    ''' separate calls.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RecordsAssistSoap", [Namespace]:="http://tempuri.org/FileAttach/RecordsAssist")>  _
    Public Class RecordsAssist
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' Calls go to this address until the caller sets Url to another server.
            Me.Url = "http://localhost/fileattach/recordsassist.asmx"
        End Sub
        
        ''' <summary>
        ''' With Bare parameter style, FirstName and LastName are sent as sibling elements directly
        ''' under the SOAP body, in this order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FileAttach/RecordsAssist/getPatients", RequestNamespace:="http://tempuri.org/FileAttach/RecordsAssist", ResponseNamespace:="http://tempuri.org/FileAttach/RecordsAssist", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getPatients(ByVal FirstName As String, ByVal LastName As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getPatients", New Object() {FirstName, LastName})
            ' The response is deserialized into a DataSet, so callers read the matching rows from
            ' its tables instead of from a typed list.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BegingetPatients(ByVal FirstName As String, ByVal LastName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getPatients", New Object() {FirstName, LastName}, callback, asyncState)
        End Function
        
        Public Function EndgetPatients(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The binding comes from the attributes on this synchronous method. BeginstoreRecord and
        ''' EndstoreRecord reach it only through the name string "storeRecord", so renaming this
        ''' method breaks them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FileAttach/RecordsAssist/storeRecord", RequestNamespace:="http://tempuri.org/FileAttach/RecordsAssist", ResponseNamespace:="http://tempuri.org/FileAttach/RecordsAssist", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function storeRecord(ByVal PageCount As Integer, ByVal FileDesc As String, ByVal UserID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal xFile() As Byte) As Boolean
            Dim results() As Object = Me.Invoke("storeRecord", New Object() {PageCount, FileDesc, UserID, xFile})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The asynchronous form has no base64 attribute of its own. It uses the parameter
        ''' serialization defined on storeRecord, which is found by the method name passed to
        ''' BeginInvoke.
        ''' </summary>
        Public Function BeginstoreRecord(ByVal PageCount As Integer, ByVal FileDesc As String, ByVal UserID As Integer, ByVal xFile() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("storeRecord", New Object() {PageCount, FileDesc, UserID, xFile}, callback, asyncState)
        End Function
        
        Public Function EndstoreRecord(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The XmlNode is written into the body as literal XML, so the caller builds the error
        ''' element's structure and content.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FileAttach/RecordsAssist/SetError", RequestNamespace:="http://tempuri.org/FileAttach/RecordsAssist", ResponseNamespace:="http://tempuri.org/FileAttach/RecordsAssist", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function SetError(ByVal newError As System.Xml.XmlNode) As Boolean
            Dim results() As Object = Me.Invoke("SetError", New Object() {newError})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The node is serialized when the request is sent, so the caller should leave it unchanged
        ''' until the call has finished.
        ''' </summary>
        Public Function BeginSetError(ByVal newError As System.Xml.XmlNode, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetError", New Object() {newError}, callback, asyncState)
        End Function
        
        Public Function EndSetError(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same signature as the licensing proxy's checkLicense, but the request goes to this
        ''' service's Url under this binding's namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FileAttach/RecordsAssist/checkLicense", RequestNamespace:="http://tempuri.org/FileAttach/RecordsAssist", ResponseNamespace:="http://tempuri.org/FileAttach/RecordsAssist", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function checkLicense(ByVal License As String, ByVal Password As String, ByVal Application As Integer) As Date
            Dim results() As Object = Me.Invoke("checkLicense", New Object() {License, Password, Application})
            Return CType(results(0),Date)
        End Function
        
        Public Function BegincheckLicense(ByVal License As String, ByVal Password As String, ByVal Application As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("checkLicense", New Object() {License, Password, Application}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult from BegincheckLicense on this same instance. EndInvoke
        ''' waits until the reply is in and then returns the date from slot 0.
        ''' </summary>
        Public Function EndcheckLicense(ByVal asyncResult As System.IAsyncResult) As Date
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Date)
        End Function
    End Class
End Namespace
