using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Threading;

namespace UltimateCalendarCS
{
	/// <summary>
	///		Summary description for Culture.
	/// </summary>
	public class Culture : System.Web.UI.Page
	{
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
		protected System.Web.UI.WebControls.TextBox txtSelectedDate;
	
		protected System.Web.UI.WebControls.DropDownList ddlCulture;
	
		private void Page_Load(object sender, System.EventArgs e)
		{
			if (!Page.IsPostBack)
			{
				LoadCultures();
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
			this.ddlCulture.SelectedIndexChanged += new System.EventHandler(this.ddlCulture_SelectedIndexChanged);
			this.UltimateCalendar1.SelectionChanged += new System.EventHandler(this.UltimateCalendar1_SelectionChanged);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		
		/// <summary>
		/// This fills the culture list sorted by English name, with the culture name as each item's
		/// value. Specific cultures that share an English name are listed once, as the last of them. The initial
		/// selection is the server's current culture, and if its name is not found, IndexOf returns
		/// -1 and nothing is selected.
		/// </summary>
		private void LoadCultures()
		{
			System.Collections.SortedList cultureNames = new System.Collections.SortedList();
			
			foreach (CultureInfo cultureInfo in CultureInfo.GetCultures(CultureTypes.SpecificCultures))
			{
				cultureNames[cultureInfo.EnglishName] = cultureInfo.Name;
			}

			foreach (string key in cultureNames.Keys)
			{
				ddlCulture.Items.Add(new ListItem(key, cultureNames[key].ToString()));
			}

			ddlCulture.SelectedIndex = ddlCulture.Items.IndexOf(ddlCulture.Items.FindByText(System.Globalization.CultureInfo.CurrentCulture.EnglishName));
		}
		
		/// <summary>
		/// The culture is not kept between requests, so every handler that formats a date must call
		/// this first.
		/// </summary>
		private void SetCulture()
		{
			Thread.CurrentThread.CurrentCulture = new CultureInfo(ddlCulture.SelectedValue, false);
			Thread.CurrentThread.CurrentUICulture = Thread.CurrentThread.CurrentCulture;
		}

		private void ddlCulture_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			SetCulture();

			// Update selected date
			if (UltimateCalendar1.SelectedDate != DateTime.MinValue)
			{
				txtSelectedDate.Text = UltimateCalendar1.SelectedDate.ToShortDateString();
			}
		}

		private void UltimateCalendar1_SelectionChanged(object sender, System.EventArgs e)
		{
			SetCulture(); 
			txtSelectedDate.Text = UltimateCalendar1.SelectedDate.ToShortDateString();
		}
	}
}
