' Fills two slots inside the calendar's own child controls with content chosen by the month the
' calendar is showing: a season picture and a monthly proverb. The first-request page load, the
' month-change event and the selection-change event all call SetSeasonAndProverb. It reads the
' visible month once and passes that number to SetSeason and SetProverb. Both helpers depend on
' the calendar's child order: they look in the first child for the image and in the second child
' for the proverb.
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Public Class HeaderFooter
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

    ''' <summary>
    ''' Runs the refresh only on the first request; on postbacks the two calendar event handlers
    ''' below refresh the content when the month or the selection changes.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Demonstrates using control within calendar
        If Not Page.IsPostBack Then
            'We wouldn't need this if not for events
            SetSeasonAndProverb()

        End If
    End Sub

    Private Sub UltimateCalendar1_VisibleMonthChanged(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.MonthChangedEventArgs) Handles UltimateCalendar1.VisibleMonthChanged
        'We wouldn't need this if not for events
        SetSeasonAndProverb()
    End Sub

    Private Sub UltimateCalendar1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltimateCalendar1.SelectionChanged
        'We wouldn't need this if not for events
        SetSeasonAndProverb()
    End Sub

    ''' <summary>
    ''' Reads the month (1 to 12) from VisibleDate once so both helpers use the same value; for
    ''' example, a calendar showing March passes 3 to each helper.
    ''' </summary>
    Private Sub SetSeasonAndProverb()
        Dim visibleMonth As Integer
        visibleMonth = UltimateCalendar1.VisibleDate.Month

        SetSeason(visibleMonth)
        SetProverb(visibleMonth)
    End Sub

    Private Sub SetSeason(ByVal visibleMonth As Integer)
        Dim seasonImage As HtmlImage
        ' FindControl searches only under the calendar's first child; if "season" isn't there, the
        ' result is Nothing and setting Src below throws a NullReferenceException.
        seasonImage = UltimateCalendar1.Controls(0).FindControl("season")

        ' Months are grouped in threes, with December joined to January and February, so 12 gives
        ' Winter.jpg while 3 gives Spring.jpg.
        If visibleMonth = 12 Or visibleMonth = 1 Or visibleMonth = 2 Then
            seasonImage.Src = "Winter.jpg"
        ElseIf visibleMonth = 3 Or visibleMonth = 4 Or visibleMonth = 5 Then
            seasonImage.Src = "Spring.jpg"
        ElseIf visibleMonth = 6 Or visibleMonth = 7 Or visibleMonth = 8 Then
            seasonImage.Src = "Summer.jpg"
        ElseIf visibleMonth = 9 Or visibleMonth = 10 Or visibleMonth = 11 Then
            seasonImage.Src = "Autumn.jpg"
        End If
    End Sub

    Private Sub SetProverb(ByVal visibleMonth As Integer)
        Dim proverbControl As HtmlGenericControl
        ' Looks under the second child, not the first, so the proverb holder must sit in a
        ' different child from the season image or this lookup returns Nothing.
        proverbControl = UltimateCalendar1.Controls(1).FindControl("proverb")

        If visibleMonth = 1 Then
            ' Chr(34) is the double-quote character, so each proverb renders wrapped in quotation
            ' marks.
            proverbControl.InnerHtml = Chr(34) + "A candle lights others and consumes itself." + Chr(34)
        ElseIf visibleMonth = 2 Then
            proverbControl.InnerHtml = Chr(34) + "In every country, dogs bite." + Chr(34)
        ElseIf visibleMonth = 3 Then
            proverbControl.InnerHtml = Chr(34) + "Travel makes a wise man better, but a fool worse." + Chr(34)
        ElseIf visibleMonth = 4 Then
            proverbControl.InnerHtml = Chr(34) + "A liar must have a good memory." + Chr(34)
        ElseIf visibleMonth = 5 Then
            proverbControl.InnerHtml = Chr(34) + "It is good to have some friends in both heaven and hell." + Chr(34)
        ElseIf visibleMonth = 6 Then
            proverbControl.InnerHtml = Chr(34) + "The longest day must have an end." + Chr(34)
        ElseIf visibleMonth = 7 Then
            proverbControl.InnerHtml = Chr(34) + "Great businesses turn on a little pin." + Chr(34)
        ElseIf visibleMonth = 8 Then
            proverbControl.InnerHtml = Chr(34) + "Who knows nothing doubts nothing." + Chr(34)
        ElseIf visibleMonth = 9 Then
            proverbControl.InnerHtml = Chr(34) + "Never ask pardon before you are accused." + Chr(34)
        ElseIf visibleMonth = 10 Then
            proverbControl.InnerHtml = Chr(34) + "If you lie upon roses when young, you will lie upon thorns when old." + Chr(34)
        ElseIf visibleMonth = 11 Then
            proverbControl.InnerHtml = Chr(34) + "Second thoughts are best." + Chr(34)
        ElseIf visibleMonth = 12 Then
            proverbControl.InnerHtml = Chr(34) + "He that knows little often repeats it." + Chr(34)
        End If

    End Sub

End Class
