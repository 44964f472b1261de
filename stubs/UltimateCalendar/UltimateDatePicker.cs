// Stand-in for the calendar control library that can't be had here: the date picker that the pages use,
// a text box and a picture that open the UltimateCalendar named by CalendarID, beside the picker, in the
// browser; a day picked there is written into the box in DateFormat.
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Karamasoft.WebControls.UltimateCalendar
{
	public class UltimateDatePicker : WebControl, INamingContainer
	{
		readonly TextBox textBox = new TextBox { ID = "text" };
		readonly Image image = new Image { ID = "image", AlternateText = "Calendar",
			ImageUrl = "data:image/svg+xml,<svg xmlns='http://www.w3.org/2000/svg' width='18' height='18'><rect x='1' y='2' width='16' height='15' fill='white' stroke='gray'/><rect x='1' y='2' width='16' height='5' fill='firebrick'/></svg>" };

		public UltimateDatePicker() : base(HtmlTextWriterTag.Span)
		{
			image.Style["cursor"] = "pointer";
			Controls.Add(textBox);
			Controls.Add(image);
		}

		public TextBox DatePickerTextBox { get { return textBox; } }
		public Image DatePickerImage { get { return image; } }

		public string CalendarID { get { return (string)ViewState["CalendarID"]; } set { ViewState["CalendarID"] = value; } }
		public string DateFormat { get { return (string)ViewState["DateFormat"] ?? "MM/dd/yyyy"; } set { ViewState["DateFormat"] = value; } }
		public bool ShowCalendarOnTextClick { get { return (bool)(ViewState["ShowCalendarOnTextClick"] ?? false); } set { ViewState["ShowCalendarOnTextClick"] = value; } }

		protected override void OnPreRender(EventArgs e)
		{
			base.OnPreRender(e);
			UltimateCalendar.RegisterScript(Page);
			UltimateCalendar calendar = NamingContainer.FindControl(CalendarID ?? "") as UltimateCalendar;
			if (calendar == null)
				return;
			calendar.IsPopup = true;
			string open = "UltimateDatePicker_Open('" + textBox.ClientID + "','" + calendar.ClientID + "')";
			textBox.Attributes["data-format"] = DateFormat;
			image.Attributes["onclick"] = open;
			if (ShowCalendarOnTextClick)
				textBox.Attributes["onclick"] = open;
			else
				textBox.Attributes.Remove("onclick");
		}
	}
}
