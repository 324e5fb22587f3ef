/*
 * Calls the GetTime SOAP operation by posting a hand-built envelope with WebClient, then checks
 * that the text it returns parses as the current local time. GetTime cuts the result out from
 * between the GetTimeResult tags, and the theory runs once with seconds and once without.
 */
using System;
using System.Globalization;
using System.Net;
using Xunit;

namespace Tests
{
    // GetTime of part 002, asked through the running web host.
    public class GetTimeTests
    {
        static string GetTime(bool showSeconds)
        {
            var client = new WebClient();
            client.Headers["Content-Type"] = "text/xml; charset=utf-8";
            // The quoted SOAPAction names the operation's namespace and method, which is how the
            // service picks GetTime.
            client.Headers["SOAPAction"] = "\"http://tempuri.org/SimplestWseServiceVB/Service1/GetTime\"";
            string answer = client.UploadString("http://localhost/SimplestWseServiceVB/Service1.asmx",
                "<soap:Envelope xmlns:soap='http://schemas.xmlsoap.org/soap/envelope/'><soap:Body>" +
                "<GetTime xmlns='http://tempuri.org/SimplestWseServiceVB/Service1'><ShowSeconds>" +
                (showSeconds ? "true" : "false") + "</ShowSeconds></GetTime></soap:Body></soap:Envelope>");
            // Plain text search: the reply must hold both tags with no namespace prefix, since
            // IndexOf looks for them exactly as written.
            int start = answer.IndexOf("<GetTimeResult>") + "<GetTimeResult>".Length;
            return answer.Substring(start, answer.IndexOf("</GetTimeResult>") - start);
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void AnswersTheServersTimeInTheAskedForm(bool showSeconds)
        {
            var format = CultureInfo.CurrentCulture.DateTimeFormat;
            // The expected pattern follows showSeconds, long with seconds or short without, in
            // this process's culture, and the parsed time gets today's date.
            DateTime time = DateTime.ParseExact(GetTime(showSeconds), showSeconds ? format.LongTimePattern : format.ShortTimePattern, format);
            // The window of 1.5 minutes either way covers seconds dropped by the short pattern
            // plus a small gap between the host's clock and this one.
            Assert.InRange((DateTime.Now - time).TotalMinutes, -1.5, 1.5);
        }
    }
}
