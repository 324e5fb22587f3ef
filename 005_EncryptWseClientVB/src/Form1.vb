Imports Microsoft.Web.Services2
Imports Microsoft.Web.Services2.Security
Imports Microsoft.Web.Services2.Security.Tokens
Imports Microsoft.Web.Services2.Security.X509

Public Class Form1

    Public Sub New()
        InitializeComponent()
    End Sub

    ' The main entry point for the application.
    <STAThread()> _
    Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Each click builds a fresh proxy, so a security element added here belongs only to this
    ''' request and elements never pile up across clicks.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles button1.Click

        ' Use mySvc from the web reference.
        Dim mySvc As New EncryptWseClientVB.localhost.Service1Wse()

        ' The encryption element must be in the request context before GetTime runs, because the
        ' proxy reads that context when it sends the message.
        If checkBox2.Checked Then
            ' Create the X509 token.
            Dim theCert As X509Certificate = MyOwnGetX509Certificate()
            Dim token As New X509SecurityToken(theCert)

            ' Create the ecrypted data with the token.
            Dim data As New EncryptedData(token)

            ' Add the element to encrypt to outgoing collection.
            mySvc.RequestSoapContext.Security.Elements.Add(data)

        End If

        ' Call the Web service method.
        label1.Text = mySvc.GetTime(checkBox1.Checked)
    End Sub
    ''' <summary>
    ''' Reads the local machine's personal store and returns the first certificate whose subject
    ''' matches; when none match, Item(0) throws and the click ends before any request is sent.
    ''' </summary>
    Private Function MyOwnGetX509Certificate() As X509Certificate

        ' Open the certificate store, LocalMachineStore, to read only.
        Dim store As X509CertificateStore = _
            X509CertificateStore.LocalMachineStore("My")
        store.OpenRead()

        ' Find using the criteria.
        Dim certCol As X509CertificateCollection = store.FindCertificateBySubjectString("WSE2QuickStartServer")

        ' Return the first matching certificate.
        Return certCol.Item(0)

    End Function

End Class
