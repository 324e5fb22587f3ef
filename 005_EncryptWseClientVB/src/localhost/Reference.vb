Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports Microsoft.Web.Services2
Imports System.Xml.Serialization


Namespace localhost
    
    ''' <summary>
    ''' Client proxy derived from the WSE protocol class, which gives it the RequestSoapContext that
    ''' Form1 fills with security elements; otherwise it sends the same GetTime call to the same
    ''' endpoint as Service1.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/EncryptWseSvcVB/Service1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class Service1Wse
        Inherits Microsoft.Web.Services2.WebServicesClientProtocol
        
        Public Sub New()
            MyBase.New
            ' The address is only a starting value; Url can be reassigned on an instance before
            ' any call to reach another server.
            Me.Url = "http://localhost/EncryptWseSvcVB/Service1.asmx"
        End Sub
        
        ''' <summary>
        ''' Document-literal and wrapped: the request body holds a GetTime element in the service
        ''' namespace carrying ShowSeconds, and the SOAPAction names GetTime.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EncryptWseSvcVB/Service1/GetTime", RequestNamespace:="http://tempuri.org/EncryptWseSvcVB/Service1", ResponseNamespace:="http://tempuri.org/EncryptWseSvcVB/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTime(ByVal ShowSeconds As Boolean) As String
            ' Invoke finds this method's attributes by the name "GetTime", serializes the argument
            ' array in order and returns the deserialized response parts, so results(0) is the
            ' returned string.
            Dim results() As Object = Me.Invoke("GetTime", New Object() {ShowSeconds})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the same call without blocking; callback and asyncState are handed back through
        ''' the returned IAsyncResult.
        ''' </summary>
        Public Function BeginGetTime(ByVal ShowSeconds As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTime", New Object() {ShowSeconds}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult from BeginGetTime on this same proxy; it waits if the call
        ''' has not finished and rethrows any failure from it.
        ''' </summary>
        Public Function EndGetTime(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
    
    ''' <summary>
    ''' Plain SOAP proxy with no WSE context, so requests through it cannot carry the encryption
    ''' Form1 adds; Form1 uses only Service1Wse.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/EncryptWseSvcVB/Service1"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            Me.Url = "http://localhost/EncryptWseSvcVB/Service1.asmx"
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EncryptWseSvcVB/Service1/GetTime", RequestNamespace:="http://tempuri.org/EncryptWseSvcVB/Service1", ResponseNamespace:="http://tempuri.org/EncryptWseSvcVB/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTime(ByVal ShowSeconds As Boolean) As String
            Dim results() As Object = Me.Invoke("GetTime", New Object() {ShowSeconds})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetTime(ByVal ShowSeconds As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTime", New Object() {ShowSeconds}, callback, asyncState)
        End Function
        
        Public Function EndGetTime(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
End Namespace
