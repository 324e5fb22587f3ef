/*
 * Asks the phone-data service about each phone number on the command line, through GetPhoneInfo,
 * GetExchangeInfo and GetContactInfo, and prints the providers and contacts, or the error. The
 * service's address and the licence key are settings in App.config.
 */
using System;
using System.Configuration;
using SmartPhoneMapPointCS.net.serviceobjects.ws2;

class Program
{
	static void Main(string[] args)
	{
		DOTSGeoPhone geoPhone = new DOTSGeoPhone();
		geoPhone.Url = ConfigurationManager.AppSettings["GeoPhoneUrl"];
		string key = ConfigurationManager.AppSettings["LicenseKey"];
		foreach (string number in args)
		{
			Print(number, "GetPhoneInfo", geoPhone.GetPhoneInfo(number, key));
			Print(number, "GetExchangeInfo", geoPhone.GetExchangeInfo(number, key));
			Print(number, "GetContactInfo", geoPhone.GetContactInfo(number, key));
		}
	}

	static void Print(string number, string operation, PhoneInfo info)
	{
		Console.WriteLine("{0} {1}:", operation, number);
		if (info.Error != null)
			Console.WriteLine("  error {0} in {1}: {2}", info.Error.Number, info.Error.Location, info.Error.Desc);
		foreach (Provider provider in info.Providers ?? new Provider[0])
			Console.WriteLine("  provider {0}, {1} {2}, {3}", provider.Name, provider.City, provider.State, provider.URL);
		foreach (Contact contact in info.Contacts ?? new Contact[0])
			Console.WriteLine("  contact {0}, {1}, {2} {3} {4}", contact.Name, contact.Address, contact.City, contact.State, contact.Zip);
	}
}
