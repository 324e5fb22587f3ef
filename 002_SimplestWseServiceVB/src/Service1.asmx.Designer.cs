namespace SimplestWseServiceVB
{
    [System.Web.Services.WebService(Namespace = "http://tempuri.org/SimplestWseServiceVB/Service1")]
    public partial class Service1
    {
        //Required by the Web Services Designer
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
        }
    }
}
