/*
 * Stand-in for the WSE 2.0 library's EncryptedData: put into a request's security elements, it
 * encrypts the SOAP Body for the token's certificate with XML Encryption.
 */
using System;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Xml;
using Microsoft.Web.Services2.Security.Tokens;

namespace Microsoft.Web.Services2.Security
{
	public class EncryptedData
	{
		private X509SecurityToken token;

		public EncryptedData(X509SecurityToken token)
		{
			this.token = token;
		}

		/// <summary>
		/// Replaces the Body's content with its encryption under a fresh AES key, and adds to the
		/// security header that key, wrapped with the certificate's RSA public key (OAEP).
		/// </summary>
		internal void Encrypt(XmlElement body, XmlElement security)
		{
			using (RijndaelManaged session = new RijndaelManaged())
			{
				System.Security.Cryptography.Xml.EncryptedData data = new System.Security.Cryptography.Xml.EncryptedData();
				data.Id = "EncryptedContent-" + Guid.NewGuid();
				data.Type = EncryptedXml.XmlEncElementContentUrl;
				data.EncryptionMethod = new EncryptionMethod(EncryptedXml.XmlEncAES256Url);
				data.CipherData.CipherValue = new EncryptedXml().EncryptData(body, session, true);

				EncryptedKey key = new EncryptedKey();
				key.EncryptionMethod = new EncryptionMethod(EncryptedXml.XmlEncRSAOAEPUrl);
				key.CipherData.CipherValue = EncryptedXml.EncryptKey(session.Key, (RSA)token.Certificate.PublicKey.Key, true);
				key.KeyInfo.AddClause(new KeyInfoX509Data(token.Certificate));
				key.AddReference(new DataReference("#" + data.Id));

				security.AppendChild(security.OwnerDocument.ImportNode(key.GetXml(), true));
				EncryptedXml.ReplaceElement(body, data, true);
			}
		}
	}
}
