/*
 * Lets drop-down lists change how many months the calendar shows and how they are laid out, each
 * list's change handler parsing its value and setting one calendar property. Page_Load does
 * nothing, so the layout changes only when a list's selection changes on a postback.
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
	///		Summary description for MultiMonth.
	/// </summary>
	public class MultiMonth : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.DropDownList ddlMonthCount;
		protected System.Web.UI.WebControls.DropDownList ddlMonthsPerRow;
		protected System.Web.UI.WebControls.DropDownList ddlMonthPadding;
		protected System.Web.UI.WebControls.DropDownList ddlMonthSpacing;
		protected System.Web.UI.WebControls.DropDownList ddlShowMultiMonthTitle;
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
			this.ddlMonthCount.SelectedIndexChanged += new System.EventHandler(this.ddlMonthCount_SelectedIndexChanged);
			this.ddlMonthsPerRow.SelectedIndexChanged += new System.EventHandler(this.ddlMonthsPerRow_SelectedIndexChanged);
			this.ddlMonthPadding.SelectedIndexChanged += new System.EventHandler(this.ddlMonthPadding_SelectedIndexChanged);
			this.ddlMonthSpacing.SelectedIndexChanged += new System.EventHandler(this.ddlMonthSpacing_SelectedIndexChanged);
			this.ddlShowMultiMonthTitle.SelectedIndexChanged += new System.EventHandler(this.ddlShowMultiMonthTitle_SelectedIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void ddlMonthCount_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Int32.Parse throws FormatException if a list value is not a whole number, and
			// OverflowException if it is outside the Int32 range.
			UltimateCalendar1.MonthCount =  Int32.Parse(ddlMonthCount.SelectedValue);
		}

		private void ddlMonthPadding_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			UltimateCalendar1.MonthPadding = Int32.Parse(ddlMonthPadding.SelectedValue);		
		}

		private void ddlMonthSpacing_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			UltimateCalendar1.MonthSpacing =  Int32.Parse(ddlMonthSpacing.SelectedValue);		
		}

		private void ddlMonthsPerRow_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Each handler sets only its own property, so MonthCount and MonthsPerRow are changed
			// independently and no check here ties one to the other.
			UltimateCalendar1.MonthsPerRow = Int32.Parse(ddlMonthsPerRow.SelectedValue);		
		}

		private void ddlShowMultiMonthTitle_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Boolean.Parse throws FormatException for values other than True or False.
			UltimateCalendar1.ShowMultiMonthTitle =  Boolean.Parse(ddlShowMultiMonthTitle.SelectedValue);
		}
	}
}
