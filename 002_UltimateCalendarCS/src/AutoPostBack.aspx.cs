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
	///		Summary description for AutoPostBack.
	/// </summary>
	public class AutoPostBack : System.Web.UI.Page
	{
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
		protected System.Web.UI.WebControls.DropDownList ddlSelectionChanged;
		protected System.Web.UI.WebControls.DropDownList ddlVisibleMonthChanged;
		protected System.Web.UI.WebControls.Label lblSelection;
	
		private void Page_Load(object sender, System.EventArgs e)
		{
			// On a postback the year label is refilled by whichever handler fires, so it is set
			// here only on the first load.
			if (!Page.IsPostBack)
			{
				SetYearText();
			}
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
			this.UltimateCalendar1.VisibleMonthChanged += new System.Web.UI.WebControls.MonthChangedEventHandler(this.UltimateCalendar1_VisibleMonthChanged);
			this.UltimateCalendar1.SelectionChanged += new System.EventHandler(this.UltimateCalendar1_SelectionChanged);
			this.ddlSelectionChanged.SelectedIndexChanged += new System.EventHandler(this.ddlSelectionChanged_SelectedIndexChanged);
			this.ddlVisibleMonthChanged.SelectedIndexChanged += new System.EventHandler(this.ddlVisibleMonthChanged_SelectedIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion


		/// <summary>
		/// The calendar's header template control holds lblYear, and its text is lost on every
		/// postback, so every handler that can change or re-render the visible month calls this
		/// again. If the template no longer contains lblYear, FindControl returns null and the
		/// assignment throws.
		/// </summary>
		private void SetYearText()
		{
			// The year text box contained within the upper left of the calendar gets wiped out each time
			// the calendar post back. This procedure forces the text to be put back in place.
			Label lblYear = (Label)UltimateCalendar1.Controls[0].FindControl("lblYear");
			lblYear.Text = Convert.ToString(UltimateCalendar1.VisibleDate.Year);
		}
		
		private void UltimateCalendar1_SelectionChanged(object sender, System.EventArgs e)
		{
			lblSelection.Text = "[Server-Side] Selected Date: " + UltimateCalendar1.SelectedDate.ToShortDateString();
			SetYearText();
		}

		private void UltimateCalendar1_VisibleMonthChanged(object sender, System.Web.UI.WebControls.MonthChangedEventArgs e)
		{
			lblSelection.Text = "[Server-Side] Visible Date: " + UltimateCalendar1.VisibleDate.ToShortDateString();
			SetYearText();
		}
		
		public void ibLeftThree_Click(Object sender, ImageClickEventArgs e)
		{
			// AddMonths keeps the day where it can and clamps it to the month's length, so 31 May
			// minus three months gives 28 or 29 February.
			UltimateCalendar1.VisibleDate = UltimateCalendar1.VisibleDate.AddMonths(-3);
			SetYearText();
		}

		public void ibRightThree_Click(Object sender, ImageClickEventArgs e)
		{
			UltimateCalendar1.VisibleDate = UltimateCalendar1.VisibleDate.AddMonths(3);
			SetYearText();
		}

		private void ddlSelectionChanged_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Boolean.Parse accepts only "True" or "False" in any case, so the list item values
			// must be one of these or the handler throws a FormatException.
			UltimateCalendar1.AutoPostBackOnSelectionChanged = Boolean.Parse(ddlSelectionChanged.SelectedValue);
			SetYearText();
		}

		private void ddlVisibleMonthChanged_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			UltimateCalendar1.AutoPostBackOnVisibleMonthChanged = Boolean.Parse(ddlVisibleMonthChanged.SelectedValue);
			SetYearText();
		}
	}
}
