/*
 * The SOAP proxies of the mapping web service's Find, Route and Render endpoints, and the data
 * classes that the forms send and read, each tagged with the service's XML namespace. Each proxy's
 * address is read from the program's App.config.
 */
using System;
using System.ComponentModel;
using System.Configuration;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace SmartDeviceApplication1.net.mappoint.staging
{
	/// <summary>
	/// The three proxies send SOAP over HTTP to the address each one's constructor reads. They
	/// share one service namespace, so every method's action URI and its request and response
	/// namespaces start with it.
	/// </summary>
	[System.Diagnostics.DebuggerStepThrough]
	[DesignerCategory("code")]
	[WebServiceBinding(Name = "FindServiceSoap", Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class FindServiceSoap : SoapHttpClientProtocol
	{
		public FindServiceSoap()
		{
			// A missing FindServiceUrl setting leaves Url null. Globals builds one proxy per
			// endpoint when its statics are first used, so a setting changed later is not seen by
			// those proxies.
			this.Url = ConfigurationManager.AppSettings["FindServiceUrl"];
		}

		[SoapDocumentMethod("http://s.mappoint.net/mappoint-30/FindAddress", RequestNamespace = "http://s.mappoint.net/mappoint-30/", ResponseNamespace = "http://s.mappoint.net/mappoint-30/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
		public FindResults FindAddress(FindAddressSpecification specification)
		{
			// Invoke finds this method's SoapDocumentMethod attribute through the name passed in,
			// so the string must match the method name. In the wrapped style the reply's return
			// value is element 0 of the array.
			object[] results = this.Invoke("FindAddress", new object[] {specification});
			return ((FindResults)(results[0]));
		}

		[SoapDocumentMethod("http://s.mappoint.net/mappoint-30/FindNearby", RequestNamespace = "http://s.mappoint.net/mappoint-30/", ResponseNamespace = "http://s.mappoint.net/mappoint-30/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
		public FindResults FindNearby(FindNearbySpecification specification)
		{
			object[] results = this.Invoke("FindNearby", new object[] {specification});
			return ((FindResults)(results[0]));
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	[DesignerCategory("code")]
	[WebServiceBinding(Name = "RouteServiceSoap", Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class RouteServiceSoap : SoapHttpClientProtocol
	{
		public RouteServiceSoap()
		{
			this.Url = ConfigurationManager.AppSettings["RouteServiceUrl"];
		}

		[SoapDocumentMethod("http://s.mappoint.net/mappoint-30/CalculateSimpleRoute", RequestNamespace = "http://s.mappoint.net/mappoint-30/", ResponseNamespace = "http://s.mappoint.net/mappoint-30/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
		public Route CalculateSimpleRoute(LatLong[] latLongs, string dataSourceName, SegmentPreference preference)
		{
			object[] results = this.Invoke("CalculateSimpleRoute", new object[] {latLongs, dataSourceName, preference});
			return ((Route)(results[0]));
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	[DesignerCategory("code")]
	[WebServiceBinding(Name = "RenderServiceSoap", Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class RenderServiceSoap : SoapHttpClientProtocol
	{
		public RenderServiceSoap()
		{
			this.Url = ConfigurationManager.AppSettings["RenderServiceUrl"];
		}

		[SoapDocumentMethod("http://s.mappoint.net/mappoint-30/GetMap", RequestNamespace = "http://s.mappoint.net/mappoint-30/", ResponseNamespace = "http://s.mappoint.net/mappoint-30/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
		public MapImage[] GetMap(MapSpecification specification)
		{
			object[] results = this.Invoke("GetMap", new object[] {specification});
			return ((MapImage[])(results[0]));
		}

		/// <summary>
		/// This starts the same GetMap call without waiting. The IAsyncResult it returns is also
		/// handed to callback, and it must go to EndGetMap, which waits if the call is still
		/// running and returns the images or throws the call's failure.
		/// </summary>
		public IAsyncResult BeginGetMap(MapSpecification specification, AsyncCallback callback, object asyncState)
		{
			return this.BeginInvoke("GetMap", new object[] {specification}, callback, asyncState);
		}

		public MapImage[] EndGetMap(IAsyncResult asyncResult)
		{
			object[] results = this.EndInvoke(asyncResult);
			return ((MapImage[])(results[0]));
		}
	}

	/// <summary>
	/// XmlSerializer writes each public field as an element named after the field in this
	/// namespace, so renaming a field changes the XML the service reads. Latitude and Longitude are
	/// in degrees.
	/// </summary>
	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class LatLong
	{
		public double Latitude;
		public double Longitude;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class Address
	{
		public string FormattedAddress;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class FindAddressSpecification
	{
		public string DataSourceName;
		public Address InputAddress;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class FindFilter
	{
		public string EntityTypeName;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class FindNearbySpecification
	{
		public string DataSourceName;
		public FindFilter Filter;
		public LatLong LatLong;
		public double Distance;
	}

	/// <summary>
	/// Results stays null when nothing was found.
	/// </summary>
	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class FindResults
	{
		public FindResult[] Results;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class FindResult
	{
		public Location FoundLocation;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class Location
	{
		public LatLong LatLong;
		public Entity Entity;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class Entity
	{
		public string Name;
		public EntityPropertyValue[] Properties;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class EntityPropertyValue
	{
		public string Name;
		public object Value;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class Route
	{
		public Itinerary Itinerary;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class Itinerary
	{
		public Segment[] Segments;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class Segment
	{
		public Direction[] Directions;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class Direction
	{
		public string Instruction;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class MapSpecification
	{
		public string DataSourceName;
		public ViewByScale[] Views;
		public Route Route;
		public Pushpin[] Pushpins;
		public MapOptions Options;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class ViewByScale
	{
		/// <summary>
		/// MapScale is the denominator, so 20000 means 1:20000.
		/// </summary>
		public double MapScale;
		public LatLong CenterPoint;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class MapOptions
	{
		public ImageFormat Format;
		public double Zoom;
		/// <summary>
		/// Pans are fractions of the image: a PanHorizontal of 0.5 on a 180-pixel-wide map moves
		/// each pin 90 pixels left.
		/// </summary>
		public double PanHorizontal;
		public double PanVertical;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class ImageFormat
	{
		/// <summary>
		/// Height and Width are in pixels and set the size of the returned bitmap.
		/// </summary>
		public int Height;
		public int Width;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class Pushpin
	{
		public string IconDataSource;
		public string IconName;
		public string Label;
		public bool LabelNearbyRoads;
		public LatLong LatLong;
		public string PinID;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class MapImage
	{
		public MimeData MimeData;
	}

	[XmlType(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class MimeData
	{
		public byte[] Bits;
	}
}
