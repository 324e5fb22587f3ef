/*
 * Defines the enumerations exchanged with the mapping web service, each tagged with the service's
 * XML namespace so XmlSerializer maps it to the matching schema type. Plain enums travel as their
 * member names. The Flags enums combine power-of-two members and serialize as space-separated
 * names.
 */
using System;
using System.Xml.Serialization;

namespace SmartDeviceApplication1.net.mappoint.staging
{
	/// <summary>
	/// Capabilities combine bitwise; for example, CanDrawMaps | CanRoute is 1 + 8 = 9, and (value
	/// &amp; CanRoute) != 0 tests one bit.
	/// </summary>
	[System.Flags]
	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum DataSourceCapability
	{
		CanDrawMaps = 1,
		CanFindPlaces = 2,
		CanFindNearby = 4,
		CanRoute = 8,
		CanFindAddress = 16,
		HasIcons = 32,
		DataServiceQuery = 64,
	}

	/// <summary>
	/// Not a flags type, so a step carries exactly one action; a name missing from this list makes
	/// XmlSerializer fail to read the response.
	/// </summary>
	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum DirectionAction
	{
		Other = 0,
		Depart = 1,
		Arrive = 2,
		TurnLeft = 3,
		TurnRight = 4,
		BearLeft = 5,
		BearRight = 6,
		Merge = 7,
		Continue = 8,
		TurnBack = 9,
		TakeRoundabout = 10,
		ConstructionDelay = 11,
		ConstructionStop = 12,
		NameChange = 13,
		LeftLeft = 14,
		LeftRight = 15,
		RightLeft = 16,
		RightRight = 17,
		TakeRamp = 18,
		TakeRampLeft = 19,
		TakeRampRight = 20,
		KeepStraight = 21,
		KeepLeft = 22,
		KeepRight = 23,
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum DirectionType
	{
		Driving = 0,
		Border = 1,
		StartOfDay = 2,
		EndOfDay = 3,
		Warning = 4,
		Waypoint = 5,
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum DistanceUnit
	{
		Kilometer = 0,
		Mile = 1,
	}

	/// <summary>
	/// Chooses which parts of a find result are filled; for example, LatLongFlag | EntityFlag gives
	/// 3.
	/// </summary>
	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	[System.Flags]
	public enum FindResultMask
	{
		LatLongFlag = 1,
		EntityFlag = 2,
		AddressFlag = 4,
		BestMapViewFlag = 8,
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum MapFontSize
	{
		Smallest = 0,
		Smaller = 1,
		Medium = 2,
		Larger = 3,
		Largest = 4,
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum MapReturnType
	{
		ReturnImage = 0,
		ReturnUrl = 1,
		ReturnSecureUrl = 2,
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum MapStyle
	{
		DefaultStyle = 0,
		Locator = 1,
		Terrain = 2,
		Road = 3,
		Political = 4,
		Small = 5,
		LocatorBW = 6,
		TerrainBW = 7,
		RoadBW = 8,
		PoliticalBW = 9,
		SmallBW = 10,
		Comprehensive = 11,
		PhysicalFeatures = 12,
		Tectonic = 13,
		EarthByDay = 14,
		EarthByNight = 15,
		Ecoregions = 16,
		Climate = 17,
		TemperatureJanuary = 18,
		TemperatureJuly = 19,
		PrecipitationJanuary = 20,
		PrecipitationJuly = 21,
		PrecipitationAnnual = 22,
		Languages = 23,
		Religions = 24,
		PopulationDensity = 25,
		Parks = 26,
		TimeZones = 27,
		Outline = 28,
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum RouteHighlightColor
	{
		DefaultColor = 0,
		Green = 1,
		Yellow = 2,
		Cyan = 3,
		Red = 4,
	}

	/// <summary>
	/// Itinerary | CalculatedRouteRepresentation is 1 + 2 = 3 and asks for both parts at once.
	/// </summary>
	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	[System.Flags]
	public enum RouteResultMask
	{
		Itinerary = 1,
		CalculatedRouteRepresentation = 2,
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum SearchOperatorFlag
	{
		And = 0,
		Or = 1,
	}

	/// <summary>
	/// Shortest, value 1, is the preference that every route request in the forms passes to
	/// CalculateSimpleRoute.
	/// </summary>
	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum SegmentPreference
	{
		Quickest = 0,
		Shortest = 1,
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public enum SnapType
	{
		Normal = 0,
		City = 1,
	}
}
