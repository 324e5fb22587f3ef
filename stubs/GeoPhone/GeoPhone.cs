/*
 * Stand-in for the phone-data service that part 003's DOTSGeoPhone calls, served at /gp/GeoPhone.asmx
 * with the same operations, SOAP actions and types. Every call carries a licence key and the licence
 * check stays in force: there is no key for it here, so every key is refused, and each operation
 * answers with PhoneInfo.Error filled and no providers or contacts.
 */
using System.Web.Services;
using SmartPhoneMapPointCS.net.serviceobjects.ws2;

namespace GeoPhone
{
	[WebService(Namespace = "http://www.serviceobjects.com/")]
	public class GeoPhone : WebService
	{
		[WebMethod]
		public PhoneInfo GetPhoneInfo(string PhoneNumber, string LicenseKey)
		{
			return Refuse(LicenseKey, "GetPhoneInfo");
		}

		[WebMethod]
		public PhoneInfo GetExchangeInfo(string PhoneNumber, string LicenseKey)
		{
			return Refuse(LicenseKey, "GetExchangeInfo");
		}

		[WebMethod]
		public PhoneInfo GetContactInfo(string PhoneNumber, string LicenseKey)
		{
			return Refuse(LicenseKey, "GetContactInfo");
		}

		/// <summary>
		/// No licence key is valid, so the answer is always the refusal, before the number is looked at.
		/// </summary>
		private static PhoneInfo Refuse(string licenseKey, string operation)
		{
			PhoneInfo info = new PhoneInfo();
			info.Error = new Err();
			info.Error.Desc = "Invalid license key: " + licenseKey;
			info.Error.Number = "1";
			info.Error.Location = operation;
			return info;
		}
	}
}
