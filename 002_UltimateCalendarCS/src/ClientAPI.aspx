<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarCS.ClientAPI" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Client API</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Client API</h3>
        Date format: <asp:DropDownList id="ddlDateFormat" runat="server" onchange="UltimateDatePicker_SetDateFormat('UltimateDatePicker1_text', this.value)"><asp:ListItem>MM/dd/yyyy</asp:ListItem><asp:ListItem>dd/MM/yyyy</asp:ListItem><asp:ListItem>yyyy-MM-dd</asp:ListItem><asp:ListItem>dd.MM.yyyy</asp:ListItem></asp:DropDownList><br />
        Date picker: <uc:UltimateDatePicker id="UltimateDatePicker1" runat="server" CalendarID="PickerCalendar" />
        <uc:UltimateCalendar id="PickerCalendar" runat="server" BackColor="White" BorderWidth="1px" /><br />
        Calendar: <uc:UltimateCalendar id="UltimateCalendar1" runat="server" AutoPostBackOnSelectionChanged="False" />
        <asp:Label id="lblClientAPIEvents" runat="server" />
        <script type="text/javascript">
            function logEvent(text) { document.getElementById('lblClientAPIEvents').innerHTML += text + '<br>'; }
            document.getElementById('UltimateDatePicker1_text').addEventListener('change', function () { logEvent('Date picker: ' + this.value); });
            document.getElementById('UltimateCalendar1_sel').addEventListener('change', function (e) { logEvent('Calendar: ' + e.detail.toDateString()); });
        </script>
    </form>
</body>
</html>
