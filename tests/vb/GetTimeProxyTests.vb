' Checks the time proxies against the running web host: each test calls GetTime through
' Service1Wse or Service1, directly or through Begin/End, and passes the answer to AssertTimeNow,
' which EncryptFormTests also uses.
Imports System.Globalization
Imports System.Net
Imports SimplestWseClientVB.localhost
Imports Xunit

' GetTime of part 002 through part 004's proxies, against the running web host.
Public Class GetTimeProxyTests

    ' Fails unless the answer is the local time now, in the long form with seconds or the short one.
    Friend Shared Sub AssertTimeNow(answer As String, showSeconds As Boolean)
        Dim format As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        ' ParseExact throws FormatException when the answer is not in the chosen pattern of the
        ' current culture, so a wrong form also fails.
        Dim time As DateTime = DateTime.ParseExact(answer, If(showSeconds, format.LongTimePattern, format.ShortTimePattern), format)
        ' The short form drops seconds: an answer "10:42" given at 10:42:59 parses to 10:42:00,
        ' 0.98 minutes behind, still inside the window.
        Assert.InRange((DateTime.Now - time).TotalMinutes, -1.5, 1.5)
    End Sub

    <Fact>
    Public Sub Service1WseAnswersLongAndShortTime()
        Dim proxy As New Service1Wse()
        AssertTimeNow(proxy.GetTime(True), True)
        AssertTimeNow(proxy.GetTime(False), False)
    End Sub

    <Fact>
    Public Sub Service1AnswersLongAndShortTime()
        Dim proxy As New Service1()
        AssertTimeNow(proxy.GetTime(True), True)
        AssertTimeNow(proxy.GetTime(False), False)
    End Sub

    <Fact>
    Public Sub BeginEndGetTimeAnswersThroughBothProxies()
        Dim wse As New Service1Wse()
        AssertTimeNow(wse.EndGetTime(wse.BeginGetTime(True, Nothing, Nothing)), True)
        Dim plain As New Service1()
        AssertTimeNow(plain.EndGetTime(plain.BeginGetTime(False, Nothing, Nothing)), False)
    End Sub

    <Fact>
    Public Sub CallWhereNothingListensThrowsWebException()
        Dim proxy As New Service1Wse()
        ' Nothing listens on port 1, so the connection fails and surfaces as WebException.
        proxy.Url = "http://localhost:1/SimplestWseServiceVB/Service1.asmx"
        Assert.Throws(Of WebException)(Function() proxy.GetTime(True))
    End Sub

End Class
