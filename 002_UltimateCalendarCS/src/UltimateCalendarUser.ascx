<%@ Control %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<br />
<uc:UltimateDatePicker id="UltimateDatePicker1" runat="server" CalendarID="UltimateCalendar1" />
<uc:UltimateCalendar id="UltimateCalendar1" runat="server" BackColor="White" BorderWidth="1px" />
