<%@ Page AutoEventWireup="false" Inherits="UltimateCalendarVB.FilterTransition" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Filter Transition</title>
<style>
    @keyframes fade { from { opacity: 0; } to { opacity: 1; } }
    #UltimateCalendar1 { animation: fade 1.5s ease-in; }
</style></head>
<body>
    <form id="Form1" runat="server">
        <h3>Filter Transition</h3>
        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" BackColor="White" BorderColor="#3366CC" BorderWidth="1px" Font-Names="Verdana" Font-Size="8pt">
            <TitleStyle BackColor="#003399" ForeColor="White" Font-Bold="True" />
            <DayHeaderStyle BackColor="#99CCCC" ForeColor="#336666" />
            <OtherMonthDayStyle ForeColor="#999999" />
            <TodayDayStyle BackColor="#99CCCC" />
            <SelectedDayStyle BackColor="#009999" ForeColor="#CCFF99" Font-Bold="True" />
        </uc:UltimateCalendar>
    </form>
</body>
</html>
