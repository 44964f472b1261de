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
	///		Summary description for DisabledDays.
	/// </summary>
	public class DisabledDays : System.Web.UI.Page
	{
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
	
		/// <summary>
		/// The disabled dates are added on every request, relative to today. Running this again
		/// would add each date once more.
		/// </summary>
		private void Page_Load(object sender, System.EventArgs e)
		{
			UltimateCalendar1.DisabledDates.Add(DateTime.Today.AddDays(-5));
			UltimateCalendar1.DisabledDates.Add(DateTime.Today.AddDays(5));
			UltimateCalendar1.DisabledDates.Add(DateTime.Today.AddDays(6));
			UltimateCalendar1.DisabledDates.Add(DateTime.Today.AddDays(15));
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
