<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarVB.QuickPick" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Quick Pick</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Quick Pick</h3>
        Quick pick: <asp:DropDownList id="ddlQuickPick" runat="server" AutoPostBack="True"><asp:ListItem Value="True">True</asp:ListItem><asp:ListItem Value="False">False</asp:ListItem></asp:DropDownList>
        Years before: <asp:DropDownList id="ddlYearsBefore" runat="server" AutoPostBack="True"><asp:ListItem>1</asp:ListItem><asp:ListItem>2</asp:ListItem><asp:ListItem Selected="True">5</asp:ListItem><asp:ListItem>10</asp:ListItem></asp:DropDownList>
        Years after: <asp:DropDownList id="ddlYearsAfter" runat="server" AutoPostBack="True"><asp:ListItem>1</asp:ListItem><asp:ListItem>2</asp:ListItem><asp:ListItem Selected="True">5</asp:ListItem><asp:ListItem>10</asp:ListItem></asp:DropDownList><br />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" QuickPick="True" />
    </form>
</body>
</html>
