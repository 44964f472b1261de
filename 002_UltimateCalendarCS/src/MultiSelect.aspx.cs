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
	///		Summary description for MultiSelect.
	/// </summary>
	public class MultiSelect : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.DropDownList ddlAutoPostBack;
		protected System.Web.UI.WebControls.Label lblSelectedDates;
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
			this.UltimateCalendar1.SelectionChanged += new System.EventHandler(this.UltimateCalendar1_SelectionChanged);
			this.ddlAutoPostBack.SelectedIndexChanged += new System.EventHandler(this.ddlAutoPostBack_SelectedIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void UltimateCalendar1_SelectionChanged(object sender, System.EventArgs e)
		{
			// Display the current list of selected dates
			lblSelectedDates.Text = "";
			foreach (DateTime date in UltimateCalendar1.SelectedDates)
			{
				// The fixed "MM/dd/yy" format ignores the culture, and the slashes are replaced by
				// the culture's date separator, so a date shows as 03/07/24 or 03.07.24 depending
				// on the culture.
				lblSelectedDates.Text += date.ToString("MM/dd/yy") + "<br>";
			}
		}

		private void ddlAutoPostBack_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Clear list of selected dates
			lblSelectedDates.Text = "";
			// The selection is cleared when the postback mode changes, so dates picked under the
			// old mode do not carry over.
			UltimateCalendar1.SelectedDates.Clear();

			// Set AutoPostBack value
			UltimateCalendar1.AutoPostBackOnSelectionChanged = Boolean.Parse(ddlAutoPostBack.SelectedValue);
		}
	}
}
