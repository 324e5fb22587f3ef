/*
 * Stand-in for the mapping web service's Route endpoint, served at /MapPoint/RouteService.asmx.
 * It knows no roads: each leg between two waypoints is one segment, straight along the great
 * circle, whose directions are computed from the waypoints: depart, heading and distance, arrive.
 */
using System;
using System.Globalization;
using System.Web.Services;
using SmartDeviceApplication1.net.mappoint.staging;

namespace MapPoint
{
	[WebService(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class RouteService : WebService
	{
		[WebMethod]
		public Route CalculateSimpleRoute(LatLong[] latLongs, string dataSourceName, SegmentPreference preference)
		{
			Route route = new Route();
			route.Itinerary = new Itinerary();
			route.Itinerary.Segments = new Segment[latLongs.Length - 1];
			for (int leg = 0; leg < latLongs.Length - 1; leg++)
			{
				LatLong from = latLongs[leg], to = latLongs[leg + 1];
				route.Itinerary.Segments[leg] = new Segment();
				route.Itinerary.Segments[leg].Directions = new Direction[] {
					Say("Depart from {0:F4}, {1:F4}", from.Latitude, from.Longitude),
					Say("Head {0} for {1:F1} km", Earth.Heading(from, to), Earth.Distance(from, to) / 1000),
					Say("Arrive at {0:F4}, {1:F4}", to.Latitude, to.Longitude) };
			}
			return route;
		}

		private static Direction Say(string format, params object[] values)
		{
			Direction direction = new Direction();
			direction.Instruction = String.Format(CultureInfo.InvariantCulture, format, values);
			return direction;
		}
	}
}
