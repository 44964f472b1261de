/*
 * Lets three drop-down lists switch options of a date picker at run time, each handler copying one
 * parsed true/false value onto the picker, its text box or its image.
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
	///		Summary description for DatePickerSingle.
	/// </summary>
	public class DatePickerSingle : System.Web.UI.Page
	{
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
		protected Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker UltimateDatePicker1;
	
		protected System.Web.UI.WebControls.DropDownList ddlShowCalendarOnTextClick;
		protected System.Web.UI.WebControls.DropDownList ddlReadOnly;
		protected System.Web.UI.WebControls.DropDownList ddlImageVisible;
	
		private void Page_Load(object sender, System.EventArgs e)
		{
			// Runs on every request, postbacks included, so the earliest allowed date is always
			// the current server day.
			UltimateCalendar1.MinDate = DateTime.Today;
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
			this.ddlShowCalendarOnTextClick.SelectedIndexChanged += new System.EventHandler(this.ddlShowCalendarOnTextClick_SelectedIndexChanged);
			this.ddlReadOnly.SelectedIndexChanged += new System.EventHandler(this.ddlReadOnly_SelectedIndexChanged);
			this.ddlImageVisible.SelectedIndexChanged += new System.EventHandler(this.ddlImageVisible_SelectedIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void ddlShowCalendarOnTextClick_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Boolean.Parse accepts only "True" or "False" in any case, padded by whitespace; any
			// other list value throws FormatException.
			UltimateDatePicker1.ShowCalendarOnTextClick = Boolean.Parse(ddlShowCalendarOnTextClick.SelectedValue);
		}

		private void ddlReadOnly_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			UltimateDatePicker1.DatePickerTextBox.ReadOnly = Boolean.Parse(ddlReadOnly.SelectedValue);
		}

		private void ddlImageVisible_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// A control with Visible false is not rendered, so the picker shows no image.
			UltimateDatePicker1.DatePickerImage.Visible = Boolean.Parse(ddlImageVisible.SelectedValue);
		}
	}
}
