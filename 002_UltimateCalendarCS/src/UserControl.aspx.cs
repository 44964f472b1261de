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
	/// Summary description for UserControl.
	/// </summary>
    public class UserControl : System.Web.UI.Page
	{
        protected System.Web.UI.WebControls.Button btnSubmit;
        protected System.Web.UI.WebControls.Label lblSelection;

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
            this.btnSubmit.Click += new System.EventHandler(this.btnSubmit_Click);
            this.Load += new System.EventHandler(this.Page_Load);

        }
		#endregion
        private void btnSubmit_Click(object sender, EventArgs e)
        {
            // Both pickers are reached through the first child control of each user control. If a
            // control ID or the child layout changes, FindControl returns null and this line
            // throws.
            string start = ((Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker)this.FindControl("UltimateCalendarUser1").Controls[0].FindControl("UltimateDatePicker1")).DatePickerTextBox.Text;
            string end = ((Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker)this.FindControl("UltimateCalendarUser2").Controls[0].FindControl("UltimateDatePicker1")).DatePickerTextBox.Text;
            // The label renders its Text as HTML, so the typed dates are encoded while the literal
            // <br> still breaks the line.
            lblSelection.Text = "StartDate: " + HttpUtility.HtmlEncode(start) + "<br>EndDate: " + HttpUtility.HtmlEncode(end);
        }
	}
}
