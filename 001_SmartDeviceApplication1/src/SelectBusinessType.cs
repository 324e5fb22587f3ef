/*
 * Offers a business type and, on Fetch, searches for nearby businesses around the phone, showing
 * each hit in its own message box. The constructor puts one set of credentials, with
 * pre-authentication, on this class's static find and route proxies. Because they are static,
 * every instance shares them and each new dialog assigns the same values again. The search itself
 * goes through the Globals find service.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Net;
using SmartDeviceApplication1.net.mappoint.staging;


namespace SmartDeviceApplication1
{
	public class SelectBusinessType: System.Windows.Forms.Form
	{
		
		public static SmartDeviceApplication1.net.mappoint.staging.FindServiceSoap FindService = new net.mappoint.staging.FindServiceSoap();
		public static SmartDeviceApplication1.net.mappoint.staging.RouteServiceSoap RouteService = new net.mappoint.staging.RouteServiceSoap();
		public static SmartDeviceApplication1.net.mappoint.staging.RenderServiceSoap RenderService = new net.mappoint.staging.RenderServiceSoap();
		private System.Windows.Forms.ComboBox comboBox1;
		private System.Windows.Forms.MenuItem menuItem1;
		private System.Windows.Forms.MenuItem menuItem2;
		private System.Windows.Forms.MainMenu mainMenu1;



		public SelectBusinessType()
		{
			InitializeComponent();

			this.comboBox1.SelectedIndex = 0;
			this.comboBox1.Focus();
			NetworkCredential  mycredential = new NetworkCredential ("YOUR_MAPPOINT_USER_ID", "YOUR_MAPPOINT_PASSWORD");
			
			FindService.Credentials = mycredential;
			// PreAuthenticate sends the credentials with the first request instead of waiting for
			// an authentication challenge.
			FindService.PreAuthenticate = true;

			RouteService.Credentials = mycredential;
			RouteService.PreAuthenticate = true;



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
			this.comboBox1 = new System.Windows.Forms.ComboBox();
			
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
			// comboBox1
			// 
			this.comboBox1.Items.Add("Gas Station");
			this.comboBox1.Items.Add("ATM");
			this.comboBox1.Items.Add("Brewpub");
			this.comboBox1.Location = new System.Drawing.Point(8, 24);
			this.comboBox1.Size = new System.Drawing.Size(152, 21);
			this.comboBox1.SelectedIndexChanged += new System.EventHandler(this.comboBox1_SelectedIndexChanged);
			// 
			// SelectBusinessType
			// 
			this.Controls.Add(this.comboBox1);
			this.Menu = this.mainMenu1;
			this.Text = "Find Nearest";
			
		}

		private void menuItem1_Click(object sender, System.EventArgs e)
		{
			try
			{
				net.mappoint.staging.FindNearbySpecification findspecification = new net.mappoint.staging.FindNearbySpecification();
				findspecification.DataSourceName = "NavTech.NA";
				// Searches within a distance of 10 around the phone's position, filtered by the
				// entity type of the business type chosen in the combo box.
				findspecification.Distance = 10;
				findspecification.LatLong = Globals.PhoneLatLong;
				findspecification.Filter = new net.mappoint.staging.FindFilter();
				findspecification.Filter.EntityTypeName = new string[] {"SIC5541", "SIC3578", "SIC5813"}[comboBox1.SelectedIndex];

				net.mappoint.staging.FindResults results = Globals.FindService.FindNearby(findspecification);

				foreach(net.mappoint.staging.FindResult result in results.Results) 
				{
					// Each result opens a separate box with its entity name and the value at
					// property index 6; a null result list throws in the foreach and is reported
					// by the catch.
					MessageBox.Show(result.FoundLocation.Entity.Name + ": " + result.FoundLocation.Entity.Properties[6].Value.ToString());
				}
	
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

		private void comboBox1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
		}

		

	}
}
