''' <summary>
''' Each drop-down list changes one quick-pick property of UltimateCalendar1 only when its own
''' selection changes. Page_Load sets nothing here.
''' </summary>
Public Class QuickPick
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents ddlYearsBefore As System.Web.UI.WebControls.DropDownList
    Protected WithEvents UltimateCalendar1 As Karamasoft.WebControls.UltimateCalendar.UltimateCalendar
    Protected WithEvents ddlYearsAfter As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlQuickPick As System.Web.UI.WebControls.DropDownList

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
    End Sub
    Private Sub ddlQuickPick_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlQuickPick.SelectedIndexChanged
        ' Boolean.Parse needs "True" or "False" as the list values, or it throws FormatException.
        UltimateCalendar1.QuickPick = Boolean.Parse(Me.ddlQuickPick.SelectedValue)
    End Sub

    Private Sub ddlYearsBefore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlYearsBefore.SelectedIndexChanged
        ' Integer.Parse throws FormatException or OverflowException unless the list value is a
        ' whole number within the Int32 range. The parsed value goes to the calendar unchanged.
        UltimateCalendar1.QuickPickYearsBefore = Integer.Parse(Me.ddlYearsBefore.SelectedValue)
    End Sub

    Private Sub ddlYearsAfter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlYearsAfter.SelectedIndexChanged
        UltimateCalendar1.QuickPickYearsAfter = Integer.Parse(Me.ddlYearsAfter.SelectedValue)
    End Sub
End Class
