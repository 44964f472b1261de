<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarCS.ServerAPI" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Server API</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Server API</h3>
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" OnDayRender="DayRender" />
    </form>
</body>
</html>
