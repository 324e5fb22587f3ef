/*
 * Stand-in for the mapping web service's Find endpoint, served at /MapPoint/FindService.asmx.
 * FindAddress looks the formatted address up in addresses.txt; FindNearby gives the businesses of
 * businesses.txt whose type is the filter's entity type and that lie within the distance, in
 * kilometres, of the point, nearest first.
 */
using System;
using System.Collections.Generic;
using System.Web.Services;
using SmartDeviceApplication1.net.mappoint.staging;

namespace MapPoint
{
	[WebService(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class FindService : WebService
	{
		/// <summary>
		/// An address matches when it is the same but for case and spaces around it; with no match
		/// Results stays null.
		/// </summary>
		[WebMethod]
		public FindResults FindAddress(FindAddressSpecification specification)
		{
			FindResults results = new FindResults();
			List<string[]> rows = Earth.Rows("addresses.txt");
			for (int i = 1; i < rows.Count; i++)
				if (String.Equals(rows[i][0], specification.InputAddress.FormattedAddress.Trim(), StringComparison.OrdinalIgnoreCase))
					results.Results = new FindResult[] { Found(Earth.At(rows[i][1], rows[i][2]), null) };
			return results;
		}

		/// <summary>
		/// Each business found carries the columns from its name on as its entity's properties.
		/// </summary>
		[WebMethod]
		public FindResults FindNearby(FindNearbySpecification specification)
		{
			List<string[]> rows = Earth.Rows("businesses.txt");
			List<FindResult> found = new List<FindResult>();
			List<double> distances = new List<double>();
			for (int i = 1; i < rows.Count; i++)
			{
				LatLong latLong = Earth.At(rows[i][1], rows[i][2]);
				double distance = Earth.Distance(specification.LatLong, latLong);
				if (rows[i][0] != specification.Filter.EntityTypeName || distance > specification.Distance * 1000)
					continue;
				Entity entity = new Entity();
				entity.Name = rows[i][3];
				entity.Properties = new EntityPropertyValue[rows[i].Length - 3];
				for (int column = 3; column < rows[i].Length; column++)
				{
					entity.Properties[column - 3] = new EntityPropertyValue();
					entity.Properties[column - 3].Name = rows[0][column];
					entity.Properties[column - 3].Value = rows[i][column];
				}
				distances.Add(distance);
				found.Add(Found(latLong, entity));
			}
			FindResults results = new FindResults();
			results.Results = found.ToArray();
			Array.Sort(distances.ToArray(), results.Results);
			return results;
		}

		private static FindResult Found(LatLong latLong, Entity entity)
		{
			FindResult result = new FindResult();
			result.FoundLocation = new Location();
			result.FoundLocation.LatLong = latLong;
			result.FoundLocation.Entity = entity;
			return result;
		}
	}
}
