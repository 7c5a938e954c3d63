' Acts as a SOAP client proxy for a web service that looks up patients, stores record files and
' returns image file IDs. Each remote operation comes in three forms: a blocking call through
' Invoke, and a BeginX/EndX pair through BeginInvoke and EndInvoke for asynchronous use. The
' endpoint is read once, in the constructor, from frmMedRecords.Config.DataTarget. Every reply
' arrives as an object array whose first element is cast to the declared return type. The argument
' order in each array must match the service's parameter order.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BriraFen.PharmacyDivision.RecordsAssist.wsRecordsAssist
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members rather than into them. The
    ''' binding name and the attributes on each method define the messages that the SOAP serializer
    ''' builds.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RecordsAssistSoap", [Namespace]:="http://tempuri.org/OnlinePharmacy/RecordsAssist")>  _
    Public Class RecordsAssist
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Url must be set before any call. It is read only here, so if DataTarget is changed
            ' later, an existing instance still uses the address it had at construction.
            Me.Url = frmMedRecords.Config.DataTarget
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnlinePharmacy/RecordsAssist/getPatients", RequestNamespace:="http://tempuri.org/OnlinePharmacy/RecordsAssist", ResponseNamespace:="http://tempuri.org/OnlinePharmacy/RecordsAssist", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getPatients(ByVal FirstName As String, ByVal LastName As String) As System.Data.DataSet
            ' The name passed to Invoke must be the name of the method that carries the
            ' SoapDocumentMethod attribute, because the framework builds the request from that
            ' method's signature. With the Bare style, FirstName and LastName go into the message
            ' body as separate elements.
            Dim results() As Object = Me.Invoke("getPatients", New Object() {FirstName, LastName})
            ' CType on this Object performs a reference cast, so a reply of any other type throws
            ' InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BegingetPatients(ByVal FirstName As String, ByVal LastName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once without waiting for the reply. The result, or any exception, is
            ' obtained only by passing the returned IAsyncResult to EndgetPatients.
            Return Me.BeginInvoke("getPatients", New Object() {FirstName, LastName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetPatients(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Errors from the remote call, such as a SOAP fault or a network failure, are raised
            ' here at EndInvoke, not when Begin is called.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnlinePharmacy/RecordsAssist/storeRecord", RequestNamespace:="http://tempuri.org/OnlinePharmacy/RecordsAssist", ResponseNamespace:="http://tempuri.org/OnlinePharmacy/RecordsAssist", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function storeRecord(ByVal PageCount As Integer, ByVal FileDesc As String, ByVal UserID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal xFile() As Byte) As Boolean
            ' xFile is sent as base64 text because of its XmlElement attribute. Base64 makes the
            ' content about a third larger, so 3000 bytes become 4000 characters in the message.
            Dim results() As Object = Me.Invoke("storeRecord", New Object() {PageCount, FileDesc, UserID, xFile})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginstoreRecord(ByVal PageCount As Integer, ByVal FileDesc As String, ByVal UserID As Integer, ByVal xFile() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("storeRecord", New Object() {PageCount, FileDesc, UserID, xFile}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndstoreRecord(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnlinePharmacy/RecordsAssist/GetLastImageFileID", RequestNamespace:="http://tempuri.org/OnlinePharmacy/RecordsAssist", ResponseNamespace:="http://tempuri.org/OnlinePharmacy/RecordsAssist", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function GetLastImageFileID() As Integer
            ' New Object(-1) {} is an empty array, because this operation takes no parameters.
            Dim results() As Object = Me.Invoke("GetLastImageFileID", New Object(-1) {})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginGetLastImageFileID(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The same empty argument array applies to the asynchronous form, and the result comes
            ' back through EndGetLastImageFileID.
            Return Me.BeginInvoke("GetLastImageFileID", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetLastImageFileID(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnlinePharmacy/RecordsAssist/SaveRecord", RequestNamespace:="http://tempuri.org/OnlinePharmacy/RecordsAssist", ResponseNamespace:="http://tempuri.org/OnlinePharmacy/RecordsAssist", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function SaveRecord(ByVal PageCount As Integer, ByVal FileDesc As String, ByVal UserID As Integer, ByVal FileName As String) As Boolean
            ' Unlike storeRecord, this call sends only a file name string and no file content.
            Dim results() As Object = Me.Invoke("SaveRecord", New Object() {PageCount, FileDesc, UserID, FileName})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSaveRecord(ByVal PageCount As Integer, ByVal FileDesc As String, ByVal UserID As Integer, ByVal FileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveRecord", New Object() {PageCount, FileDesc, UserID, FileName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveRecord(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
    End Class
    
End Namespace
