/*
 * Lets three drop-down lists set the calendar's quick-pick switch and its years-before and
 * years-after counts, each handler parsing its list's value and assigning one property.
 */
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
	///		Summary description for QuickPick.
	/// </summary>
	public class QuickPick : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.DropDownList ddlYearsBefore;
		protected System.Web.UI.WebControls.DropDownList ddlYearsAfter;
		protected System.Web.UI.WebControls.DropDownList ddlQuickPick;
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
			this.ddlQuickPick.SelectedIndexChanged += new System.EventHandler(this.ddlQuickPick_SelectedIndexChanged);
			this.ddlYearsBefore.SelectedIndexChanged += new System.EventHandler(this.ddlYearsBefore_SelectedIndexChanged);
			this.ddlYearsAfter.SelectedIndexChanged += new System.EventHandler(this.ddlYearsAfter_SelectedIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void ddlYearsBefore_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Int32.Parse throws FormatException on a value that is not a whole number, so the
			// list values must be plain integers.
			UltimateCalendar1.QuickPickYearsBefore = Int32.Parse(ddlYearsBefore.SelectedValue);
		}

		private void ddlYearsAfter_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// No check here relates this count to QuickPickYearsBefore or to the QuickPick switch;
			// each list changes only its own property.
			UltimateCalendar1.QuickPickYearsAfter = Int32.Parse(ddlYearsAfter.SelectedValue);
		}

		private void ddlQuickPick_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Boolean.Parse accepts only True or False, ignoring case, and throws FormatException
			// otherwise.
			UltimateCalendar1.QuickPick = Boolean.Parse(ddlQuickPick.SelectedValue);
		}
	}
}
