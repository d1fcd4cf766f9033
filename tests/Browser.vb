' Drives the running site (./run.sh test starts it) over HTTP the way a browser does.
Public Class Browser
    Shared ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {
        .BaseAddress = New Uri("http://127.0.0.1:8080/")}

    Public ReadOnly Page As String
    Public Html As String
    Public Status As HttpStatusCode
    Public Location As String

    Sub New(page As String)
        Me.Page = page
        Html = Client.GetStringAsync(page).Result
    End Sub

    ' The form's fields as the browser would post them: inputs other than buttons, and each
    ' drop-down list's selected option.
    Function Form() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim name = Regex.Match(input.Value, "name=""([^""]*)""").Groups(1).Value
            If name <> "" AndAlso Not input.Value.Contains("type=""submit""") Then
                fields(name) = WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
            End If
        Next
        For Each list As Match In Regex.Matches(Html, "<select name=""(\w+)"".*?</select>", RegexOptions.Singleline)
            Dim selected = Regex.Match(list.Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(list.Value, "<option value=""([^""]*)""")
            fields(list.Groups(1).Value) = WebUtility.HtmlDecode(selected.Groups(1).Value)
        Next
        Return fields
    End Function

    ' Posts the form back with the given name/value pairs set: a clicked button, or
    ' __EVENTTARGET and __EVENTARGUMENT for a link or the grid's Select.
    Sub Submit(ParamArray pairs As String())
        Dim fields = Form()
        For i = 0 To pairs.Length - 1 Step 2
            fields(pairs(i)) = pairs(i + 1)
        Next
        Dim response = Client.PostAsync(Page, New FormUrlEncodedContent(fields)).Result
        Status = response.StatusCode
        Location = response.Headers.Location?.ToString()
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    Function Field(name As String) As String
        Return Form()(name)
    End Function

    Function GridRows() As Integer
        Return Regex.Matches(Html, "Select\$\d+").Count
    End Function
End Class
