/*
 * Stand-in for the WSE 2.0 library's X.509 classes: a certificate store read from Mono's certificate
 * stores, the certificates found in it, and the security token made from one.
 */
using System.Security.Cryptography.X509Certificates;

namespace Microsoft.Web.Services2.Security.X509
{
	public class X509Certificate : X509Certificate2
	{
		public X509Certificate(byte[] rawData) : base(rawData)
		{
		}
	}

	/// <summary>
	/// Item(0) throws ArgumentOutOfRangeException when nothing was found.
	/// </summary>
	public class X509CertificateCollection : System.Collections.Generic.List<X509Certificate>
	{
	}

	public class X509CertificateStore
	{
		private X509Store store;

		private X509CertificateStore(X509Store store)
		{
			this.store = store;
		}

		public static X509CertificateStore LocalMachineStore(string storeName)
		{
			return new X509CertificateStore(new X509Store(storeName, StoreLocation.LocalMachine));
		}

		public bool OpenRead()
		{
			store.Open(OpenFlags.ReadOnly);
			return true;
		}

		/// <summary>
		/// The certificates whose subject name holds the given text.
		/// </summary>
		public X509CertificateCollection FindCertificateBySubjectString(string subject)
		{
			X509CertificateCollection found = new X509CertificateCollection();
			foreach (X509Certificate2 certificate in store.Certificates.Find(X509FindType.FindBySubjectName, subject, false))
				found.Add(new X509Certificate(certificate.RawData));
			return found;
		}
	}
}

namespace Microsoft.Web.Services2.Security.Tokens
{
	public class X509SecurityToken
	{
		private X509.X509Certificate certificate;

		public X509SecurityToken(X509.X509Certificate certificate)
		{
			this.certificate = certificate;
		}

		public X509.X509Certificate Certificate
		{
			get { return certificate; }
		}
	}
}
