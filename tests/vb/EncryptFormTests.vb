Imports System.IO
Imports System.Windows.Forms
Imports EncryptWseClientVB
Imports Xunit

' Do It on part 005's Form1, against the encrypting time service's stand-in in the web host.
Public Class EncryptFormTests

    ' Ticks the two boxes as asked, clicks Do It and returns what label1 then shows.
    Private Shared Function DoIt(showSeconds As Boolean, encrypt As Boolean) As String
        Using form As New Form1()
            form.Show()
            CType(form.Controls("checkBox1"), CheckBox).Checked = showSeconds
            CType(form.Controls("checkBox2"), CheckBox).Checked = encrypt
            CType(form.Controls("button1"), Button).PerformClick()
            Return form.Controls("label1").Text
        End Using
    End Function

    <Fact>
    Public Sub EncryptedRequestShowsTheTimeWithSeconds()
        GetTimeProxyTests.AssertTimeNow(DoIt(True, True), True)
    End Sub

    <Fact>
    Public Sub PlainRequestShowsTheTimeWithoutSeconds()
        GetTimeProxyTests.AssertTimeNow(DoIt(False, False), False)
    End Sub

    ' With Mono's LocalMachine "My" store moved aside, the certificate lookup of the click (Encrypt
    ' is ticked from the start) throws, and label1 never gets an answer.
    <Fact>
    Public Sub WithoutTheCertificateTheClickFailsBeforeAnyRequest()
        Dim store As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), ".mono", "certs", "My")
        Directory.Move(store, store & ".aside")
        Try
            Using form As New Form1()
                form.Show()
                Assert.Throws(Of ArgumentOutOfRangeException)(Sub() CType(form.Controls("button1"), Button).PerformClick())
                Assert.Equal("Time will be shown here", form.Controls("label1").Text)
            End Using
        Finally
            If Directory.Exists(store) Then Directory.Delete(store, True)
            Directory.Move(store & ".aside", store)
        End Try
    End Sub

End Class
