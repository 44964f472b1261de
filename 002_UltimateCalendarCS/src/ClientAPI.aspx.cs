using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace UltimateCalendarCS
{
	/// <summary>
	///		Summary description for ClientAPI.
	/// </summary>
	public class ClientAPI : System.Web.UI.Page
	{
		/// <summary>
		/// This page only hosts the controls. All behaviour comes from their client-side script, so
		/// the code-behind wires nothing but Load.
		/// </summary>
		protected Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker UltimateDatePicker1;
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
		protected System.Web.UI.WebControls.Label lblClientAPIEvents;
		protected System.Web.UI.WebControls.DropDownList ddlDateFormat;
	
		/// <summary>
		/// This handler is empty on purpose. The controls need no server-side setup.
		/// </summary>
		private void Page_Load(object sender, System.EventArgs e)
		{
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		///		Required method for Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion
	}
}
