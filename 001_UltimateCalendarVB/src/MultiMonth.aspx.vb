''' <summary>
''' Lets the visitor adjust a multi-month calendar's layout through five drop-down lists. Each list
''' is wired by Handles to one handler, which copies the list's selected value onto one calendar
''' property. Four lists carry numbers read with Integer.Parse, and one carries True or False read
''' with Boolean.Parse. Each list's item values must therefore be text those parsers accept, or the
''' handler throws during the postback. Page_Load does no work, so a setting changes only when its
''' own list raises SelectedIndexChanged.
''' </summary>
Public Class MultiMonth
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents UltimateCalendar1 As Karamasoft.WebControls.UltimateCalendar.UltimateCalendar
    Protected WithEvents ddlShowMultiMonthTitle As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlMonthSpacing As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlMonthPadding As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlMonthsPerRow As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlMonthCount As System.Web.UI.WebControls.DropDownList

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

    Private Sub ddlMonthCount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlMonthCount.SelectedIndexChanged
        ' For example, a selected value of "3" becomes the integer 3 on MonthCount; an empty or
        ' non-numeric value makes Integer.Parse throw a FormatException.
        UltimateCalendar1.MonthCount = Integer.Parse(Me.ddlMonthCount.SelectedValue)
    End Sub

    Private Sub ddlMonthsPerRow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlMonthsPerRow.SelectedIndexChanged
        UltimateCalendar1.MonthsPerRow = Integer.Parse(Me.ddlMonthsPerRow.SelectedValue)
    End Sub

    Private Sub ddlMonthPadding_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlMonthPadding.SelectedIndexChanged
        UltimateCalendar1.MonthPadding = Integer.Parse(Me.ddlMonthPadding.SelectedValue)
    End Sub

    Private Sub ddlMonthSpacing_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlMonthSpacing.SelectedIndexChanged
        UltimateCalendar1.MonthSpacing = Integer.Parse(Me.ddlMonthSpacing.SelectedValue)
    End Sub

    Private Sub ddlShowMultiMonthTitle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlShowMultiMonthTitle.SelectedIndexChanged
        ' Boolean.Parse accepts only "True" or "False" in any letter case, with surrounding spaces
        ' allowed; any other value throws.
        UltimateCalendar1.ShowMultiMonthTitle = Boolean.Parse(Me.ddlShowMultiMonthTitle.SelectedValue)
    End Sub

End Class
