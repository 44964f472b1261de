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
	/// Summary description for WeekNumbers.
	/// </summary>
    public class WeekNumbers : System.Web.UI.Page
	{
        protected System.Web.UI.WebControls.DropDownList ddlShowWeekNumbers;
        protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;

        private void Page_Load(object sender, EventArgs e)
		{
            
		}

		#region Web Form Designer generated code
		protected override void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.ddlShowWeekNumbers.SelectedIndexChanged += new System.EventHandler(this.ddlShowWeekNumbers_SelectedIndexChanged);
            this.Load += new System.EventHandler(this.Page_Load);

        }
		#endregion

        private void ddlShowWeekNumbers_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            // Boolean.Parse throws FormatException unless the selected value is "True" or "False",
            // in any letter case. The list item values must stay in that form.
            UltimateCalendar1.ShowWeekNumbers = Boolean.Parse(ddlShowWeekNumbers.SelectedValue);
        }
	}
}
