using System;
using System.ComponentModel;
using System.Drawing;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace UltimateCalendarCS
{
	/// <summary>
	///		Summary description for ServerAPI.
	/// </summary>
	public class ServerAPI : System.Web.UI.Page
	{
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
	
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

		public void DayRender(Object source, DayRenderEventArgs e)
		{
			// Days from the adjacent months shown in the grid are not highlighted.
			if (!e.Day.IsOtherMonth && e.Day.IsWeekend)
			{
				// Make weekends highlighted.
				e.Cell.BackColor = Color.Pink;
			}

			// Add controls to the third day of each month.
			if (e.Day.Date.Day == 3)
			{
				e.Cell.Controls.Add(new LiteralControl("<div style='padding-top:5px'>Pay Bills</div>"));
			}
		}
	}
}
