<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarCS.WeekNumbers" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Week Numbers</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Week Numbers</h3>
        Show week numbers: <asp:DropDownList id="ddlShowWeekNumbers" runat="server" AutoPostBack="True"><asp:ListItem Value="True">True</asp:ListItem><asp:ListItem Value="False">False</asp:ListItem></asp:DropDownList><br />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" ShowWeekNumbers="True" />
    </form>
</body>
</html>
