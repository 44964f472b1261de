<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarVB.MultiMonth" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Multi Month</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Multi Month</h3>
        Months: <asp:DropDownList id="ddlMonthCount" runat="server" AutoPostBack="True"><asp:ListItem>1</asp:ListItem><asp:ListItem>2</asp:ListItem><asp:ListItem Selected="True">3</asp:ListItem><asp:ListItem>4</asp:ListItem><asp:ListItem>6</asp:ListItem></asp:DropDownList>
        Months per row: <asp:DropDownList id="ddlMonthsPerRow" runat="server" AutoPostBack="True"><asp:ListItem>1</asp:ListItem><asp:ListItem>2</asp:ListItem><asp:ListItem Selected="True">3</asp:ListItem></asp:DropDownList>
        Padding: <asp:DropDownList id="ddlMonthPadding" runat="server" AutoPostBack="True"><asp:ListItem>0</asp:ListItem><asp:ListItem Selected="True">5</asp:ListItem><asp:ListItem>10</asp:ListItem></asp:DropDownList>
        Spacing: <asp:DropDownList id="ddlMonthSpacing" runat="server" AutoPostBack="True"><asp:ListItem>0</asp:ListItem><asp:ListItem Selected="True">5</asp:ListItem><asp:ListItem>10</asp:ListItem></asp:DropDownList>
        One title: <asp:DropDownList id="ddlShowMultiMonthTitle" runat="server" AutoPostBack="True"><asp:ListItem Value="True">True</asp:ListItem><asp:ListItem Value="False">False</asp:ListItem></asp:DropDownList><br />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" MonthCount="3" MonthsPerRow="3" MonthPadding="5" MonthSpacing="5" ShowMultiMonthTitle="True" />
    </form>
</body>
</html>
