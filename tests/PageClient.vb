' Opens the page that start.sh serves as a browser does: a GET, then postbacks that carry the form's
' hidden fields and selected items back; reads the HTML it answers.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class PageClient

    Public Html As String
    Private url As String

    Public Sub New(ByVal query As String)
        url = "http://127.0.0.1:8080/SearchDocumentTemplate.aspx?" & query
        Html = New WebClient With {.Encoding = Encoding.UTF8}.DownloadString(url)
    End Sub

    ' fields: name, value, name, value ... that the user changes or clicks
    Public Sub PostBack(ByVal ParamArray fields() As String)
        Dim form As New NameValueCollection
        For Each m As Match In Regex.Matches(Html, "<input type=""hidden"" name=""([^""]+)""[^>]*value=""([^""]*)""")
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<select name=""(\w+)""(?![^>]*disabled)")
            form(m.Groups(1).Value) = Selected(m.Groups(1).Value)
        Next
        For i As Integer = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Html = Encoding.UTF8.GetString(New WebClient().UploadValues(url, form))
    End Sub

    ' The text of a label
    Public Function Text(ByVal id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(Html, "<span id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    ' The values, or the texts, of a list's items
    Public Function Options(ByVal id As String, Optional ByVal texts As Boolean = False) As String()
        Return Regex.Matches(ListHtml(id), "value=""([^""]*)"">([^<]*)<").Cast(Of Match).Select(Function(m) m.Groups(If(texts, 2, 1)).Value).ToArray()
    End Function

    ' The selected item of a list, or its first as a browser takes it
    Public Function Selected(ByVal id As String) As String
        Dim item As Match = Regex.Match(ListHtml(id), "selected=""selected"" value=""([^""]*)""")
        Return If(item.Success, item.Groups(1).Value, Options(id).FirstOrDefault())
    End Function

    Private Function ListHtml(ByVal id As String) As String
        Return Regex.Match(Html, "<select name=""" & id & """.*?</select>", RegexOptions.Singleline).Value
    End Function

    ' The cells of the result rows, as text
    Public Function Rows() As List(Of String())
        Return Regex.Matches(Html, "<tr class=""row[01]"">(.*?)</tr>").Cast(Of Match).Select(
            Function(row) Regex.Matches(row.Groups(1).Value, "<td[^>]*>(.*?)</td>").Cast(Of Match).Select(
                Function(cell) WebUtility.HtmlDecode(Regex.Replace(cell.Groups(1).Value, "<[^>]+>", ""))).ToArray()).ToList()
    End Function

    Public Function Codes() As String()
        Return Rows().Where(Function(row) row.Length > 1).Select(Function(row) row(1)).ToArray()
    End Function

    ' The fields of the day, month and year lists of a date
    Public Shared Function DateFields(ByVal prefix As String, ByVal value As Date) As String()
        Return {prefix & "_DdlDay", value.Day.ToString(), prefix & "_DdlMonth", value.Month.ToString(), prefix & "_DdlYear", value.Year.ToString()}
    End Function

End Class
