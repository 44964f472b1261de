<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarVB.DisabledDays" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Disabled Days</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Disabled Days</h3>
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" />
    </form>
</body>
</html>
