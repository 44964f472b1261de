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
	///		Summary description for DatePickerFormat.
	/// </summary>
	public class DatePickerFormat : System.Web.UI.Page
	{
		protected Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker UltimateDatePicker1;
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
		protected System.Web.UI.WebControls.DropDownList ddlDateFormat;
	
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
			this.ddlDateFormat.SelectedIndexChanged += new System.EventHandler(this.ddlDateFormat_SelectedIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void ddlDateFormat_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// The text box is cleared first, because text entered in the old format would not
			// parse under the new one.
			UltimateDatePicker1.DatePickerTextBox.Text = "";
			UltimateDatePicker1.DateFormat = ddlDateFormat.SelectedValue;
		}
	}
}
