Imports System.IO
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Serves the Visual Basic site with the README's start command for the tests, and talks to it as a browser does.
''' </summary>
Public NotInheritable Class Site
    Implements IDisposable

    Public Const Url As String = "http://127.0.0.1:8091/"
    ''' <summary>
    ''' One HttpClient is shared by every page and every test.
    ''' </summary>
    Private Shared ReadOnly client As New HttpClient()
    Private ReadOnly server As Process

    Public Sub New()
        Dim root As String = AppContext.BaseDirectory
        ' Walks up from the test binaries until it reaches the folder that holds serve.sh.
        While Not File.Exists(Path.Combine(root, "serve.sh"))
            root = Path.GetDirectoryName(root)
        End While
        server = Process.Start(New ProcessStartInfo("bash", "serve.sh 001_UltimateCalendarVB 8091") With {.WorkingDirectory = root})
        ' nginx answers 502 until Mono listens.
        For i As Integer = 0 To 100
            ' While nothing listens yet, the request fails and .Result wraps that failure in an
            ' AggregateException. The failure is swallowed and the request is retried. After 101
            ' tries of about 300 ms each, the constructor returns even if the site never answered.
            Try
                If client.GetAsync(Url).Result.StatusCode <> Net.HttpStatusCode.BadGateway Then Return
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(300)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The kill command is sent to the bash process's id, and the test then waits for that
        ' process to end.
        Process.Start("kill", server.Id.ToString()).WaitForExit()
        server.WaitForExit()
    End Sub

    Public Shared Function [Get](page As String) As WebPage
        ' GetStringAsync throws on a non-success status, so a failing page breaks the test here.
        Return New WebPage(page, client.GetStringAsync(Url & page).Result)
    End Function

    Friend Shared Function Post(page As String, fields As Dictionary(Of String, String)) As WebPage
        Dim response As HttpResponseMessage = client.PostAsync(Url & page, New FormUrlEncodedContent(fields)).Result
        Dim html As String = response.Content.ReadAsStringAsync().Result
        ' The response body is the assertion message, so a server error page shows up in the test
        ' output.
        Assert.True(response.IsSuccessStatusCode, html)
        Return New WebPage(page, html)
    End Function
End Class

<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of Site)
End Class

Public Class WebPage
    ''' <summary>
    ''' Day numbers count days from this epoch. For example, a date 30 days after it gives 30, and
    ''' Days() maps 30 back to that date.
    ''' </summary>
    Private Shared ReadOnly epoch As New Date(2000, 1, 1)
    Private ReadOnly page As String
    Public ReadOnly Html As String

    Public Sub New(page As String, html As String)
        Me.page = page
        Me.Html = html
    End Sub

    ' The form's fields as a browser posts them, without its buttons.
    Private Function Fields() As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        ' Later inputs with the same name overwrite earlier ones. Inputs with no name or value are
        ' stored under an empty string.
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            If Not Regex.IsMatch(input.Value, "type=""(submit|image)""") Then
                result(Attribute(input.Value, "name")) = Net.WebUtility.HtmlDecode(Attribute(input.Value, "value"))
            End If
        Next
        For Each list As Match In Regex.Matches(Html, "<select name=""([^""]+)"".*?</select>", RegexOptions.Singleline)
            ' This pattern only matches when selected comes before value. Otherwise the first
            ' option is used, as a browser does.
            Dim selected As Match = Regex.Match(list.Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(list.Value, "<option value=""([^""]*)""")
            result(list.Groups(1).Value) = selected.Groups(1).Value
        Next
        Return result
    End Function

    Private Shared Function Attribute(tag As String, name As String) As String
        Return Regex.Match(tag, " " & name & "=""([^""]*)""").Groups(1).Value
    End Function

    ' Posts the form back with some fields changed, and with the event of a link or a list where one is named.
    Public Function PostBack(target As String, argument As String, ParamArray nameValues As String()) As WebPage
        Dim posted As Dictionary(Of String, String) = Fields()
        ' nameValues must come in name, value pairs, because each odd index is read as the value
        ' of the name before it.
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            posted(nameValues(i)) = nameValues(i + 1)
        Next
        ' Setting these two fields is what makes the server treat the post as an event from
        ' target.
        posted("__EVENTTARGET") = target
        posted("__EVENTARGUMENT") = argument
        Return Site.Post(page, posted)
    End Function

    ' Changes a list that posts back.
    Public Function Choose(list As String, value As String) As WebPage
        Return PostBack(list, "", list, value)
    End Function

    Public Function ShowMonth(month As Date) As WebPage
        Return PostBack("UltimateCalendar1", "V" & Days(month))
    End Function

    Public Shared Function Days(day As Date) As Integer
        Return (day - epoch).Days
    End Function

    ' The calendar's day cells that can be picked, by their date.
    Public Function Days() As Dictionary(Of Date, String)
        ' A cell counts only if it holds a 4 or 5 digit number after a quote or a comma, then an
        ' optional quote and ")", without a nested td. ToDictionary throws if two cells carry the
        ' same number.
        Return Regex.Matches(Html, "<td[^>]*>(?:(?!<td|</td>).)*?[',](\d{4,5})'?\)(?:(?!<td).)*?</td>", RegexOptions.Singleline) _
            .ToDictionary(Function(cell) epoch.AddDays(Integer.Parse(cell.Groups(1).Value)), Function(cell) cell.Value)
    End Function

    Public Function Text(id As String) As String
        ' This returns the element's content up to the first closing tag. It returns an empty
        ' string if no element has that id.
        Return Regex.Match(Html, "id=""" & id & """[^>]*>(.*?)</", RegexOptions.Singleline).Groups(1).Value
    End Function

    Public Function Tag(id As String) As String
        ' This returns the whole opening tag of the element. When no element has that id,
        ' Match.Value is an empty string.
        Return Regex.Match(Html, "<[^>]* id=""" & id & """[^>]*>").Value
    End Function
End Class
