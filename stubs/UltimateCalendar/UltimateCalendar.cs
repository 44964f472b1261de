// Stand-in for the calendar control library that can't be had here: the calendar that the pages use,
// built on System.Web.UI.WebControls.Calendar, with only the members that the pages call. It draws its
// months on the server, so the month arrows and the quick pick list always reload the page; with
// AutoPostBackOnVisibleMonthChanged off the move raises no VisibleMonthChanged.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Karamasoft.WebControls.UltimateCalendar
{
	public enum RecurringBaseType { Daily, Weekly, Monthly, Yearly }

	public class SpecialDateCollection
	{
		class Entry
		{
			public DateTime Start, End;
			public string Html;
			public TableItemStyle Style;
			public RecurringBaseType Type;
			public int Interval;
		}

		readonly List<Entry> entries = new List<Entry>();

		public void Add(DateTime start, DateTime end, string html, TableItemStyle style, RecurringBaseType type, int interval)
		{
			entries.Add(new Entry { Start = start.Date, End = end.Date, Html = html, Style = style, Type = type, Interval = interval });
		}

		// Applies the style and html of every entry that covers the day.
		internal void Apply(TableCell cell, DateTime day)
		{
			foreach (Entry e in entries)
			{
				if (Covers(e, day))
				{
					cell.ApplyStyle(e.Style);
					cell.Controls.Add(new LiteralControl(e.Html));
				}
			}
		}

		static bool Covers(Entry e, DateTime day)
		{
			if (day < e.Start || (e.End != DateTime.MinValue && day > e.End))
				return false;
			if (e.Interval == 0)
				return day == e.Start;
			int months = (day.Year - e.Start.Year) * 12 + day.Month - e.Start.Month;
			switch (e.Type)
			{
				case RecurringBaseType.Daily:
					return (day - e.Start).Days % e.Interval == 0;
				case RecurringBaseType.Weekly:
					return (day - e.Start).Days % (7 * e.Interval) == 0;
				case RecurringBaseType.Monthly:
					return months % e.Interval == 0 && e.Start.AddMonths(months) == day;
				default:
					return months % 12 == 0 && (months / 12) % e.Interval == 0 && e.Start.AddMonths(months) == day;
			}
		}
	}

	public class UltimateCalendar : System.Web.UI.WebControls.Calendar, IPostBackDataHandler
	{
		static readonly DateTime epoch = new DateTime(2000, 1, 1);
		static string script;
		readonly List<DateTime> disabledDates = new List<DateTime>();
		readonly SpecialDateCollection specialDates = new SpecialDateCollection();
		readonly PlaceHolder header = new PlaceHolder(), footer = new PlaceHolder();

		// Set by an UltimateDatePicker that names this calendar: it is then drawn hidden until the picker opens it.
		internal bool IsPopup;

		public List<DateTime> DisabledDates { get { return disabledDates; } }
		public SpecialDateCollection SpecialDates { get { return specialDates; } }

		[PersistenceMode(PersistenceMode.InnerProperty)]
		public ITemplate HeaderTemplate { get; set; }

		[PersistenceMode(PersistenceMode.InnerProperty)]
		public ITemplate FooterTemplate { get; set; }

		public new DateTime VisibleDate
		{
			// Unlike the base ASP.NET Calendar, whose VisibleDate stays DateTime.MinValue until
			// set, this getter gives TodaysDate in that case.
			get { return base.VisibleDate == DateTime.MinValue ? TodaysDate : base.VisibleDate; }
			set { base.VisibleDate = value; }
		}

		public DateTime MinDate { get { return Get("MinDate", DateTime.MinValue); } set { ViewState["MinDate"] = value; } }
		public bool AutoPostBackOnSelectionChanged { get { return Get("AutoPostBackOnSelectionChanged", true); } set { ViewState["AutoPostBackOnSelectionChanged"] = value; } }
		public bool AutoPostBackOnVisibleMonthChanged { get { return Get("AutoPostBackOnVisibleMonthChanged", true); } set { ViewState["AutoPostBackOnVisibleMonthChanged"] = value; } }
		public int MonthCount { get { return Get("MonthCount", 1); } set { ViewState["MonthCount"] = value; } }
		public int MonthsPerRow { get { return Get("MonthsPerRow", 3); } set { ViewState["MonthsPerRow"] = value; } }
		public int MonthPadding { get { return Get("MonthPadding", 0); } set { ViewState["MonthPadding"] = value; } }
		public int MonthSpacing { get { return Get("MonthSpacing", 0); } set { ViewState["MonthSpacing"] = value; } }
		public bool ShowMultiMonthTitle { get { return Get("ShowMultiMonthTitle", false); } set { ViewState["ShowMultiMonthTitle"] = value; } }
		public bool QuickPick { get { return Get("QuickPick", false); } set { ViewState["QuickPick"] = value; } }
		public int QuickPickYearsBefore { get { return Get("QuickPickYearsBefore", 5); } set { ViewState["QuickPickYearsBefore"] = value; } }
		public int QuickPickYearsAfter { get { return Get("QuickPickYearsAfter", 5); } set { ViewState["QuickPickYearsAfter"] = value; } }
		public bool ShowWeekNumbers { get { return Get("ShowWeekNumbers", false); } set { ViewState["ShowWeekNumbers"] = value; } }

		T Get<T>(string key, T fallback)
		{
			object value = ViewState[key];
			return value == null ? fallback : (T)value;
		}

		static int Days(DateTime date)
		{
			return (date - epoch).Days;
		}

		// The one client script of the stand-in, shared with UltimateDatePicker.
		internal static void RegisterScript(Page page)
		{
			if (script == null)
				using (StreamReader reader = new StreamReader(typeof(UltimateCalendar).Assembly.GetManifestResourceStream("UltimateCalendar.js")))
					script = reader.ReadToEnd();
			page.ClientScript.RegisterClientScriptBlock(typeof(UltimateCalendar), "script", script, true);
		}

		protected override void OnInit(EventArgs e)
		{
			base.OnInit(e);
			EnsureChildControls();
		}

		protected override void CreateChildControls()
		{
			Controls.Clear();
			Controls.Add(header);
			Controls.Add(footer);
			if (HeaderTemplate != null)
				HeaderTemplate.InstantiateIn(header);
			if (FooterTemplate != null)
				FooterTemplate.InstantiateIn(footer);
		}

		protected override void OnPreRender(EventArgs e)
		{
			base.OnPreRender(e);
			Page.ClientScript.GetPostBackEventReference(this, "");
			RegisterScript(Page);
		}

		// Its children's view state can come back without its own, which the base calendar does not expect.
		protected override void LoadViewState(object savedState)
		{
			if (savedState != null)
				base.LoadViewState(savedState);
		}

		protected override void RaisePostBackEvent(string argument)
		{
			if (argument.StartsWith("V"))
			{
				DateTime previous = VisibleDate;
				VisibleDate = epoch.AddDays(int.Parse(argument.Substring(1)));
				if (AutoPostBackOnVisibleMonthChanged)
					OnVisibleMonthChanged(VisibleDate, previous);
				return;
			}
			// A day is "n"; a week or a month is "Rn_count".
			string[] parts = argument.TrimStart('R').Split('_');
			DateTime first = epoch.AddDays(int.Parse(parts[0]));
			SelectedDates.SelectRange(first, first.AddDays(parts.Length > 1 ? int.Parse(parts[1]) - 1 : 0));
			OnSelectionChanged();
		}

		// With AutoPostBackOnSelectionChanged off the browser keeps the selection in a hidden field named
		// after the calendar; the next postback brings it here.
		bool IPostBackDataHandler.LoadPostData(string postDataKey, NameValueCollection postCollection)
		{
			List<DateTime> posted = new List<DateTime>();
			foreach (string day in postCollection[postDataKey].Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
				posted.Add(epoch.AddDays(int.Parse(day)));
			posted.Sort();
			bool changed = posted.Count != SelectedDates.Count;
			for (int i = 0; !changed && i < posted.Count; i++)
				changed = posted[i] != SelectedDates[i];
			if (changed)
			{
				SelectedDates.Clear();
				foreach (DateTime day in posted)
					SelectedDates.Add(day);
			}
			return changed;
		}

		void IPostBackDataHandler.RaisePostDataChangedEvent()
		{
			OnSelectionChanged();
		}

		protected override void Render(HtmlTextWriter writer)
		{
			DateTime first = new DateTime(VisibleDate.Year, VisibleDate.Month, 1);
			int count = Math.Max(MonthCount, 1), perRow = Math.Max(Math.Min(MonthsPerRow, count), 1);
			bool multiTitle = ShowMultiMonthTitle && count > 1;

			if (IsPopup)
				writer.Write("<div id=\"{0}_popup\" style=\"display:none;position:absolute;z-index:9;background:white\">", ClientID);
			AddAttributesToRender(writer);
			writer.AddAttribute(HtmlTextWriterAttribute.Cellspacing, MonthSpacing.ToString());
			writer.RenderBeginTag(HtmlTextWriterTag.Table);
			if (HeaderTemplate != null)
				RenderRow(writer, header, perRow);
			if (multiTitle)
			{
				writer.RenderBeginTag(HtmlTextWriterTag.Tr);
				RenderTitle(writer, first, first.AddMonths(count - 1), true, true, perRow);
				writer.RenderEndTag();
			}
			for (int i = 0; i < count; i++)
			{
				if (i % perRow == 0)
					writer.RenderBeginTag(HtmlTextWriterTag.Tr);
				writer.AddStyleAttribute(HtmlTextWriterStyle.Padding, MonthPadding + "px");
				writer.AddStyleAttribute(HtmlTextWriterStyle.VerticalAlign, "top");
				writer.RenderBeginTag(HtmlTextWriterTag.Td);
				RenderMonth(writer, first.AddMonths(i), !multiTitle && i == 0, !multiTitle && i == count - 1);
				writer.RenderEndTag();
				if (i % perRow == perRow - 1 || i == count - 1)
					writer.RenderEndTag();
			}
			if (FooterTemplate != null)
				RenderRow(writer, footer, perRow);
			writer.RenderEndTag();
			if (!AutoPostBackOnSelectionChanged && !IsPopup)
			{
				List<string> selected = new List<string>();
				foreach (DateTime day in SelectedDates)
					selected.Add(Days(day).ToString());
				writer.Write("<input type=\"hidden\" name=\"{0}\" id=\"{1}_sel\" value=\"{2}\"{3} />", UniqueID, ClientID, string.Join(",", selected),
					SelectionMode == CalendarSelectionMode.Day ? " data-single=\"true\"" : "");
			}
			if (IsPopup)
				writer.Write("</div>");
		}

		static void RenderRow(HtmlTextWriter writer, Control content, int columns)
		{
			writer.RenderBeginTag(HtmlTextWriterTag.Tr);
			writer.AddAttribute(HtmlTextWriterAttribute.Colspan, columns.ToString());
			writer.RenderBeginTag(HtmlTextWriterTag.Td);
			content.RenderControl(writer);
			writer.RenderEndTag();
			writer.RenderEndTag();
		}

		// The title of one month, or of all of them; the arrows and the quick pick list stand in the first.
		void RenderTitle(HtmlTextWriter writer, DateTime from, DateTime to, bool previous, bool next, int columns)
		{
			string text = from == to ? from.ToString("MMMM yyyy") : from.ToString("MMMM yyyy") + " - " + to.ToString("MMMM yyyy");
			if (QuickPick && previous)
			{
				text = "<select onchange=\"__doPostBack('" + UniqueID + "',this.value)\">";
				for (DateTime month = new DateTime(from.Year - QuickPickYearsBefore, 1, 1); month.Year <= from.Year + QuickPickYearsAfter; month = month.AddMonths(1))
					text += "<option value=\"V" + Days(month) + "\"" + (month == from ? " selected=\"selected\"" : "") + ">" + month.ToString("MMMM yyyy") + "</option>";
				text += "</select>";
			}
			if (ShowNextPrevMonth)
				text = (previous ? Link("V" + Days(from.AddMonths(-Math.Max(MonthCount, 1))), PrevMonthText) : "") + " " + text + " " + (next ? Link("V" + Days(to.AddMonths(1)), NextMonthText) : "");
			TableCell cell = new TableCell { Text = text, ColumnSpan = columns, HorizontalAlign = HorizontalAlign.Center };
			cell.ApplyStyle(TitleStyle);
			cell.RenderControl(writer);
		}

		string Link(string argument, string text)
		{
			return "<a href=\"" + Page.ClientScript.GetPostBackClientHyperlink(this, argument) + "\" style=\"color:inherit\">" + text + "</a>";
		}

		void RenderMonth(HtmlTextWriter writer, DateTime month, bool previous, bool next)
		{
			DateTimeFormatInfo format = DateTimeFormatInfo.CurrentInfo;
			DayOfWeek firstDay = FirstDayOfWeek == FirstDayOfWeek.Default ? format.FirstDayOfWeek : (DayOfWeek)FirstDayOfWeek;
			bool weekSelectors = SelectionMode == CalendarSelectionMode.DayWeek || SelectionMode == CalendarSelectionMode.DayWeekMonth;
			int columns = 7 + (weekSelectors ? 1 : 0) + (ShowWeekNumbers ? 1 : 0);
			DateTime day = month.AddDays(-(((int)month.DayOfWeek - (int)firstDay + 7) % 7));

			writer.AddAttribute(HtmlTextWriterAttribute.Cellpadding, CellPadding.ToString());
			writer.AddAttribute(HtmlTextWriterAttribute.Cellspacing, CellSpacing.ToString());
			writer.AddStyleAttribute(HtmlTextWriterStyle.Width, "100%");
			writer.RenderBeginTag(HtmlTextWriterTag.Table);
			if (ShowTitle)
			{
				writer.RenderBeginTag(HtmlTextWriterTag.Tr);
				RenderTitle(writer, month, month, previous, next, columns);
				writer.RenderEndTag();
			}
			if (ShowDayHeader)
			{
				writer.RenderBeginTag(HtmlTextWriterTag.Tr);
				if (weekSelectors)
					RenderCell(writer, SelectorStyle, SelectionMode == CalendarSelectionMode.DayWeekMonth ? Link("R" + Days(month) + "_" + DateTime.DaysInMonth(month.Year, month.Month), SelectMonthText) : "");
				if (ShowWeekNumbers)
					RenderCell(writer, DayHeaderStyle, "");
				for (int i = 0; i < 7; i++)
					RenderCell(writer, DayHeaderStyle, format.GetAbbreviatedDayName((DayOfWeek)(((int)firstDay + i) % 7)));
				writer.RenderEndTag();
			}
			for (int week = 0; week < 6; week++)
			{
				writer.RenderBeginTag(HtmlTextWriterTag.Tr);
				if (weekSelectors)
					RenderCell(writer, SelectorStyle, Link("R" + Days(day) + "_7", SelectWeekText));
				if (ShowWeekNumbers)
					RenderCell(writer, DayHeaderStyle, format.Calendar.GetWeekOfYear(day, format.CalendarWeekRule, firstDay).ToString());
				for (int i = 0; i < 7; i++, day = day.AddDays(1))
					RenderDay(writer, day, month);
				writer.RenderEndTag();
			}
			writer.RenderEndTag();
		}

		static void RenderCell(HtmlTextWriter writer, TableItemStyle style, string html)
		{
			TableCell cell = new TableCell { Text = html, HorizontalAlign = HorizontalAlign.Center };
			cell.ApplyStyle(style);
			cell.RenderControl(writer);
		}

		void RenderDay(HtmlTextWriter writer, DateTime date, DateTime month)
		{
			CalendarDay day = new CalendarDay(date, date.DayOfWeek == DayOfWeek.Saturday || date.DayOfWeek == DayOfWeek.Sunday,
				date == TodaysDate, SelectedDates.Contains(date), date.Month != month.Month, date.Day.ToString());
			day.IsSelectable = SelectionMode != CalendarSelectionMode.None && date >= MinDate && !disabledDates.Contains(date);
			TableCell cell = new TableCell { HorizontalAlign = HorizontalAlign.Center };
			cell.ApplyStyle(DayStyle);
			if (day.IsWeekend)
				cell.ApplyStyle(WeekendDayStyle);
			if (day.IsOtherMonth)
				cell.ApplyStyle(OtherMonthDayStyle);
			if (day.IsToday)
				cell.ApplyStyle(TodayDayStyle);
			LiteralControl number = new LiteralControl(day.DayNumberText);
			cell.Controls.Add(number);
			specialDates.Apply(cell, date);
			if (day.IsSelected)
			{
				cell.BackColor = Color.Silver;
				cell.ApplyStyle(SelectedDayStyle);
			}
			OnDayRender(cell, day);
			if (!day.IsSelectable)
				number.Text = day.DayNumberText;
			else if (IsPopup || !AutoPostBackOnSelectionChanged)
				number.Text = "<a href=\"javascript:void(0)\" onclick=\"UltimateCalendar_Click(this,'" + ClientID + "'," + Days(date) + ")\" style=\"color:inherit\">" + day.DayNumberText + "</a>";
			else
				number.Text = Link(Days(date).ToString(), day.DayNumberText);
			cell.RenderControl(writer);
		}
	}
}
