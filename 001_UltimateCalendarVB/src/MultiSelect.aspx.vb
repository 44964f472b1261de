Public Class MultiSelect
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents UltimateCalendar1 As Karamasoft.WebControls.UltimateCalendar.UltimateCalendar
    Protected WithEvents ddlAutoPostBack As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblSelectedDates As System.Web.UI.WebControls.Label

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
        'NOTE WELL: The selected dates state maintenace is demonstrated by the settings.
        ' you get multi select with state just be setting autopostbackonselectionchanged = false and maintainstate = true

    End Sub

    ''' <summary>
    ''' The label is cleared first and rebuilt from SelectedDates, so a date that has been
    ''' unselected drops out.
    ''' </summary>
    Private Sub UltimateCalendar1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltimateCalendar1.SelectionChanged
        Dim selected As Date
        lblSelectedDates.Text = ""
        For Each selected In UltimateCalendar1.SelectedDates
            ' In "MM/dd/yy" the slash becomes the current culture's date separator. So 9 April
            ' shows as 04/09 plus a two-digit year only where that separator is a slash. The
            ' "<br>" puts each date on its own line.
            lblSelectedDates.Text &= selected.ToString("MM/dd/yy") & "<br>"
        Next
    End Sub

    ''' <summary>
    ''' Selection and label are cleared before the mode changes, so dates picked under one setting
    ''' never carry into the other.
    ''' </summary>
    Private Sub ddlAutoPostBack_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlAutoPostBack.SelectedIndexChanged
        lblSelectedDates.Text = ""
        UltimateCalendar1.SelectedDates.Clear()

        UltimateCalendar1.AutoPostBackOnSelectionChanged = Boolean.Parse(Me.ddlAutoPostBack.SelectedValue)
    End Sub

End Class
