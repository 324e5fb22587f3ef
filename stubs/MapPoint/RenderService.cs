/*
 * Stand-in for the mapping web service's Render endpoint (GetMap), served at
 * /MapPoint/RenderService.asmx. It draws no real map: the PNG of the requested size shows what was
 * asked, the centre, scale, zoom factor and pan offsets with each pushpin and its label placed from
 * them, or, for a route, the route's instructions.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Web.Services;
using SmartDeviceApplication1.net.mappoint.staging;

namespace MapPoint
{
	[WebService(Namespace = "http://s.mappoint.net/mappoint-30/")]
	public class RenderService : WebService
	{
		/// <summary>
		/// A pixel is taken as 0.28 mm, so at scale 1:20000 and zoom 1 it covers 5.6 m; a pan of 1
		/// moves the view by its whole width or height.
		/// </summary>
		[WebMethod]
		public MapImage[] GetMap(MapSpecification specification)
		{
			MapOptions options = specification.Options;
			int width = options.Format.Width, height = options.Format.Height;
			using (Bitmap map = new Bitmap(width, height))
			using (Graphics graphics = Graphics.FromImage(map))
			using (Font font = new Font(FontFamily.GenericSansSerif, 8))
			{
				graphics.Clear(Color.Beige);
				string text = "";
				float left = 2, top = 2;
				if (specification.Route != null)
				{
					foreach (Segment segment in specification.Route.Itinerary.Segments)
						foreach (Direction direction in segment.Directions)
							text += direction.Instruction + "\n";
				}
				else
				{
					ViewByScale view = specification.Views[0];
					text = String.Format(CultureInfo.InvariantCulture, "Centre {0:F4}, {1:F4}\nScale 1:{2}\nZoom {3}\nPan {4}, {5}",
						view.CenterPoint.Latitude, view.CenterPoint.Longitude, view.MapScale, options.Zoom, options.PanHorizontal, options.PanVertical);
					left = width / 4;
					top = height / 4;
					double metresPerPixel = view.MapScale * options.Zoom * 0.00028;
					foreach (Pushpin pin in specification.Pushpins ?? new Pushpin[0])
					{
						float x = (float)(width / 2 + Earth.Metres(pin.LatLong.Longitude - view.CenterPoint.Longitude) * Math.Cos(Earth.Radians(view.CenterPoint.Latitude)) / metresPerPixel - options.PanHorizontal * width);
						float y = (float)(height / 2 - Earth.Metres(pin.LatLong.Latitude - view.CenterPoint.Latitude) / metresPerPixel - options.PanVertical * height);
						graphics.FillEllipse(Brushes.Red, x - 4, y - 4, 8, 8);
						graphics.DrawString(pin.Label, font, Brushes.DarkRed, x + 6, y - 6);
					}
				}
				graphics.DrawString(text, font, Brushes.Black, left, top);

				MemoryStream png = new MemoryStream();
				map.Save(png, System.Drawing.Imaging.ImageFormat.Png);
				MapImage image = new MapImage();
				image.MimeData = new MimeData();
				image.MimeData.Bits = png.ToArray();
				return new MapImage[] { image };
			}
		}
	}
}
