/*
 * Exercises the calendar demo pages of the running site through WebPage. Each test loads a page
 * with Site.Get and drives it with postbacks that act like clicks on month links, day links, image
 * buttons and lists. It then checks the returned HTML, the label text or the dictionary of
 * pickable day cells. Expected dates are worked out from the static today and month values, so the
 * assertions follow the day the tests run. ShowMonth, Pick, Choose and PostBack each return a new
 * WebPage, and the tests chain them so each step posts the form of the previous response.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using Xunit;

namespace UltimateCalendarCS.Tests
{
    /// <summary>
    /// Sharing the "site" collection makes xUnit create one Site fixture, and so one server, for
    /// this class and DatePickerTests, and run their tests one after another rather than in
    /// parallel.
    /// </summary>
    [Collection("site")]
    public class CalendarTests
    {
        /// <summary>
        /// Both are read once when the class loads; month is the first day of the current month,
        /// which each page shows until a test moves it.
        /// </summary>
        static readonly DateTime today = DateTime.Today, month = new DateTime(today.Year, today.Month, 1);

        [Fact]
        public void DisabledDaysCannotBePicked()
        {
            // Days holds only cells that carry a pick link, so a disabled day is one whose date is
            // missing from the keys.
            Dictionary<DateTime, string> days = Site.Get("DisabledDays.aspx").Days();
            DateTime[] disabled = { today.AddDays(-5), today.AddDays(5), today.AddDays(6), today.AddDays(15) };
            // Walks every date of the current month; a disabled date that falls in a neighbouring
            // month, such as today minus 5 when today is the 3rd, is never visited and so is not
            // checked.
            for (DateTime day = month; day.Month == month.Month; day = day.AddDays(1))
                Assert.Equal(!disabled.Contains(day), days.ContainsKey(day));
        }

        [Fact]
        public void ServerApiPaintsWeekendsAndPayBills()
        {
            foreach (KeyValuePair<DateTime, string> day in Site.Get("ServerAPI.aspx").Days())
            {
                // Only current-month weekends must be pink: a Saturday from the previous month's
                // tail in the grid must not be.
                bool weekend = day.Key.Month == month.Month && (day.Key.DayOfWeek == DayOfWeek.Saturday || day.Key.DayOfWeek == DayOfWeek.Sunday);
                Assert.Equal(weekend, day.Value.Contains("background-color:Pink"));
                // Pay Bills must appear on the 3rd of every shown month, including the 3rd of a
                // neighbouring month visible in the grid, and on no other day.
                Assert.Equal(day.Key.Day == 3, day.Value.Contains("Pay Bills"));
            }
        }

        /// <summary>
        /// Gives the nth weekday of a month in today's year; when the nth would spill into the next
        /// month it steps back a week, so 5 means the last. Example: if the 1st is a Wednesday, the
        /// first Monday is the 6th and the fifth would be the 34th, which lands in the next month,
        /// so the result is the 27th.
        /// </summary>
        static DateTime Nth(int monthOfYear, DayOfWeek weekday, int nth)
        {
            DateTime day = new DateTime(today.Year, monthOfYear, 1);
            while (day.DayOfWeek != weekday)
                day = day.AddDays(1);
            day = day.AddDays(7 * (nth - 1));
            return day.Month == monthOfYear ? day : day.AddDays(-7);
        }

        [Fact]
        public void SpecialDaysShowEveryEntryOnItsDaysAlone()
        {
            int year = today.Year;
            // Each predicate picks the dates that must carry that title. The fixed-date entries
            // allow later years, so January 1 of next year in December's trailing cells is
            // expected to carry Happy New Year, while the Nth ones match only this year's date.
            // Pay Bills repeats every 7 days from January 3 with no end; Presentation repeats
            // every 21 days from January 11 to March 15, giving January 11, February 1 and
            // February 22.
            var entries = new Dictionary<string, Func<DateTime, bool>>
            {
                ["Happy New Year"] = d => d.Year >= year && d.Month == 1 && d.Day == 1,
                ["Presidents Day"] = d => d == Nth(2, DayOfWeek.Monday, 3),
                ["Memorial Day"] = d => d == Nth(5, DayOfWeek.Monday, 5),
                ["Independence Day"] = d => d.Year >= year && d.Month == 7 && d.Day == 4,
                ["Labor Day"] = d => d == Nth(9, DayOfWeek.Monday, 1),
                ["Thanksgiving Day"] = d => d == Nth(11, DayOfWeek.Thursday, 4),
                ["Merry Christmas"] = d => d.Year >= year && d.Month == 12 && d.Day == 25,
                ["Happy Birthday"] = d => d.Year >= year && d.Month == 5 && d.Day == 1,
                ["Pay Bills"] = d => d >= new DateTime(year, 1, 3) && (d - new DateTime(year, 1, 3)).Days % 7 == 0,
                ["Presentation"] = d => d >= new DateTime(year, 1, 11) && d <= new DateTime(year, 3, 15) && (d - new DateTime(year, 1, 11)).Days % 21 == 0,
                ["Vacation"] = d => d == new DateTime(year, 2, 16) || d == new DateTime(year, 2, 17),
            };
            WebPage page = Site.Get("SpecialDays.aspx");
            // Shows each month of this year in turn, each by a postback from the first page, since
            // ShowMonth is called on page rather than on the last response.
            for (int shown = 1; shown <= 12; shown++)
            {
                Dictionary<DateTime, string> days = page.ShowMonth(new DateTime(year, shown, 1)).Days();
                foreach (var entry in entries)
                    Assert.Equal(days.Keys.Where(entry.Value), days.Keys.Where(d => days[d].Contains("title='" + entry.Key + "'")));
            }
        }

        [Theory]
        [InlineData(3, "Spring.jpg", "\"Travel makes a wise man better, but a fool worse.\"")]
        [InlineData(6, "Summer.jpg", "\"The longest day must have an end.\"")]
        [InlineData(9, "Autumn.jpg", "\"Never ask pardon before you are accused.\"")]
        [InlineData(12, "Winter.jpg", "\"He that knows little often repeats it.\"")]
        public void HeaderFooterFollowsTheMonth(int shown, string season, string proverb)
        {
            // The header image and the footer proverb must follow the shown month.
            WebPage page = Site.Get("HeaderFooter.aspx").ShowMonth(new DateTime(today.Year, shown, 1));
            Assert.Contains("src=\"" + season + "\"", page.Html);
            Assert.Equal(proverb, page.Text("proverb"));
            // shown % 12 + 1 moves to the next month, wrapping 12 to January of the same year, and
            // then the 10th of the shown month is picked; the image must still name the shown
            // month's season.
            page = page.ShowMonth(new DateTime(today.Year, shown % 12 + 1, 1)).Pick(new DateTime(today.Year, shown, 10));
            Assert.Contains("src=\"" + season + "\"", page.Html);
        }

        [Fact]
        public void AutoPostBackMovesThreeMonthsAndReportsEvents()
        {
            WebPage page = Site.Get("AutoPostBack.aspx");
            Assert.Equal(today.Year.ToString(), page.Text("lblYear"));
            // Posting ibRightThree.x and .y imitates a click on that image button at (4,4), which
            // moves the calendar three months ahead.
            page = page.PostBack("", "", "ibRightThree.x", "4", "ibRightThree.y", "4");
            Assert.Contains(month.AddMonths(3).ToString("MMMM yyyy"), page.Html);
            Assert.Equal(month.AddMonths(3).Year.ToString(), page.Text("lblYear"));
            // Moves back three months to the current month, then shows the next month through the
            // calendar's own V argument; the label reports it as an invariant M/d/yyyy date.
            page = page.PostBack("", "", "ibLeftThree.x", "4", "ibLeftThree.y", "4").ShowMonth(month.AddMonths(1));
            Assert.Equal("[Server-Side] Visible Date: " + month.AddMonths(1).ToString("M/d/yyyy", CultureInfo.InvariantCulture), page.Text("lblSelection"));
            page = page.Pick(today);
            Assert.Equal("[Server-Side] Selected Date: " + today.ToString("M/d/yyyy", CultureInfo.InvariantCulture), page.Text("lblSelection"));

            // With ddlVisibleMonthChanged off, moving the month still redraws it but raises no
            // event, so the label keeps the earlier selection text.
            page = page.Choose("ddlVisibleMonthChanged", "False").ShowMonth(month.AddMonths(2));
            Assert.Contains(month.AddMonths(2).ToString("MMMM yyyy"), page.Html);
            Assert.StartsWith("[Server-Side] Selected Date", page.Text("lblSelection"));
            page = page.Choose("ddlSelectionChanged", "False");
            // With selection postbacks off, today's day number stays in the calendar's hidden
            // field marked single-day, and today's cell no longer posts back.
            Assert.Contains("id=\"UltimateCalendar1_sel\" value=\"" + WebPage.Days(today) + "\" data-single", page.Html);
            Assert.DoesNotContain("__doPostBack('UltimateCalendar1','" + WebPage.Days(today) + "')", page.Html);
            // Posts tomorrow's number in that hidden field along with a left-three click. The
            // selection change is reported, and the view moves from two months ahead to one month
            // back, whose year the label then shows.
            page = page.PostBack("", "", "UltimateCalendar1", WebPage.Days(today.AddDays(1)).ToString(), "ibLeftThree.x", "1", "ibLeftThree.y", "1");
            Assert.Equal("[Server-Side] Selected Date: " + today.AddDays(1).ToString("M/d/yyyy", CultureInfo.InvariantCulture), page.Text("lblSelection"));
            Assert.Equal(month.AddMonths(-1).Year.ToString(), page.Text("lblYear"));
        }

        [Fact]
        public void CultureFormatsThePickedDay()
        {
            WebPage page = Site.Get("Culture.aspx");
            Assert.Contains("<option selected=\"selected\" value=\"en-US\">English (United States)</option>", page.Html);
            // Choosing de-DE and then picking today must write the date in dd.MM.yyyy form into
            // the text box.
            page = page.Choose("ddlCulture", "de-DE").Pick(today);
            Assert.Equal(today.ToString("dd.MM.yyyy"), page.Value("txtSelectedDate"));
            // Switching back rewrites the same picked date; the invariant culture keeps the
            // slashes, which the current culture could otherwise replace.
            page = page.Choose("ddlCulture", "en-US");
            Assert.Equal(today.ToString("M/d/yyyy", CultureInfo.InvariantCulture), page.Value("txtSelectedDate"));
        }

        [Fact]
        public void MultiSelectListsTheDatesPickedInTheBrowser()
        {
            // The argument R<day number>_7 selects seven days starting on the 1st, each listed in
            // the label with a <br>.
            WebPage page = Site.Get("MultiSelect.aspx").PostBack("UltimateCalendar1", "R" + WebPage.Days(month) + "_7");
            Assert.Equal(7, Regex.Matches(page.Text("lblSelectedDates"), "<br>").Count);
            page = page.Choose("ddlAutoPostBack", "False");
            // Turning auto postback off must leave the label empty.
            Assert.Equal("", page.Text("lblSelectedDates"));
            string picked = WebPage.Days(month.AddDays(1)) + "," + WebPage.Days(month.AddDays(8));
            // Moves to the next month while the hidden field named UltimateCalendar1 carries the
            // 2nd and the 9th as picked in the browser; the label must list both, in order, as
            // MM/dd/yy.
            page = page.PostBack("UltimateCalendar1", "V" + WebPage.Days(month.AddMonths(1)), "UltimateCalendar1", picked);
            Assert.Equal(month.AddDays(1).ToString("MM/dd/yy", CultureInfo.InvariantCulture) + "<br>" + month.AddDays(8).ToString("MM/dd/yy", CultureInfo.InvariantCulture) + "<br>", page.Text("lblSelectedDates"));
        }

        [Fact]
        public void MultiMonthFollowsEachList()
        {
            WebPage page = Site.Get("MultiMonth.aspx").Choose("ddlMonthCount", "4");
            // Four months give a range title running from this month to three months on.
            Assert.Contains(month.ToString("MMMM yyyy") + " - " + month.AddMonths(3).ToString("MMMM yyyy"), page.Html);
            page = page.Choose("ddlMonthsPerRow", "2").Choose("ddlMonthPadding", "10").Choose("ddlMonthSpacing", "10");
            // Two per row with 10 px padding gives four month cells with that padding and an outer
            // table with cellspacing 10; the title row spans the two columns.
            Assert.Equal(4, Regex.Matches(page.Html, "padding:10px").Count);
            Assert.Contains("<table id=\"UltimateCalendar1\" cellspacing=\"10\">", page.Html);
            Assert.Contains("<td align=\"center\" colspan=\"2\">", page.Html);
            // The previous link moves back by the whole month count, four months, not one.
            Assert.Contains("__doPostBack('UltimateCalendar1','V" + WebPage.Days(month.AddMonths(-4)) + "')", page.Html);
            page = page.Choose("ddlShowMultiMonthTitle", "False");
            Assert.DoesNotContain(" - ", page.Html);
            // Without the range title each month has its own title, and the last one carries the
            // next link after its name.
            Assert.Contains("> " + month.AddMonths(3).ToString("MMMM yyyy") + " <a", page.Html);
        }

        [Fact]
        public void QuickPickJumpsToTheChosenMonth()
        {
            WebPage page = Site.Get("QuickPick.aspx");
            // By default the list covers five years before and five after the shown year: 11 years
            // of 12 months.
            Assert.Equal(11 * 12, Regex.Matches(page.Html, "<option value=\"V").Count);
            DateTime chosen = new DateTime(today.Year + 2, 3, 1);
            // Jumps to March two years on, then narrows the window to one year before and two
            // after. It then runs from January of chosen.Year - 1 to December of chosen.Year + 2,
            // which is 4 years or 48 options.
            page = page.PostBack("UltimateCalendar1", "V" + WebPage.Days(chosen)).Choose("ddlYearsBefore", "1").Choose("ddlYearsAfter", "2");
            Assert.Contains("<option value=\"V" + WebPage.Days(chosen) + "\" selected=\"selected\">March " + chosen.Year, page.Html);
            Assert.Contains("<option value=\"V" + WebPage.Days(new DateTime(chosen.Year - 1, 1, 1)) + "\">", page.Html);
            Assert.Equal(4 * 12, Regex.Matches(page.Html, "<option value=\"V").Count);
            // Turning QuickPick off removes the list.
            Assert.DoesNotContain("<option value=\"V", page.Choose("ddlQuickPick", "False").Html);
        }

        [Fact]
        public void WeekNumbersCanBeTurnedOff()
        {
            WebPage page = Site.Get("WeekNumbers.aspx");
            // The Sunday on or before the 1st, where the first grid row starts when the week
            // begins on Sunday.
            DateTime first = month.AddDays(-(int)month.DayOfWeek);
            System.Globalization.Calendar calendar = CultureInfo.GetCultureInfo("en-US").Calendar;
            for (int week = 0; week < 6; week++)
                Assert.Contains("<td align=\"center\">" + calendar.GetWeekOfYear(first.AddDays(7 * week), CalendarWeekRule.FirstDay, DayOfWeek.Sunday) + "</td>", page.Html);
            // With week numbers off, no centred cell may hold digits alone.
            Assert.DoesNotMatch("<td align=\"center\">\\d+</td>", page.Choose("ddlShowWeekNumbers", "False").Html);
        }

        [Fact]
        public void FilterTransitionShowsTheDeclaredCalendar()
        {
            WebPage page = Site.Get("FilterTransition.aspx");
            Assert.Contains("#UltimateCalendar1 { animation: fade", page.Html);
            Assert.Contains("background-color:#003399", page.Html);
            // Six weeks of seven days: every cell, neighbouring months included, must be pickable.
            Assert.Equal(42, page.Days().Count);
        }
    }
}
