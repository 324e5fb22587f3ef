/*
 * What the forms share: one proxy for each of the mapping service's Find, Route and Render
 * endpoints, and two positions. PhoneLatLong stands in for the phone's GPS fix and HomeLatLong is
 * the user's home; both are read from App.config.
 */
using System;
using System.Configuration;
using System.Globalization;

namespace SmartDeviceApplication1
{
	public class Globals
	{
		public static net.mappoint.staging.FindServiceSoap FindService = new net.mappoint.staging.FindServiceSoap();
		public static net.mappoint.staging.RouteServiceSoap RouteService = new net.mappoint.staging.RouteServiceSoap();
		public static net.mappoint.staging.RenderServiceSoap RenderService = new net.mappoint.staging.RenderServiceSoap();
		public static net.mappoint.staging.LatLong PhoneLatLong = ReadLatLong("Phone");
		public static net.mappoint.staging.LatLong HomeLatLong = ReadLatLong("Home");

		/// <summary>
		/// Reads the settings name + "Latitude" and name + "Longitude", in degrees.
		/// </summary>
		private static net.mappoint.staging.LatLong ReadLatLong(string name)
		{
			net.mappoint.staging.LatLong latLong = new net.mappoint.staging.LatLong();
			latLong.Latitude = Double.Parse(ConfigurationManager.AppSettings[name + "Latitude"], CultureInfo.InvariantCulture);
			latLong.Longitude = Double.Parse(ConfigurationManager.AppSettings[name + "Longitude"], CultureInfo.InvariantCulture);
			return latLong;
		}
	}
}
