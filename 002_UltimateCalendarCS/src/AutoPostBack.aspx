<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarCS.AutoPostBack" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Auto PostBack</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Auto PostBack</h3>
        Postback on selection: <asp:DropDownList id="ddlSelectionChanged" runat="server" AutoPostBack="True"><asp:ListItem Value="True">True</asp:ListItem><asp:ListItem Value="False">False</asp:ListItem></asp:DropDownList>
        Postback on month change: <asp:DropDownList id="ddlVisibleMonthChanged" runat="server" AutoPostBack="True"><asp:ListItem Value="True">True</asp:ListItem><asp:ListItem Value="False">False</asp:ListItem></asp:DropDownList><br />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server">
            <HeaderTemplate>
                <asp:ImageButton id="ibLeftThree" runat="server" OnClick="ibLeftThree_Click" AlternateText="Three months back" ImageUrl="data:image/svg+xml,<svg xmlns='http://www.w3.org/2000/svg' width='16' height='16'><path d='M11 2 L3 8 L11 14 Z' fill='navy'/></svg>" />
                <asp:Label id="lblYear" runat="server" />
                <asp:ImageButton id="ibRightThree" runat="server" OnClick="ibRightThree_Click" AlternateText="Three months forward" ImageUrl="data:image/svg+xml,<svg xmlns='http://www.w3.org/2000/svg' width='16' height='16'><path d='M5 2 L13 8 L5 14 Z' fill='navy'/></svg>" />
            </HeaderTemplate>
        </uc:UltimateCalendar>
        <asp:Label id="lblSelection" runat="server" />
    </form>
</body>
</html>
