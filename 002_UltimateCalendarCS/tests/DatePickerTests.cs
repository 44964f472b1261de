/*
 * Checks the date picker pages, the client API page, a user control and a data grid through
 * WebPage postbacks, asserting on tags, form values and label text. Tag pulls out one element's
 * opening tag by id, and Command finds the postback target of a grid row's link, so each step can
 * act on what the last response drew.
 */
using System;
using System.Text.RegularExpressions;
using Xunit;

namespace UltimateCalendarCS.Tests
{
    [Collection("site")]
    public class DatePickerTests
    {
        /// <summary>
        /// The posted name of the picker's text box, with $ between naming levels; its client id
        /// uses _ instead, as in UltimateDatePicker1_text.
        /// </summary>
        const string Box = "UltimateDatePicker1$text";

        static string Tag(WebPage page, string id)
        {
            // Gives the whole opening tag of the element with that id, or an empty string when
            // there is none, which the hidden-image check relies on.
            return Regex.Match(page.Html, "<[^>]* id=\"" + id + "\"[^>]*>").Value;
        }

        [Fact]
        public void DatePickerSingleOpensItsCalendarAndFollowsItsLists()
        {
            WebPage page = Site.Get("DatePickerSingle.aspx");
            Assert.Contains("<div id=\"UltimateCalendar1_popup\" style=\"display:none", page.Html);
            // The open call sits in the image's attribute, so its quotes come HTML-encoded as
            // &#39;.
            Assert.Contains("UltimateDatePicker_Open(&#39;UltimateDatePicker1_text&#39;,&#39;UltimateCalendar1&#39;)", Tag(page, "UltimateDatePicker1_image"));
            Assert.DoesNotContain("onclick", Tag(page, "UltimateDatePicker1_text"));
            // Yesterday must not be pickable and today must be.
            Assert.DoesNotContain(DateTime.Today.AddDays(-1), page.Days().Keys);
            Assert.Contains(DateTime.Today, page.Days().Keys);

            // Each list change posts back separately; after all three, clicking the text opens the
            // calendar, the box is read-only and the image is gone.
            page = page.Choose("ddlShowCalendarOnTextClick", "True").Choose("ddlReadOnly", "True").Choose("ddlImageVisible", "False");
            Assert.Contains("onclick=\"UltimateDatePicker_Open", Tag(page, "UltimateDatePicker1_text"));
            Assert.Contains("readonly=\"ReadOnly\"", Tag(page, "UltimateDatePicker1_text"));
            Assert.Equal("", Tag(page, "UltimateDatePicker1_image"));
        }

        [Fact]
        public void DatePickerFormatClearsTheBox()
        {
            // Fills the box and changes the format in the same request, with the list as event
            // target; the box must come back empty and carry the new format.
            WebPage page = Site.Get("DatePickerFormat.aspx").PostBack("ddlDateFormat", "", Box, "12/24/2026", "ddlDateFormat", "yyyy-MM-dd");
            Assert.Equal("", page.Value(Box));
            Assert.Contains("data-format=\"yyyy-MM-dd\"", Tag(page, "UltimateDatePicker1_text"));
        }

        [Fact]
        public void DatePickerMultiShowsBothDatesEncoded()
        {
            WebPage page = Site.Get("DatePickerMulti.aspx");
            // Both pickers must open the same calendar, UltimateCalendar1.
            Assert.Equal(2, Regex.Matches(page.Html, "UltimateDatePicker_Open\\([^)]*&#39;UltimateCalendar1&#39;\\)").Count);
            // Posts a plain date and a raw <b> with the Submit button; the label must show the
            // second one encoded.
            page = page.PostBack("", "", Box, "12/24/2026", "UltimateDatePicker2$text", "<b>", "btnSubmit", "Submit");
            Assert.Equal("Departing: 12/24/2026<br>Returning: &lt;b&gt;", page.Text("lblSelection"));
        }

        [Fact]
        public void ClientApiHostsAPickerAndACalendar()
        {
            WebPage page = Site.Get("ClientAPI.aspx");
            Assert.Contains("UltimateDatePicker_SetDateFormat(&#39;UltimateDatePicker1_text&#39;, this.value)", Tag(page, "ddlDateFormat"));
            Assert.Contains("<input type=\"hidden\" name=\"UltimateCalendar1\" id=\"UltimateCalendar1_sel\"", page.Html);
            Assert.Contains("<div id=\"PickerCalendar_popup\"", page.Html);
        }

        [Fact]
        public void UserControlShowsBothDatesEncoded()
        {
            WebPage page = Site.Get("UserControl.aspx").PostBack("", "", "UltimateCalendarUser1$" + Box, "01/02/2027", "UltimateCalendarUser2$" + Box, "a&b", "btnSubmit", "Submit");
            Assert.Equal("StartDate: 01/02/2027<br>EndDate: a&amp;b", page.Text("lblSelection"));
        }

        // The target of a row's command link, as the grid names it.
        static string Command(WebPage page, int row, string text)
        {
            // Captures the target in the first group, such as DataGrid1$ctl01$ctl00 for row 1. The
            // single digit after ctl0 limits row to 1 through 9, and a link that is not on the
            // page gives an empty string.
            return Regex.Match(page.Html, "__doPostBack\\(&#39;(DataGrid1\\$ctl0" + row + "\\$ctl\\d+)&#39;,&#39;&#39;\\)\">" + text + "<").Groups[1].Value;
        }

        [Fact]
        public void DataGridEditsUpdatesCancelsAndDeletes()
        {
            WebPage page = Site.Get("DataGrid.aspx");
            // Each Command call reads the link from the current page, since the row's links change
            // with the grid's mode.
            page = page.PostBack(Command(page, 1, "Edit"));
            Assert.Equal("Nancy", page.Value("DataGrid1$ctl01$txtFirstName"));
            Assert.Equal("12/08/1968", page.Value("DataGrid1$ctl01$" + Box));
            // Updates the first row with markup in the first name; the status must show it
            // encoded, and the grid must leave edit mode.
            page = page.PostBack(Command(page, 1, "Update"), "", "DataGrid1$ctl01$txtFirstName", "<b>Nan");
            Assert.Equal("Item would be updated to \"&lt;b&gt;Nan Davolio 12/08/1968\" if the data source wasn't read-only.", page.Text("lblStatus"));
            Assert.DoesNotContain("txtFirstName", page.Html);

            page = page.PostBack(Command(page, 2, "Edit"));
            // Deleting a row that is in edit mode is reported, and that response is dropped, so
            // the next step cancels the edit on the earlier page.
            Assert.Equal("\"Andrew Fuller 02/19/1972\" would be deleted if the data source wasn't read-only.", page.PostBack(Command(page, 2, "Delete")).Text("lblStatus"));
            page = page.PostBack(Command(page, 2, "Cancel"));
            Assert.DoesNotContain("txtFirstName", page.Html);
            // Deleting a row outside edit mode reports the third row.
            page = page.PostBack(Command(page, 3, "Delete"));
            Assert.Equal("\"Janet Leverling 08/30/1983\" would be deleted if the data source wasn't read-only.", page.Text("lblStatus"));
        }
    }
}
