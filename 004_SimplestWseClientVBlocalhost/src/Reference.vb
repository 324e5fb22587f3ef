Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports Microsoft.Web.Services2


'<remarks/>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/SimplestWseServiceVB/Service1")>  _
Public Class Service1Wse
    Inherits Microsoft.Web.Services2.WebServicesClientProtocol
    
    '<remarks/>
    Public Sub New()
        ' Service1Wse derives from the WSE client base class, so its requests go through the
        ' WSE processing pipeline; Service1 below is the same proxy without it.
        MyBase.New
        ' The endpoint is fixed to the local machine, but callers can assign Url after
        ' construction to reach another server; each call uses whatever Url holds at that
        ' moment.
        Me.Url = "http://localhost/SimplestWseServiceVB/Service1.asmx"
    End Sub
    
    '<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SimplestWseServiceVB/Service1/GetTime", RequestNamespace:="http://tempuri.org/SimplestWseServiceVB/Service1", ResponseNamespace:="http://tempuri.org/SimplestWseServiceVB/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetTime(ByVal ShowSeconds As Boolean) As String
        ' Invoke finds the SOAP settings by the method name passed here, so "GetTime" must
        ' match this method's name; the one Boolean becomes the ShowSeconds element of the
        ' wrapped request, and a SOAP fault arrives as an exception rather than a return
        ' value.
        Dim results() As Object = Me.Invoke("GetTime", New Object() {ShowSeconds})
        ' Element 0 of the results array holds the response's return value, which is converted
        ' to the time string.
        Return CType(results(0),String)
    End Function
    
    '<remarks/>
    Public Function BeginGetTime(ByVal ShowSeconds As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Starts the request without waiting; the returned IAsyncResult must later go to
        ' EndGetTime on this same proxy, and callback, if given, runs once the response
        ' arrives.
        Return Me.BeginInvoke("GetTime", New Object() {ShowSeconds}, callback, asyncState)
    End Function
    
    '<remarks/>
    Public Function EndGetTime(ByVal asyncResult As System.IAsyncResult) As String
        ' EndInvoke waits if the call has not finished yet, and rethrows any fault or
        ' transport error raised by the request.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
End Class

'<remarks/>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/SimplestWseServiceVB/Service1")>  _
Public Class Service1
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    '<remarks/>
    Public Sub New()
        ' This plain SOAP proxy does no WSE processing and otherwise matches Service1Wse call
        ' for call.
        MyBase.New
        Me.Url = "http://localhost/SimplestWseServiceVB/Service1.asmx"
    End Sub
    
    '<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SimplestWseServiceVB/Service1/GetTime", RequestNamespace:="http://tempuri.org/SimplestWseServiceVB/Service1", ResponseNamespace:="http://tempuri.org/SimplestWseServiceVB/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetTime(ByVal ShowSeconds As Boolean) As String
        ' The action and namespaces are the same as in Service1Wse, so both proxies call the
        ' same service operation.
        Dim results() As Object = Me.Invoke("GetTime", New Object() {ShowSeconds})
        Return CType(results(0),String)
    End Function
    
    '<remarks/>
    Public Function BeginGetTime(ByVal ShowSeconds As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Pair this call with EndGetTime on this same instance to collect the result.
        Return Me.BeginInvoke("GetTime", New Object() {ShowSeconds}, callback, asyncState)
    End Function
    
    '<remarks/>
    Public Function EndGetTime(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
End Class
