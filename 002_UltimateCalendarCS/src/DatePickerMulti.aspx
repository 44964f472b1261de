<%@ Page AutoEventWireup="false" ValidateRequest="false" Inherits="UltimateCalendarCS.DatePickerMulti" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Departing and Returning</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Departing and Returning</h3>
        Departing: <uc:UltimateDatePicker id="UltimateDatePicker1" runat="server" CalendarID="UltimateCalendar1" />
        Returning: <uc:UltimateDatePicker id="UltimateDatePicker2" runat="server" CalendarID="UltimateCalendar1" />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" BackColor="White" BorderWidth="1px" />
        <asp:Button id="btnSubmit" runat="server" Text="Submit" /><br />
        <asp:Label id="lblSelection" runat="server" />
    </form>
</body>
</html>
