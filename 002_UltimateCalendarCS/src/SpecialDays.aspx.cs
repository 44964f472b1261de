/*
 * Marks holidays and personal events on the calendar control each time the page loads. Page_Load
 * calls one Add method per event. Each method builds a date in the current year, a TableItemStyle
 * with a background colour and an HTML image snippet, then adds them to
 * UltimateCalendar1.SpecialDates along with a recurrence type and a number. The holidays that fall
 * on a weekday rule get their day of the month from the weekday of the first of that month.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace UltimateCalendarCS
{
	/// <summary>
	/// Summary description for SpecialDays.
	/// </summary>
    public class SpecialDays : System.Web.UI.Page
	{
        /// <summary>
        /// Filled in by ASP.NET from the control with this ID in the page markup; every Add method
        /// writes into its SpecialDates collection.
        /// </summary>
        protected Karamasoft.WebControls.UltimateCalendar.UltimateCalendar UltimateCalendar1;

        /// <summary>
        /// Runs on every request, postbacks included, and dates come from DateTime.Today.Year, so
        /// the entries follow the server's current year.
        /// </summary>
        private void Page_Load(object sender, EventArgs e)
		{
            AddNewYearsDay();
            AddPresidentsDay();
            AddMemorialDay();
            AddIndependenceDay();
            AddLaborDay();
            AddThanksgivingDay();
            AddChristmasDay();
            AddBirthday();
            AddBills();
            AddPresentation();
            AddVacation();
		}

		#region Web Form Designer generated code
		/// <summary>
		/// InitializeComponent hooks Page_Load before base.OnInit runs, so the handler is attached
		/// before the Load event fires.
		/// </summary>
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
            this.Load += new System.EventHandler(this.Page_Load);
        }
		#endregion

        private void AddNewYearsDay()
        {
            // Fixed calendar date. DateTime.MinValue is passed as the second date, as in every
            // single-day entry in this file; only AddPresentation passes a real end date.
            DateTime date = new DateTime(DateTime.Today.Year, 1, 1);
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.Pink;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='NewYearsDay.jpg' title='Happy New Year'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Yearly, 1);
        }

        private void AddPresidentsDay()
        {
            DateTime date = new DateTime(DateTime.Today.Year, 2, 1);
            // diff is the first of February's weekday minus Monday, using DayOfWeek values from
            // Sunday = 0 to Saturday = 6, so it runs from -1 to 5.
            int diff = (Convert.ToInt32(date.DayOfWeek) - Convert.ToInt32(DayOfWeek.Monday));
            if (diff > 0)
            {
                // When Feb 1 falls after Monday, the first Monday is 7 - diff days on, and two
                // more weeks are added. For example, Wednesday gives diff 2, so 19 days are added
                // and the result is Feb 20.
                date = date.AddDays(21 - diff);
            }
            else
            {
                // Covers Monday, where 14 days are added and the result is Feb 15, and Sunday,
                // where diff is -1, 15 days are added and the result is Feb 16.
                date = date.AddDays(14 - diff);
            }
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.LightBlue;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='PresidentsDay.jpg' title='Presidents Day'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Monthly, 0);
        }

        private void AddMemorialDay()
        {
            DateTime date = new DateTime(DateTime.Today.Year, 5, 1);
            if (date.DayOfWeek == DayOfWeek.Monday)
            {
                // With May 1 on a Monday, adding 28 gives May 29, the fifth and last Monday.
                date = date.AddDays(28);
            }
            else if (date.DayOfWeek == DayOfWeek.Saturday)
            {
                // Saturday is split out because the general formula would add 23 and land on May
                // 24, a week before the last Monday, which is May 31.
                date = date.AddDays(30);
            }
            else
            {
                // Sunday adds 29 and gives May 30; Tuesday adds 27 and gives May 28; Friday adds
                // 24 and gives May 25. Each case lands on the last Monday of May.
                date = date.AddDays(28 - (Convert.ToInt32(date.DayOfWeek) - Convert.ToInt32(DayOfWeek.Monday)));
            }
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.LightGreen;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='MemorialDay.jpg' title='Memorial Day'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Monthly, 0);
        }

        private void AddIndependenceDay()
        {
            DateTime date = new DateTime(DateTime.Today.Year, 7, 4);
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.DarkBlue;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='IndependenceDay.jpg' title='Independence Day'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Yearly, 1);
        }

        private void AddLaborDay()
        {
            DateTime date = new DateTime(DateTime.Today.Year, 9, 1);
            // Sunday needs only one day. A Monday date is left as it is. Any other weekday moves
            // forward 8 - dow days, so Tuesday adds 6 and the result is Sep 7.
            if (date.DayOfWeek == DayOfWeek.Sunday)
            {
                date = date.AddDays(1);
            }
            else if (date.DayOfWeek != DayOfWeek.Monday)
            {
                date = date.AddDays(7 - (Convert.ToInt32(date.DayOfWeek) - Convert.ToInt32(DayOfWeek.Monday)));
            }
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.DarkGreen;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='LaborDay.jpg' title='Labor Day'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Monthly, 0);
        }

        private void AddThanksgivingDay()
        {
            DateTime date = new DateTime(DateTime.Today.Year, 11, 1);
            // Same scheme as Presidents Day, but it targets Thursday and adds three weeks beyond
            // the first one.
            int diff = (Convert.ToInt32(date.DayOfWeek) - Convert.ToInt32(DayOfWeek.Thursday));
            if (diff > 0)
            {
                // Only Friday and Saturday have diff > 0. Friday adds 27 and gives Nov 28, which
                // is the fourth Thursday of the month.
                date = date.AddDays(28 - diff);
            }
            else
            {
                // Thursday adds 21 and gives Nov 22. Sunday has diff -4, adds 25 and gives Nov 26.
                date = date.AddDays(21 - diff);
            }
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.LightBlue;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='ThanksgivingDay.jpg' title='Thanksgiving Day'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Monthly, 0);
        }

        private void AddChristmasDay()
        {
            DateTime date = new DateTime(DateTime.Today.Year, 12, 25);
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.Red;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='ChristmasDay.jpg' title='Merry Christmas'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Yearly, 1);
        }

        private void AddBirthday()
        {
            DateTime date = new DateTime(DateTime.Today.Year,5, 1);
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.Khaki;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='Birthday.jpg' title='Happy Birthday'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Yearly, 1);
        }

        private void AddBills()
        {
            DateTime date = new DateTime(DateTime.Today.Year, 1, 3);
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.Plum;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='PayBills.jpg' title='Pay Bills'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Weekly, 1);
        }

        private void AddPresentation()
        {
            // This is the only entry in the file that passes both a start date and an end date,
            // Jan 11 through Mar 15. It uses the Daily type with 21.
            DateTime start = new DateTime(DateTime.Today.Year, 1, 11);
            DateTime end = new DateTime(DateTime.Today.Year, 3, 15);
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.LightGray;
            UltimateCalendar1.SpecialDates.Add(start, end, "<div align='right'><img border='0' src='Presentation.jpg' title='Presentation'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Daily, 21);
        }

        private void AddVacation()
        {
            // Two single-day entries cover Feb 16 and Feb 17. They share one style instance and
            // the same image snippet.
            DateTime date = new DateTime(DateTime.Today.Year, 2, 16);
            TableItemStyle style = new TableItemStyle();
            style.BackColor = Color.LightBlue;
            UltimateCalendar1.SpecialDates.Add(date, DateTime.MinValue, "<div align='right'><img border='0' src='Vacation.jpg' title='Vacation'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Monthly, 0);
            UltimateCalendar1.SpecialDates.Add(date.AddDays(1), DateTime.MinValue, "<div align='right'><img border='0' src='Vacation.jpg' title='Vacation'></div>", style, Karamasoft.WebControls.UltimateCalendar.RecurringBaseType.Monthly, 0);
        }
    }
}
