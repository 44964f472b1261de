Public Class DisabledDays
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents UltimateCalendar1 As Karamasoft.WebControls.UltimateCalendar.UltimateCalendar

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The blocked days are counted from today and added again on every request, postbacks
        ' included. On the 10th of a month they fall on the 5th, 15th, 16th and 25th.
        UltimateCalendar1.DisabledDates.Add(System.DateTime.Today.AddDays(-5))
        UltimateCalendar1.DisabledDates.Add(System.DateTime.Today.AddDays(5))
        UltimateCalendar1.DisabledDates.Add(System.DateTime.Today.AddDays(6))
        UltimateCalendar1.DisabledDates.Add(System.DateTime.Today.AddDays(15))
    End Sub

End Class
