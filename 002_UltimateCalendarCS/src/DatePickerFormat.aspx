<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarCS.DatePickerFormat" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Date Picker Format</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Date Picker Format</h3>
        Date format: <asp:DropDownList id="ddlDateFormat" runat="server" AutoPostBack="True"><asp:ListItem>MM/dd/yyyy</asp:ListItem><asp:ListItem>dd/MM/yyyy</asp:ListItem><asp:ListItem>yyyy-MM-dd</asp:ListItem><asp:ListItem>dd.MM.yyyy</asp:ListItem><asp:ListItem>M/d/yy</asp:ListItem><asp:ListItem>d.M.yy</asp:ListItem></asp:DropDownList><br />
        <uc:UltimateDatePicker id="UltimateDatePicker1" runat="server" CalendarID="UltimateCalendar1" />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" BackColor="White" BorderWidth="1px" />
    </form>
</body>
</html>
