/*
 * Shows the phone's position as a map image from the render service and lets the user zoom, pan
 * and open the directions screens. Each fetch builds a map specification from the scale, zoom and
 * pan fields and starts an asynchronous GetMap. The callback decodes the returned bytes into the
 * picture box. Arrow keys first slide the oversized picture within a seven-step scroll range, and
 * request a new panned map only when a scroll bar is already at an end. Zooming and panning both
 * go back through the same start method, so the fields must be updated before it is called.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SmartDeviceApplication1
{
	public class ShowCurrentLocationMap: System.Windows.Forms.Form
	{
		private System.Windows.Forms.MenuItem menuItem1;
		private System.Windows.Forms.MenuItem menuItem2;
		private System.Windows.Forms.MenuItem menuItem3;
		private System.Windows.Forms.MenuItem menuItem4;
		private System.Windows.Forms.MenuItem menuItem5;
		private System.Windows.Forms.MenuItem menuItem6;
		private System.Windows.Forms.MenuItem menuItem7;
		private System.Windows.Forms.MenuItem menuItem8;
		private System.Windows.Forms.MainMenu mainMenu1;
		private System.Windows.Forms.MenuItem menuItem9;
		private System.Windows.Forms.MenuItem menuItem10;
		private System.Windows.Forms.PictureBox pictureBox1;
		/// <summary>
		/// Set after one out-of-memory retry so that a second failure in a row shows a message
		/// instead of retrying again; every successful map clears it.
		/// </summary>
		private bool collected = false;
		private System.Windows.Forms.VScrollBar vScrollBar1;
		private System.Windows.Forms.HScrollBar hScrollBar2;
		private System.Windows.Forms.MenuItem menuItem11;

		private int scale = 20000;
		/// <summary>
		/// Halved by Zoom In and doubled by Zoom Out; for example, 1.0 becomes 0.5 after one Zoom
		/// In.
		/// </summary>
		private double ZoomFactor = 1.0;
		/// <summary>
		/// Both pan offsets change in steps of 0.5 when an arrow key runs past a scroll bar end,
		/// and both are sent with every map request.
		/// </summary>
		private double PanHorizontal = 0.0;
		private double PanVertical = 0.0;
		
		public ShowCurrentLocationMap()
		{
			// Required for Windows Form Designer support
			InitializeComponent();
			// The render's callback is handed to the form's thread through its handle, so that exists first.
			CreateHandle();
			MyOwnStartCoughUpMap();
			
		}

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		static void Main()
		{
			Application.Run(new ShowCurrentLocationMap());
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}

		
		/// <summary>
		/// The picture box matches the 292 by 296 image that is requested, and both scroll bars run
		/// from 0 to 6, start at 3 and move one step per key press.
		/// </summary>
		private void InitializeComponent()
		{
			this.mainMenu1 = new System.Windows.Forms.MainMenu();
			this.menuItem4 = new System.Windows.Forms.MenuItem();
			this.menuItem5 = new System.Windows.Forms.MenuItem();
			this.menuItem7 = new System.Windows.Forms.MenuItem();
			this.menuItem8 = new System.Windows.Forms.MenuItem();
			this.menuItem9 = new System.Windows.Forms.MenuItem();
			this.menuItem10 = new System.Windows.Forms.MenuItem();
			this.menuItem11 = new System.Windows.Forms.MenuItem();
			this.menuItem1 = new System.Windows.Forms.MenuItem();
			this.menuItem2 = new System.Windows.Forms.MenuItem();
			this.menuItem3 = new System.Windows.Forms.MenuItem();
			this.menuItem6 = new System.Windows.Forms.MenuItem();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.vScrollBar1 = new System.Windows.Forms.VScrollBar();
			this.hScrollBar2 = new System.Windows.Forms.HScrollBar();
			
			// 
			// mainMenu1
			// 
			this.mainMenu1.MenuItems.Add(this.menuItem4);
			this.mainMenu1.MenuItems.Add(this.menuItem5);
			// 
			// menuItem4
			// 
			this.menuItem4.Text = "Close";
			this.menuItem4.Click += new System.EventHandler(this.menuItem4_Click);
			// 
			// menuItem5
			// 
			this.menuItem5.MenuItems.Add(this.menuItem7);
			this.menuItem5.MenuItems.Add(this.menuItem8);
			this.menuItem5.MenuItems.Add(this.menuItem9);
			this.menuItem5.MenuItems.Add(this.menuItem10);
			this.menuItem5.MenuItems.Add(this.menuItem11);
			this.menuItem5.Text = "Menu";
			this.menuItem5.Click += new System.EventHandler(this.menuItem5_Click);
			// 
			// menuItem7
			// 
			this.menuItem7.Text = "Zoom In";
			this.menuItem7.Click += new System.EventHandler(this.menuItem7_Click);
			// 
			// menuItem8
			// 
			this.menuItem8.Text = "Zoom Out";
			this.menuItem8.Click += new System.EventHandler(this.menuItem8_Click);
			// 
			// menuItem9
			// 
			this.menuItem9.Text = "Directions to Address";
			this.menuItem9.Click += new System.EventHandler(this.menuItem9_Click);
			// 
			// menuItem10
			// 
			this.menuItem10.Text = "Directions to Nearest ...";
			this.menuItem10.Click += new System.EventHandler(this.menuItem10_Click);
			// 
			// menuItem11
			// 
			this.menuItem11.Text = "Directions to Home";
			this.menuItem11.Click += new System.EventHandler(this.menuItem11_Click);
			// 
			// menuItem1
			// 
			this.menuItem1.Text = "Zoom";
			// 
			// menuItem2
			// 
			this.menuItem2.Text = "In";
			// 
			// menuItem3
			// 
			this.menuItem3.Text = "Out";
			// 
			// menuItem6
			// 
			this.menuItem6.Text = "";
			// 
			// pictureBox1
			// 
			this.pictureBox1.Location = new System.Drawing.Point(-200, -200);
			this.pictureBox1.Size = new System.Drawing.Size(292, 296);
			// 
			// vScrollBar1
			// 
			this.vScrollBar1.LargeChange = 1;
			this.vScrollBar1.Location = new System.Drawing.Point(172, 0);
			this.vScrollBar1.Maximum = 6;
			this.vScrollBar1.Size = new System.Drawing.Size(6, 180);
			this.vScrollBar1.Value = 3;
			// 
			// hScrollBar2
			// 
			this.hScrollBar2.LargeChange = 1;
			this.hScrollBar2.Location = new System.Drawing.Point(0, 176);
			this.hScrollBar2.Maximum = 6;
			this.hScrollBar2.Size = new System.Drawing.Size(176, 6);
			this.hScrollBar2.Value = 3;
			// 
			// ShowCurrentLocationMap
			// 
			this.Controls.Add(this.hScrollBar2);
			this.Controls.Add(this.vScrollBar1);
			this.Controls.Add(this.pictureBox1);
			this.Menu = this.mainMenu1;
			this.Text = "Your Current Location";
			this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ShowCurrentLocationMap_KeyDown);
			
		}

		/// <summary>
		/// Builds a one-view specification centred on the phone's position at the fixed scale and
		/// starts an asynchronous render; it returns at once and MyOwnFinishCoughUpMap receives the
		/// image.
		/// </summary>
		private void MyOwnStartCoughUpMap()
		{
			// Create a new MapSpecification
			net.mappoint.staging.MapSpecification mapSpec = new net.mappoint.staging.MapSpecification();
			mapSpec.DataSourceName = "MapPoint.NA";

			// Create an array containing one ViewByScale for the MapSpecification
			net.mappoint.staging.ViewByScale[] viewsByScale = new net.mappoint.staging.ViewByScale[1];
			mapSpec.Views = viewsByScale;
			viewsByScale[0] = new net.mappoint.staging.ViewByScale();

			//set center point to location of pushpin
			// Create a ViewByScale object to set the initial map view.
			viewsByScale[0].CenterPoint = Globals.PhoneLatLong;
			viewsByScale[0].MapScale =scale;

			//create a MapOptions object from the mapSpec to set options//
			net.mappoint.staging.MapOptions mapOptions = new net.mappoint.staging.MapOptions();
			mapSpec.Options = mapOptions;
			mapOptions.Format = new net.mappoint.staging.ImageFormat();
			mapOptions.Format.Height = 296;
			mapOptions.Format.Width = 292;
			mapOptions.Zoom = ZoomFactor;
			mapOptions.PanHorizontal = PanHorizontal;
			mapOptions.PanVertical = PanVertical;
			//end of setting map options//
			
			//create a pushpin object on the location//
			net.mappoint.staging.Pushpin[] pushPins = new net.mappoint.staging.Pushpin[1];
			pushPins[0] = new net.mappoint.staging.Pushpin();
			pushPins[0].PinID = "0";
			pushPins[0].Label = "You";
			pushPins[0].IconName = "0";
			pushPins[0].IconDataSource = "MapPoint.Icons";
			pushPins[0].LatLong = viewsByScale[0].CenterPoint; 
			pushPins[0].LabelNearbyRoads = true;
			mapSpec.Pushpins = pushPins;

			//render this map
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
			Globals.RenderService.BeginGetMap(mapSpec  , new AsyncCallback(MyOwnFinishCoughUpMap), null);
			
		}

		/// <summary>
		/// Completes the render, swaps in the new bitmap and recentres the view; on out-of-memory
		/// it collects garbage and restarts the request once before giving up with a message.
		/// </summary>
		private void MyOwnFinishCoughUpMap(IAsyncResult ar)
		{
			// The render completes on a worker thread; the controls are changed on the form's own.
			if (this.InvokeRequired)
			{
				this.BeginInvoke(new AsyncCallback(MyOwnFinishCoughUpMap), new object[] { ar });
				return;
			}

			// Reset the cursor back to its default
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;

			net.mappoint.staging.MapImage[] mapImages;

			try  
			{
				mapImages = Globals.RenderService.EndGetMap(ar);
				System.Drawing.Image previous = pictureBox1.Image;
				pictureBox1.Image = 
					new System.Drawing.Bitmap(new System.IO.MemoryStream(mapImages[0].MimeData.Bits));
				if (previous != null)
					previous.Dispose();

				collected = false;
			}
			catch (OutOfMemoryException)
			{
				if (!collected)
				{
					GC.Collect();
					collected = true;
					MyOwnStartCoughUpMap();
				}
				else
				{
					System.Windows.Forms.MessageBox.Show("Out of memory exception while collected == true");
				}
			}
			catch(Exception exc)
			{
				System.Windows.Forms.MessageBox.Show("Error occurred while attempting to get a map: " + exc.Message);
			}
			
			// positions map to comfortable location where scrollbars are 3
			pictureBox1.Left = -60; 
			pictureBox1.Top = -60; 
			//position scroll bars for navigation
			vScrollBar1.Value = 3;
			hScrollBar2.Value = 3;

	
		}
		

		/// <summary>
		/// Halves the zoom factor and fetches again, keeping the current pan.
		/// </summary>
		private void menuItem7_Click(object sender, System.EventArgs e)
		{
			ZoomFactor /= 2;
			MyOwnStartCoughUpMap();

		}

		private void menuItem8_Click(object sender, System.EventArgs e)
		{
			ZoomFactor *= 2;
			MyOwnStartCoughUpMap();
		}

		private void menuItem4_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

		private void menuItem9_Click(object sender, System.EventArgs e)
		{
			SelectAddress dlg = new SelectAddress();
			dlg.ShowDialog();

		}

		private void menuItem10_Click(object sender, System.EventArgs e)
		{
			SelectBusinessType dlg = new SelectBusinessType();
			dlg.ShowDialog();

		}

		/// <summary>
		/// Calculates the shortest route from the phone to home with a blocking call on the UI
		/// thread and lists its directions, as SelectAddress does for an address.
		/// </summary>
		private void menuItem11_Click(object sender, System.EventArgs e)
		{
			net.mappoint.staging.LatLong[] waypoints = new net.mappoint.staging.LatLong[2];
			waypoints[0] = Globals.PhoneLatLong;
			waypoints[1] = Globals.HomeLatLong;
			net.mappoint.staging.Route myroute = Globals.RouteService.CalculateSimpleRoute(waypoints, "MapPoint.NA", net.mappoint.staging.SegmentPreference.Shortest);

			RouteDirectionsDisplay dlg = new RouteDirectionsDisplay(myroute);
			dlg.ShowDialog();
		}

		private void menuItem5_Click(object sender, System.EventArgs e)
		{
		
		}

		/// <summary>
		/// Hands the arrow keys to KeyDown, as the phone does, instead of letting them move the
		/// focus between the scroll bars.
		/// </summary>
		protected override bool ProcessDialogKey(Keys keyData)
		{
			if (keyData == Keys.Left || keyData == Keys.Right || keyData == Keys.Up || keyData == Keys.Down)
			{
				OnKeyDown(new KeyEventArgs(keyData));
				return true;
			}
			return base.ProcessDialogKey(keyData);
		}

		/// <summary>
		/// While a scroll bar is inside 0 to 6, each arrow moves the picture 20 pixels per step. At
		/// an end, the arrow pans the server map by 0.5 and fetches again, and the refetch resets
		/// both bars to 3.
		/// </summary>
		private void ShowCurrentLocationMap_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			switch(e.KeyCode)
			{
				case System.Windows.Forms.Keys.Left:
					// Example: from the starting value 3, three Left presses reach 0 with Left at
					// 0; the fourth press pans by -0.5 instead.
					if(hScrollBar2.Value > 0)
					{
						hScrollBar2.Value --;
						pictureBox1.Left = -(20 * hScrollBar2.Value);
					}
					else
					{
						PanHorizontal += -0.5;
						MyOwnStartCoughUpMap();
					}
					break;

				case System.Windows.Forms.Keys.Right:
					if(hScrollBar2.Value < 6)
					{
						hScrollBar2.Value ++;
						pictureBox1.Left = -(20 * hScrollBar2.Value);
					}
					else
					{
						PanHorizontal += 0.5;
						MyOwnStartCoughUpMap();
					}
					break;

				case System.Windows.Forms.Keys.Up:
					if(vScrollBar1.Value > 0)
					{
						vScrollBar1.Value --;
						pictureBox1.Top = -(20 * vScrollBar1.Value);
					}
					else
					{
						PanVertical += -0.5;
						MyOwnStartCoughUpMap();
					}
					break;

				case System.Windows.Forms.Keys.Down:
					if(vScrollBar1.Value < 6)
					{
						vScrollBar1.Value ++;
						pictureBox1.Top = -(20 * vScrollBar1.Value);
					}
					else
					{
						PanVertical += 0.5;
						MyOwnStartCoughUpMap();
					}
					break;

			}

		}


	}
}
