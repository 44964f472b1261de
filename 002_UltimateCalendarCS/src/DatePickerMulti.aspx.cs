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
	///		Summary description for DatePickerMulti.
	/// </summary>
	public class DatePickerMulti : System.Web.UI.Page
	{
		protected Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker UltimateDatePicker1;
		protected Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker UltimateDatePicker2;
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
		protected System.Web.UI.WebControls.TextBox txtFrom;
		protected System.Web.UI.WebControls.TextBox txtTo;
		protected System.Web.UI.WebControls.Button btnSubmit;
		protected System.Web.UI.WebControls.Label lblSelection;
	
		private void Page_Load(object sender, System.EventArgs e)
		{
			// MinDate is set on every request, not only the first, so dates before today stay
			// blocked after a postback.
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
			this.btnSubmit.Click += new System.EventHandler(this.btnSubmit_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void btnSubmit_Click(object sender, System.EventArgs e)
		{
			// The values are taken as typed, with no parsing and no check that the return date
			// comes after the departure date. They are encoded because they go into the label as
			// HTML.
			string departing = UltimateDatePicker1.DatePickerTextBox.Text;
			string returning = UltimateDatePicker2.DatePickerTextBox.Text;
			lblSelection.Text = "Departing: " + HttpUtility.HtmlEncode(departing) + "<br>" +
								"Returning: " + HttpUtility.HtmlEncode(returning);
		}
	}
}
