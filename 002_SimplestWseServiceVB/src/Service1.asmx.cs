/*
 * Returns the server's current local time as a string, formatted by the current culture with or
 * without seconds; the constructor runs designer setup and Dispose releases the components
 * container.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.Services;
using System.Xml.Serialization;

namespace SimplestWseServiceVB
{
    /// <summary>
    ///		Summary description for Service1.
    /// </summary>
    public partial class Service1 : System.Web.Services.WebService
    {
        public Service1()
        {
            //CODEGEN: This call is required by the ASP.NET Web Services Designer
            InitializeComponent();
        }

        /// <summary>
        /// The components container is disposed only on an explicit dispose and only if it exists;
        /// then the base class finishes.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        [WebMethod]
        public string GetTime(bool ShowSeconds)
        {
            // Both branches read DateTime.Now, the server's local time zone rather than UTC.
            if (ShowSeconds)
                return DateTime.Now.ToLongTimeString();
            else
                return DateTime.Now.ToShortTimeString();
        }
    }
}
