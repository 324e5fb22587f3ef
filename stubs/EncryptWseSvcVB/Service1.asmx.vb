' Stand-in for the encrypting time service that part 005 calls at
' http://localhost/EncryptWseSvcVB/Service1.asmx; DecryptExtension opens an encrypted request first.
Imports System.Web.Services

<WebService(Namespace:="http://tempuri.org/EncryptWseSvcVB/Service1")> _
Public Class Service1
    Inherits WebService

    ' The server's local time, with seconds or without.
    <WebMethod()> _
    Public Function GetTime(ByVal ShowSeconds As Boolean) As String
        If ShowSeconds Then
            Return DateTime.Now.ToLongTimeString()
        Else
            Return DateTime.Now.ToShortTimeString()
        End If
    End Function

End Class
