/*
 * Part of the stand-in for the mapping web service: what its endpoints share, distances and
 * headings on a spherical earth, and the rows of its small data files.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Web;
using SmartDeviceApplication1.net.mappoint.staging;

namespace MapPoint
{
	internal static class Earth
	{
		private const double Radius = 6371000;

		/// <summary>
		/// Metres along a great circle for an angle in degrees.
		/// </summary>
		internal static double Metres(double degrees)
		{
			return Radians(degrees) * Radius;
		}

		/// <summary>
		/// The great-circle distance in metres (haversine).
		/// </summary>
		internal static double Distance(LatLong from, LatLong to)
		{
			double north = Radians(to.Latitude - from.Latitude), east = Radians(to.Longitude - from.Longitude);
			double a = Math.Pow(Math.Sin(north / 2), 2) + Math.Cos(Radians(from.Latitude)) * Math.Cos(Radians(to.Latitude)) * Math.Pow(Math.Sin(east / 2), 2);
			return 2 * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1 - a)) * Radius;
		}

		/// <summary>
		/// The initial heading from one point to the other, as one of eight compass points.
		/// </summary>
		internal static string Heading(LatLong from, LatLong to)
		{
			double east = Math.Sin(Radians(to.Longitude - from.Longitude)) * Math.Cos(Radians(to.Latitude));
			double north = Math.Cos(Radians(from.Latitude)) * Math.Sin(Radians(to.Latitude))
				- Math.Sin(Radians(from.Latitude)) * Math.Cos(Radians(to.Latitude)) * Math.Cos(Radians(to.Longitude - from.Longitude));
			double degrees = (Math.Atan2(east, north) * 180 / Math.PI + 360) % 360;
			string[] points = { "north", "northeast", "east", "southeast", "south", "southwest", "west", "northwest" };
			return points[(int)Math.Round(degrees / 45) % 8];
		}

		internal static double Radians(double degrees)
		{
			return degrees * Math.PI / 180;
		}

		/// <summary>
		/// The tab-separated rows of a data file beside the service; its first row names the columns.
		/// </summary>
		internal static List<string[]> Rows(string file)
		{
			List<string[]> rows = new List<string[]>();
			foreach (string line in File.ReadAllLines(Path.Combine(HttpRuntime.AppDomainAppPath, file)))
				if (line.Trim().Length > 0)
					rows.Add(line.Split('\t'));
			return rows;
		}

		internal static LatLong At(string latitude, string longitude)
		{
			LatLong latLong = new LatLong();
			latLong.Latitude = Double.Parse(latitude, System.Globalization.CultureInfo.InvariantCulture);
			latLong.Longitude = Double.Parse(longitude, System.Globalization.CultureInfo.InvariantCulture);
			return latLong;
		}
	}
}
