/*
 * Lists a route's turn instructions and, on demand, shows the route drawn on a map. The
 * constructor adds every direction of every segment to the list in order. The Map menu renders the
 * route once and keeps the resulting dialog for later clicks.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SmartDeviceApplication1
{
	public class RouteDirectionsDisplay: System.Windows.Forms.Form
	{
		private System.Windows.Forms.MainMenu mainMenu1;
		private System.Windows.Forms.MenuItem menuItem1;
		private System.Windows.Forms.ListView listView1;
		private System.Windows.Forms.MenuItem menuItem2;

		net.mappoint.staging.Route myRoute;
		/// <summary>
		/// Stays null until a map has rendered, so a failed render is tried again on the next Map
		/// click.
		/// </summary>
		private Form6 dlg = null;

		public RouteDirectionsDisplay(net.mappoint.staging.Route route)
		{
			InitializeComponent();
			// Kept so that the Map command draws this same route.
			myRoute = route;

			foreach(net.mappoint.staging.Segment mysegment in myRoute.Itinerary.Segments)
			{
				foreach(net.mappoint.staging.Direction mydirection in mysegment.Directions)
				{
					listView1.Items.Add(new System.Windows.Forms.ListViewItem(mydirection.Instruction));
				}
			}
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}

		
		private void InitializeComponent()
		{
			this.mainMenu1 = new System.Windows.Forms.MainMenu();
			this.menuItem1 = new System.Windows.Forms.MenuItem();
			this.menuItem2 = new System.Windows.Forms.MenuItem();
			this.listView1 = new System.Windows.Forms.ListView();
			
			// 
			// mainMenu1
			// 
			this.mainMenu1.MenuItems.Add(this.menuItem1);
			this.mainMenu1.MenuItems.Add(this.menuItem2);
			// 
			// menuItem1
			// 
			this.menuItem1.Text = "Map";
			this.menuItem1.Click += new System.EventHandler(this.menuItem1_Click);
			// 
			// menuItem2
			// 
			this.menuItem2.Text = "Back";
			this.menuItem2.Click += new System.EventHandler(this.menuItem2_Click);
			// 
			// listView1
			// 
			this.listView1.Size = new System.Drawing.Size(176, 216);
			// 
			// RouteDirectionsDisplay
			// 
			this.Controls.Add(this.listView1);
			this.Menu = this.mainMenu1;
			this.Text = "Route Directions";
			
		}

		private void menuItem1_Click(object sender, System.EventArgs e)
		{

			if (dlg == null)
			{
				net.mappoint.staging.MapOptions mapOptions = new net.mappoint.staging.MapOptions();
				mapOptions.Format = new net.mappoint.staging.ImageFormat();
				// Width 180 by height 176; the image is requested synchronously and decoded
				// straight into the bitmap passed to the dialog.
				mapOptions.Format.Height = 176;
				mapOptions.Format.Width = 180;
				net.mappoint.staging.MapSpecification mapSpec = new net.mappoint.staging.MapSpecification();
				mapSpec.Options = mapOptions;
				mapSpec.DataSourceName = "MapPoint.NA";
				mapSpec.Route = myRoute;
				net.mappoint.staging.MapImage[] mapImages;

				try
				{ 
					mapImages = Globals.RenderService.GetMap(mapSpec);
				}

				catch(Exception exc)
				{
					MessageBox.Show(exc.Message);
					return;
				}
			
				dlg = new Form6(new System.Drawing.Bitmap(new System.IO.MemoryStream(mapImages[0].MimeData.Bits)));
			}

			dlg.ShowDialog();

		}

		private void menuItem2_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

	}
}
