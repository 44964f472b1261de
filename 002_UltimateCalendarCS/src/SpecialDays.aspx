<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarCS.SpecialDays" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Special Days</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Special Days</h3>
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" CellPadding="4" />
    </form>
</body>
</html>
