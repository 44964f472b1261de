<%@ Page AutoEventWireup="false" ValidateRequest="false" Inherits="UltimateCalendarCS.UserControl" %>
<%@ Register TagPrefix="user" TagName="UltimateCalendarUser" Src="UltimateCalendarUser.ascx" %>
<!DOCTYPE html>
<html>
<head><title>User Control</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>User Control</h3>
        Start date: <user:UltimateCalendarUser id="UltimateCalendarUser1" runat="server" />
        End date: <user:UltimateCalendarUser id="UltimateCalendarUser2" runat="server" />
        <asp:Button id="btnSubmit" runat="server" Text="Submit" /><br />
        <asp:Label id="lblSelection" runat="server" />
    </form>
</body>
</html>
