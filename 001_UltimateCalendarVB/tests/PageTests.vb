Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Joining the "site" collection makes these tests share the one Site fixture that SiteCollection
''' declares, so the server starts once for the whole class and xUnit runs these tests one after
''' another rather than in parallel.
''' </summary>
<Collection("site")>
Public Class PageTests
    ''' <summary>
    ''' today and month are read once, when the class loads, so every test measures its offsets from
    ''' the same day and from the first of that day's month.
    ''' </summary>
    Private Shared ReadOnly today As Date = Date.Today
    Private Shared ReadOnly month As New Date(today.Year, today.Month, 1)

    <Fact>
    Public Sub DisabledDaysCannotBePicked()
        ' Days keys the calendar's pickable cells by their date, so a day is pickable exactly when
        ' it is a key.
        Dim days As Dictionary(Of Date, String) = Site.Get("DisabledDays.aspx").Days()
        Dim disabled As Date() = {today.AddDays(-5), today.AddDays(5), today.AddDays(6), today.AddDays(15)}
        Dim day As Date = month
        ' The loop walks from the first to the last day of the month. Disabled dates that fall in
        ' another month are never checked.
        While day.Month = month.Month
            Assert.Equal(Not disabled.Contains(day), days.ContainsKey(day))
            day = day.AddDays(1)
        End While
    End Sub

    ''' <summary>
    ''' Each row names a month, the season image its header should show, and the proverb its footer
    ''' should show.
    ''' </summary>
    <Theory>
    <InlineData(1, "Winter.jpg", """A candle lights others and consumes itself.""")>
    <InlineData(4, "Spring.jpg", """A liar must have a good memory.""")>
    <InlineData(7, "Summer.jpg", """Great businesses turn on a little pin.""")>
    <InlineData(10, "Autumn.jpg", """If you lie upon roses when young, you will lie upon thorns when old.""")>
    Public Sub HeaderFooterFollowsTheMonth(shown As Integer, season As String, proverb As String)
        Dim page As WebPage = Site.Get("HeaderFooter.aspx").ShowMonth(New Date(today.Year, shown, 1))
        Assert.Contains("src=""" & season & """", page.Html)
        Assert.Equal(proverb, page.Text("proverb"))
    End Sub

    <Fact>
    Public Sub MultiSelectListsTheDatesPickedInTheBrowser()
        ' The argument is "R", the first day's number since the epoch, an underscore and the
        ' month's length. The label should then list one line per day.
        Dim page As WebPage = Site.Get("MultiSelect.aspx").PostBack("UltimateCalendar1", "R" & WebPage.Days(month) & "_" & Date.DaysInMonth(month.Year, month.Month))
        Assert.Equal(Date.DaysInMonth(month.Year, month.Month), Regex.Matches(page.Text("lblSelectedDates"), "<br>").Count)
        ' Turning auto postback off is expected to leave the label empty.
        page = page.Choose("ddlAutoPostBack", "False")
        Assert.Equal("", page.Text("lblSelectedDates"))
        ' The target moves the view to the next month, while the posted UltimateCalendar1 field
        ' carries the third and fifth days as comma-separated day numbers. Only those two should
        ' be listed.
        page = page.PostBack("UltimateCalendar1", "V" & WebPage.Days(month.AddMonths(1)), "UltimateCalendar1", WebPage.Days(month.AddDays(2)) & "," & WebPage.Days(month.AddDays(4)))
        Assert.Equal(month.AddDays(2).ToString("MM/dd/yy", CultureInfo.InvariantCulture) & "<br>" & month.AddDays(4).ToString("MM/dd/yy", CultureInfo.InvariantCulture) & "<br>", page.Text("lblSelectedDates"))
    End Sub

    <Fact>
    Public Sub MultiMonthFollowsEachList()
        ' Each Choose posts the page back and returns the new page, so the four lists change in
        ' order, each on top of the previous one.
        Dim page As WebPage = Site.Get("MultiMonth.aspx").Choose("ddlMonthCount", "2").Choose("ddlMonthsPerRow", "1").Choose("ddlMonthPadding", "0").Choose("ddlMonthSpacing", "10")
        ' No culture is passed here, so the month names follow the test process's current culture.
        Assert.Contains(month.ToString("MMMM yyyy") & " - " & month.AddMonths(1).ToString("MMMM yyyy"), page.Html)
        ' With two months shown and padding 0, one "padding:0px" is expected per month.
        Assert.Equal(2, Regex.Matches(page.Html, "padding:0px").Count)
        Assert.Contains("<table id=""UltimateCalendar1"" cellspacing=""10"">", page.Html)
        Assert.Contains("<td align=""center"" colspan=""1"">", page.Html)
        Assert.DoesNotContain(" - ", page.Choose("ddlShowMultiMonthTitle", "False").Html)
    End Sub

    <Fact>
    Public Sub QuickPickJumpsToTheChosenMonth()
        Dim chosen As New Date(today.Year - 3, 7, 1)
        Dim page As WebPage = Site.Get("QuickPick.aspx").PostBack("UltimateCalendar1", "V" & WebPage.Days(chosen)).Choose("ddlYearsBefore", "2").Choose("ddlYearsAfter", "1")
        Assert.Contains("<option value=""V" & WebPage.Days(chosen) & """ selected=""selected"">July " & chosen.Year, page.Html)
        ' The count is four years of twelve months, which matches two years before and one year
        ' after the shown year.
        Assert.Equal(4 * 12, Regex.Matches(page.Html, "<option value=""V").Count)
        Assert.DoesNotContain("<option value=""V", page.Choose("ddlQuickPick", "False").Html)
    End Sub

    <Fact>
    Public Sub FilterTransitionShowsTheDeclaredCalendar()
        Dim page As WebPage = Site.Get("FilterTransition.aspx")
        Assert.Contains("#UltimateCalendar1 { animation: fade", page.Html)
        Assert.Contains("background-color:#003399", page.Html)
        ' 42 pickable cells make six full weeks of seven days.
        Assert.Equal(42, page.Days().Count)
    End Sub

    <Fact>
    Public Sub DatePickerSingleOpensItsCalendarAndFollowsItsLists()
        Dim page As WebPage = Site.Get("DatePickerSingle.aspx")
        Assert.Contains("<div id=""UltimateCalendar1_popup"" style=""display:none", page.Html)
        Assert.Contains("UltimateDatePicker_Open(", page.Tag("UltimateDatePicker1_image"))
        ' The day before today must not be pickable, while today must be.
        Assert.DoesNotContain(today.AddDays(-1), page.Days().Keys)
        Assert.Contains(today, page.Days().Keys)
        page = page.Choose("ddlShowCalendarOnTextClick", "True").Choose("ddlReadOnly", "True").Choose("ddlImageVisible", "False")
        Assert.Contains("onclick=""UltimateDatePicker_Open", page.Tag("UltimateDatePicker1_text"))
        Assert.Contains("readonly=""ReadOnly""", page.Tag("UltimateDatePicker1_text"))
        ' With the image hidden, no tag has that id, so Tag returns an empty string.
        Assert.Equal("", page.Tag("UltimateDatePicker1_image"))
    End Sub
End Class
