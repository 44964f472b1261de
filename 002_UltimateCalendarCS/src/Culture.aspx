<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarCS.Culture" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Culture</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Culture</h3>
        Culture: <asp:DropDownList id="ddlCulture" runat="server" AutoPostBack="True" />
        Selected date: <asp:TextBox id="txtSelectedDate" runat="server" /><br />
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" />
    </form>
</body>
</html>
