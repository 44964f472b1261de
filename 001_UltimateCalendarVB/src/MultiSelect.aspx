<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarVB.MultiSelect" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Multi Select</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Multi Select</h3>
        Automatic postback: <asp:DropDownList id="ddlAutoPostBack" runat="server" AutoPostBack="True"><asp:ListItem Value="True">True</asp:ListItem><asp:ListItem Value="False">False</asp:ListItem></asp:DropDownList><br />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" SelectionMode="DayWeekMonth" />
        <asp:Label id="lblSelectedDates" runat="server" />
    </form>
</body>
</html>
