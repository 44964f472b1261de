<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarVB.DatePickerSingle" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Date Picker</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Date Picker</h3>
        <uc:UltimateDatePicker id="UltimateDatePicker1" runat="server" CalendarID="UltimateCalendar1" />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" BackColor="White" BorderWidth="1px" /><br />
        Open on a click in the box: <asp:DropDownList id="ddlShowCalendarOnTextClick" runat="server" AutoPostBack="True"><asp:ListItem Value="False">False</asp:ListItem><asp:ListItem Value="True">True</asp:ListItem></asp:DropDownList><br />
        Read-only box: <asp:DropDownList id="ddlReadOnly" runat="server" AutoPostBack="True"><asp:ListItem Value="False">False</asp:ListItem><asp:ListItem Value="True">True</asp:ListItem></asp:DropDownList><br />
        Picture visible: <asp:DropDownList id="ddlImageVisible" runat="server" AutoPostBack="True"><asp:ListItem Value="True">True</asp:ListItem><asp:ListItem Value="False">False</asp:ListItem></asp:DropDownList>
    </form>
</body>
</html>
