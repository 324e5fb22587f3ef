/*
 * Stand-in for the WSE 2.0 library (Microsoft.Web.Services2), which no registry serves. It holds only
 * the members that parts 004 and 005 call: a SOAP client protocol whose request context carries the
 * security elements to apply to the outgoing message.
 */
using System.Web.Services.Protocols;

namespace Microsoft.Web.Services2
{
	public class WebServicesClientProtocol : SoapHttpClientProtocol
	{
		private SoapContext requestSoapContext = new SoapContext();

		/// <summary>
		/// What the next request carries beside its body; with no security elements the request
		/// goes out as SoapHttpClientProtocol writes it.
		/// </summary>
		public SoapContext RequestSoapContext
		{
			get { return requestSoapContext; }
		}
	}

	public class SoapContext
	{
		private Security.Security security = new Security.Security();

		public Security.Security Security
		{
			get { return security; }
		}
	}
}

namespace Microsoft.Web.Services2.Security
{
	public class Security
	{
		private System.Collections.ArrayList elements = new System.Collections.ArrayList();

		public System.Collections.ArrayList Elements
		{
			get { return elements; }
		}
	}
}
