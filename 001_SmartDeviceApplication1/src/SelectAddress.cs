/*
 * Collects a street, city and state, geocodes them and opens turn-by-turn directions from the
 * phone to the first match. Lookup, routing and the directions screen all run synchronously inside
 * the Fetch handler, and any exception along the way ends in a message box.
 */
using System;
using System.Drawing;
using System.Windows.Forms;


namespace SmartDeviceApplication1
{
	public class SelectAddress: System.Windows.Forms.Form
	{
		private System.Windows.Forms.MainMenu mainMenu1;
		private System.Windows.Forms.TextBox textBox1;
		private System.Windows.Forms.TextBox textBox2;
		private System.Windows.Forms.TextBox textBox3;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.MenuItem menuItem1;
		private System.Windows.Forms.MenuItem menuItem2;
		private System.Windows.Forms.Label label3;



		public SelectAddress()
		{
			InitializeComponent();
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
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.textBox2 = new System.Windows.Forms.TextBox();
			this.textBox3 = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			
			// 
			// mainMenu1
			// 
			this.mainMenu1.MenuItems.Add(this.menuItem1);
			this.mainMenu1.MenuItems.Add(this.menuItem2);
			// 
			// menuItem1
			// 
			this.menuItem1.Text = "Fetch";
			this.menuItem1.Click += new System.EventHandler(this.menuItem1_Click);
			// 
			// menuItem2
			// 
			this.menuItem2.Text = "Back";
			this.menuItem2.Click += new System.EventHandler(this.menuItem2_Click);
			// 
			// textBox1
			// 
			this.textBox1.Location = new System.Drawing.Point(8, 32);
			this.textBox1.Size = new System.Drawing.Size(152, 20);
			this.textBox1.Text = "12 Sample St";
			// 
			// textBox2
			// 
			this.textBox2.Location = new System.Drawing.Point(8, 96);
			this.textBox2.Size = new System.Drawing.Size(152, 20);
			this.textBox2.Text = "Sampleton";
			// 
			// textBox3
			// 
			this.textBox3.Location = new System.Drawing.Point(8, 152);
			this.textBox3.Size = new System.Drawing.Size(48, 20);
			this.textBox3.Text = "MA";
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(8, 8);
			this.label1.Size = new System.Drawing.Size(152, 22);
			this.label1.Text = "Street Address";
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(8, 72);
			this.label2.Size = new System.Drawing.Size(152, 22);
			this.label2.Text = "City";
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(8, 128);
			this.label3.Size = new System.Drawing.Size(152, 22);
			this.label3.Text = "State";
			// 
			// SelectAddress
			// 
			this.Controls.Add(this.label3);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.textBox3);
			this.Controls.Add(this.textBox2);
			this.Controls.Add(this.textBox1);
			this.Menu = this.mainMenu1;
			this.Text = "Select Address for DIrections";
			
		}

		private void menuItem1_Click(object sender, System.EventArgs e)
		{
			try
			{
				net.mappoint.staging.Address myaddress_input = new net.mappoint.staging.Address();
				// Joined as street, comma, city and state; for example, the default fields give
				// "12 Sample St, Sampleton MA".
				myaddress_input.FormattedAddress = textBox1.Text + ", " + textBox2.Text + " " + textBox3.Text;
 
				net.mappoint.staging.FindAddressSpecification findspecification = new net.mappoint.staging.FindAddressSpecification();
				findspecification.InputAddress = myaddress_input;
				findspecification.DataSourceName = "MapPoint.NA";
				net.mappoint.staging.FindResults results = Globals.FindService.FindAddress(findspecification);

				// A null result list means no match; a non-null but empty list fails at the index
				// below and is reported by the catch.
				if(results.Results == null)
				{
					System.Windows.Forms.MessageBox.Show("Unable to find address "+ textBox1.Text);
					return;
				}

				net.mappoint.staging.LatLong[] waypoints = new net.mappoint.staging.LatLong[2];
				waypoints[0] = Globals.PhoneLatLong;
				// Only the first candidate becomes the route's end point, and the waypoint order
				// is phone first, destination second.
				waypoints[1] = results.Results[0].FoundLocation.LatLong;
				net.mappoint.staging.Route myroute = Globals.RouteService.CalculateSimpleRoute(waypoints, "MapPoint.NA", net.mappoint.staging.SegmentPreference.Shortest);


				RouteDirectionsDisplay dlg = new RouteDirectionsDisplay(myroute);
				dlg.ShowDialog();
			

			}
			catch (Exception exc)
			{
				System.Windows.Forms.MessageBox.Show(exc.Message);

			}

		}

		private void menuItem2_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

	}
}
