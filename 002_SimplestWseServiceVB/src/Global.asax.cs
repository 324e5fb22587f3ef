/*
 * Derives from HttpApplication and declares the application and session lifecycle handlers, all
 * with empty bodies, so each event passes through with no added behaviour; the constructor only
 * runs InitializeComponent.
 */
using System;
using System.Web;

namespace SimplestWseServiceVB
{
    /// <summary>
    ///		Summary description for Global.
    /// </summary>
    public partial class Global : System.Web.HttpApplication
    {
        public Global()
        {
            InitializeComponent();
        }

        public void Application_Start(Object sender, EventArgs e)
        {

        }

        public void Session_Start(Object sender, EventArgs e)
        {

        }

        public void Application_BeginRequest(Object sender, EventArgs e)
        {

        }

        public void Application_AuthenticateRequest(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// With an empty body the error is neither logged nor cleared, so ASP.NET's default error
        /// handling still applies.
        /// </summary>
        public void Application_Error(Object sender, EventArgs e)
        {

        }

        public void Session_End(Object sender, EventArgs e)
        {

        }

        public void Application_End(Object sender, EventArgs e)
        {

        }
    }
}
