/*
 * Puts a season picture and a month proverb into controls nested in the calendar, both chosen from
 * the month the calendar shows. Page_Load fills them on the first request. The selection-changed
 * and visible-month-changed handlers fill them again after those postbacks, so all three paths go
 * through SetSeasonAndProverb.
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
	///		Summary description for HeaderFooter.
	/// </summary>
	public class HeaderFooter : System.Web.UI.Page
	{
		protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;
	
		private void Page_Load(object sender, System.EventArgs e)
		{
			if (!Page.IsPostBack)
			{
				SetSeasonAndProverb();
			}
		}

		private void UltimateCalendar1_SelectionChanged(object sender, System.EventArgs e)
		{
			SetSeasonAndProverb();
		}

		private void UltimateCalendar1_VisibleMonthChanged(object sender, MonthChangedEventArgs e)
		{
			SetSeasonAndProverb();
		}

		private void SetSeasonAndProverb()
		{
			// When changing months, set the season image and proverb.
			int visibleMonth = UltimateCalendar1.VisibleDate.Month;
			// VisibleDate.Month is always 1 to 12, so SetSeason and SetProverb each match exactly
			// one branch.
			SetSeason(visibleMonth);
			SetProverb(visibleMonth);
		}

		private void SetSeason(int visibleMonth)
		{
			// The image is looked up inside the calendar's first child control; if FindControl
			// finds no "season" control the result is null and setting Src throws.
			HtmlImage seasonImage = (HtmlImage)UltimateCalendar1.Controls[0].FindControl("season");

			// Months go by threes: 12, 1 and 2 are winter, so April (4) falls to the second branch
			// and gets Spring.jpg.
			if (visibleMonth == 12 || visibleMonth == 1 || visibleMonth == 2)
			{
				// Winter
				seasonImage.Src = "Winter.jpg";
			}
			else if (visibleMonth == 3 || visibleMonth == 4 || visibleMonth == 5)
			{
				// Spring
				seasonImage.Src = "Spring.jpg";
			}
			else if (visibleMonth == 6 || visibleMonth == 7 || visibleMonth == 8)
			{
				// Summer
				seasonImage.Src = "Summer.jpg";
			}
			else if (visibleMonth == 9 || visibleMonth == 10 || visibleMonth == 11)
			{
				// Autumn
				seasonImage.Src = "Autumn.jpg";
			}
		}

		private void SetProverb(int visibleMonth)
		{
			// The proverb lives in the calendar's second child control, not the first one that
			// holds the season image.
			HtmlGenericControl proverb = (HtmlGenericControl)UltimateCalendar1.Controls[1].FindControl("proverb");

			if (visibleMonth == 1)
			{
				// InnerHtml is written as markup, so the escaped double quotes appear around the
				// proverb on the page.
				proverb.InnerHtml = "\"A candle lights others and consumes itself.\"";
			}
			else if (visibleMonth == 2)
			{
				proverb.InnerHtml = "\"In every country, dogs bite.\"";
			}		
			else if (visibleMonth == 3)
			{
				proverb.InnerHtml = "\"Travel makes a wise man better, but a fool worse.\"";
			}		
			else if (visibleMonth == 4)
			{
				proverb.InnerHtml = "\"A liar must have a good memory.\"";
			}		
			else if (visibleMonth == 5)
			{
				proverb.InnerHtml = "\"It is good to have some friends in both heaven and hell.\"";
			}		
			else if (visibleMonth == 6)
			{
				proverb.InnerHtml = "\"The longest day must have an end.\"";
			}		
			else if (visibleMonth == 7)
			{
				proverb.InnerHtml = "\"Great businesses turn on a little pin.\"";
			}		
			else if (visibleMonth == 8)
			{
				proverb.InnerHtml = "\"Who knows nothing doubts nothing.\"";
			}		
			else if (visibleMonth == 9)
			{
				proverb.InnerHtml = "\"Never ask pardon before you are accused.\"";
			}		
			else if (visibleMonth == 10)
			{
				proverb.InnerHtml = "\"If you lie upon roses when young, you will lie upon thorns when old.\"";
			}		
			else if (visibleMonth == 11)
			{
				proverb.InnerHtml = "\"Second thoughts are best.\"";
			}		
			else if (visibleMonth == 12)
			{
				proverb.InnerHtml = "\"He that knows little often repeats it.\"";
			}		
		}
		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			// InitializeComponent runs before base.OnInit, so the Load and calendar handlers are
			// attached during Init, before the Load and postback events are raised.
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
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion
	}
}
