''' <summary>
''' Each drop-down list changes one UltimateDatePicker1 setting only when its own selection changes.
''' The list values must be "True" or "False" for Boolean.Parse.
''' </summary>
Public Class DatePickerSingle
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents UltimateDatePicker1 As Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker
    Protected WithEvents ddlShowCalendarOnTextClick As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlReadOnly As System.Web.UI.WebControls.DropDownList
    Protected WithEvents UltimateCalendar1 As Karamasoft.WebControls.UltimateCalendar.UltimateCalendar
    Protected WithEvents ddlImageVisible As System.Web.UI.WebControls.DropDownList

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This runs on every request, postbacks included. So the earliest allowed date moves
        ' forward to the new today, even on a page left open past midnight.
        UltimateCalendar1.MinDate = System.DateTime.Today
    End Sub


    Private Sub ddlShowCalendarOnTextClick_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlShowCalendarOnTextClick.SelectedIndexChanged
        ' Boolean.Parse ignores case and surrounding spaces, but any other text throws
        ' FormatException.
        UltimateDatePicker1.ShowCalendarOnTextClick = Boolean.Parse(Me.ddlShowCalendarOnTextClick.SelectedValue)
    End Sub

    Private Sub ddlReadOnly_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlReadOnly.SelectedIndexChanged
        UltimateDatePicker1.DatePickerTextBox.ReadOnly = Boolean.Parse(Me.ddlReadOnly.SelectedValue)
    End Sub

    Private Sub ddlImageVisible_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlImageVisible.SelectedIndexChanged
        UltimateDatePicker1.DatePickerImage.Visible = Boolean.Parse(Me.ddlImageVisible.SelectedValue)
    End Sub
End Class
