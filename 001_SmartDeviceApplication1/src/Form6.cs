/*
 * Shows the map of a route, the bitmap that RouteDirectionsDisplay renders, at its own size.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SmartDeviceApplication1
{
	public class Form6: System.Windows.Forms.Form
	{
		private System.Windows.Forms.PictureBox pictureBox1;

		public Form6(System.Drawing.Bitmap map)
		{
			InitializeComponent();
			pictureBox1.Image = map;
		}

		private void InitializeComponent()
		{
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			// 
			// pictureBox1
			// 
			this.pictureBox1.Size = new System.Drawing.Size(180, 176);
			// 
			// Form6
			// 
			this.Controls.Add(this.pictureBox1);
			this.Text = "Route Map";
		}
	}
}
