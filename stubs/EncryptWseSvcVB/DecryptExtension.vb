' Part of the stand-in for the encrypting time service: a SOAP extension, registered in Web.config,
' that decrypts a request whose Body was encrypted with XML Encryption for the WSE2QuickStartServer
' certificate before the service reads it. A plain request passes unchanged.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Web
Imports System.Web.Services.Protocols
Imports System.Xml

Public Class DecryptExtension
    Inherits SoapExtension

    Private wireStream As Stream
    Private messageStream As Stream

    Public Overloads Overrides Function GetInitializer(ByVal serviceType As Type) As Object
        Return Nothing
    End Function

    Public Overloads Overrides Function GetInitializer(ByVal methodInfo As LogicalMethodInfo, ByVal attribute As SoapExtensionAttribute) As Object
        Return Nothing
    End Function

    Public Overrides Sub Initialize(ByVal initializer As Object)
    End Sub

    Public Overrides Function ChainStream(ByVal stream As Stream) As Stream
        wireStream = stream
        messageStream = New MemoryStream()
        Return messageStream
    End Function

    Public Overrides Sub ProcessMessage(ByVal message As SoapMessage)
        Select Case message.Stage
            Case SoapMessageStage.BeforeDeserialize
                Dim envelope As New XmlDocument()
                envelope.PreserveWhitespace = True
                envelope.Load(wireStream)
                Decrypt(envelope)
                envelope.Save(messageStream)
                messageStream.Position = 0
            Case SoapMessageStage.AfterSerialize
                messageStream.Position = 0
                messageStream.CopyTo(wireStream)
        End Select
    End Sub

    ' Each EncryptedKey in the security header is unwrapped with the certificate's private key,
    ' which setup-cert.sh puts into App_Data, and opens the EncryptedData it refers to.
    Private Shared Sub Decrypt(ByVal envelope As XmlDocument)
        Dim ns As New XmlNamespaceManager(envelope.NameTable)
        ns.AddNamespace("xenc", EncryptedXml.XmlEncNamespaceUrl)
        For Each keyElement As XmlElement In envelope.SelectNodes("//xenc:EncryptedKey", ns)
            Dim certificate As New X509Certificate2(Path.Combine(HttpRuntime.AppDomainAppPath, "App_Data", "server.pfx"), "")
            Dim key As New EncryptedKey()
            key.LoadXml(keyElement)
            Dim session As New RijndaelManaged()
            session.Key = EncryptedXml.DecryptKey(key.CipherData.CipherValue, certificate.PrivateKey, _
                key.EncryptionMethod.KeyAlgorithm = EncryptedXml.XmlEncRSAOAEPUrl)
            For Each reference As EncryptedReference In key.ReferenceList
                Dim dataElement As XmlElement = envelope.SelectSingleNode("//xenc:EncryptedData[@Id='" & reference.Uri.Substring(1) & "']", ns)
                Dim data As New EncryptedData()
                data.LoadXml(dataElement)
                Dim xml As New EncryptedXml()
                xml.ReplaceData(dataElement, xml.DecryptData(data, session))
            Next
        Next
    End Sub

End Class
