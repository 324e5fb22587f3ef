/*
 * Stand-in for the WSE 2.0 library (Microsoft.Web.Services2), which no registry serves. It holds only
 * the members that parts 004 and 005 call: a SOAP client protocol whose request context carries the
 * security elements to apply to the outgoing message.
 */
using System.IO;
using System.Text;
using System.Web.Services.Protocols;
using System.Xml;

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

		protected override XmlWriter GetWriterForMessage(SoapClientMessage message, int bufferSize)
		{
			if (requestSoapContext.Security.Elements.Count == 0)
				return base.GetWriterForMessage(message, bufferSize);
			return new EnvelopeWriter(new MemoryStream(), message.Stream, requestSoapContext.Security);
		}

		/// <summary>
		/// Holds the envelope back until its last element is closed, then lets the security
		/// elements change it and writes it to the request.
		/// </summary>
		private class EnvelopeWriter : XmlTextWriter
		{
			private MemoryStream buffer;
			private Stream request;
			private Security.Security security;
			private int depth = 0;

			public EnvelopeWriter(MemoryStream buffer, Stream request, Security.Security security)
				: base(buffer, new UTF8Encoding(false))
			{
				this.buffer = buffer;
				this.request = request;
				this.security = security;
			}

			public override void WriteStartElement(string prefix, string localName, string ns)
			{
				depth++;
				base.WriteStartElement(prefix, localName, ns);
			}

			public override void WriteEndElement()
			{
				base.WriteEndElement();
				if (--depth == 0)
					Send();
			}

			public override void WriteFullEndElement()
			{
				base.WriteFullEndElement();
				if (--depth == 0)
					Send();
			}

			private void Send()
			{
				base.Flush();
				buffer.Position = 0;
				XmlDocument envelope = new XmlDocument();
				envelope.PreserveWhitespace = true;
				envelope.Load(buffer);
				security.Apply(envelope);
				XmlWriterSettings settings = new XmlWriterSettings();
				settings.Encoding = new UTF8Encoding(false);
				using (XmlWriter writer = XmlWriter.Create(request, settings))
					envelope.Save(writer);
			}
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

		/// <summary>
		/// Adds the WS-Security header to the envelope and lets each element work on the Body.
		/// </summary>
		internal void Apply(XmlDocument envelope)
		{
			XmlElement root = envelope.DocumentElement;
			XmlElement body = (XmlElement)root.GetElementsByTagName("Body", root.NamespaceURI)[0];
			XmlElement header = (XmlElement)root.GetElementsByTagName("Header", root.NamespaceURI)[0];
			if (header == null)
				header = (XmlElement)root.InsertBefore(envelope.CreateElement(root.Prefix, "Header", root.NamespaceURI), body);
			XmlElement security = (XmlElement)header.AppendChild(envelope.CreateElement("wsse", "Security",
				"http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd"));
			foreach (EncryptedData data in elements)
				data.Encrypt(body, security);
		}
	}
}
