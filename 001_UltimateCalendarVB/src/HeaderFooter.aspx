<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarVB.HeaderFooter" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Header and Footer</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Header and Footer</h3>
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server">
            <HeaderTemplate><img id="season" runat="server" src="Winter.jpg" alt="Season" width="200" height="60" /></HeaderTemplate>
            <FooterTemplate><i id="proverb" runat="server"></i></FooterTemplate>
        </uc:UltimateCalendar>
    </form>
</body>
</html>
