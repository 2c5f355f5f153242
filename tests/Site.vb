Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>A browser for the started host site: opens pages and posts the form back as a user's click would.</summary>
Public Class Site

    ''' <summary>
    ''' Only the loopback address is used. The port comes from the PORT environment variable and
    ''' falls back to 8080 when it is unset.
    ''' </summary>
    Public Shared ReadOnly Root As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080")

    ''' <summary>
    ''' The cookie container keeps the session cookies from one request to the next within this
    ''' Site.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    ''' <summary>
    ''' Html and Url hold the last page taken. FieldName, Link, AttributeOf and PostBack all read
    ''' them, so a page must be opened first.
    ''' </summary>
    Public Property Html As String
    Public Property Url As String

    Public Function Open(ByVal path As String) As String
        ' .Result blocks until the response arrives, which keeps the tests synchronous.
        Return Take(client.GetAsync(Root & path).Result)
    End Function

    Private Function Take(ByVal response As HttpResponseMessage) As String
        ' A non-success status throws here, which fails the calling test.
        response.EnsureSuccessStatusCode()
        ' The request URI is taken from the response's request, so a followed redirect sets where
        ' the next postback goes.
        Url = response.RequestMessage.RequestUri.PathAndQuery
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>The full name of the form field whose name ends with $suffix, e.g. the row's txtTabName.</summary>
    Public Function FieldName(ByVal suffix As String) As String
        ' Takes the first name attribute ending in "$" plus the suffix and returns an empty string
        ' when none matches. For example, "txtTabName" matches a name like "...$ctl03$txtTabName".
        Return WebUtility.HtmlDecode(Regex.Match(Html, "name=""([^""]*\$" & Regex.Escape(suffix) & ")""").Groups(1).Value)
    End Function

    ''' <summary>The target and argument of the __doPostBack link whose text is linkText.</summary>
    Public Function Link(ByVal linkText As String, Optional ByVal index As Integer = 0) As String()
        ' The page is decoded first so the quotes inside the href match the pattern. An index
        ' beyond the matching links throws.
        Dim m As Match = Regex.Matches(WebUtility.HtmlDecode(Html), "__doPostBack\('([^']*)','([^']*)'\)""[^>]*>" & Regex.Escape(linkText) & "</a>")(index)
        Return {m.Groups(1).Value, m.Groups(2).Value}
    End Function

    Public Function Click(ByVal linkText As String, Optional ByVal fields As Dictionary(Of String, String) = Nothing, Optional ByVal index As Integer = 0) As String
        Dim target As String() = Link(linkText, index)
        Return PostBack(target(0), target(1), fields)
    End Function

    Public Function ClickImage(ByVal name As String) As String
        ' With an empty event target, an image button click is posted as name.x and name.y
        ' coordinates, the way a browser submits an image input.
        Return PostBack("", "", New Dictionary(Of String, String) From {{name & ".x", "1"}, {name & ".y", "1"}})
    End Function

    ''' <summary>Posts the form as shown, with the given fields changed (Nothing leaves a checkbox unchecked).</summary>
    Public Function PostBack(ByVal target As String, ByVal argument As String, Optional ByVal fields As Dictionary(Of String, String) = Nothing) As String
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim type As String = Attribute(input.Value, "type")
            ' Unchecked checkboxes are not posted, and checked ones send "on", as a browser does.
            If type = "checkbox" AndAlso Not input.Value.Contains("checked") Then Continue For
            ' Image and submit inputs are left out so that only a clicked button, added through
            ' fields, is posted.
            If type <> "image" AndAlso type <> "submit" Then form(Attribute(input.Value, "name")) = If(type = "checkbox", "on", Attribute(input.Value, "value"))
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea\b[^>]*>([^<]*)</textarea>")
            ' The newline that may follow the opening tag is dropped, as browsers do.
            form(Attribute(area.Value, "name")) = WebUtility.HtmlDecode(area.Groups(1).Value).TrimStart(ControlChars.Cr, ControlChars.Lf)
        Next
        For Each list As Match In Regex.Matches(Html, "<select\b[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim chosen As Match = Regex.Match(list.Groups(1).Value, "<option selected=""selected"" value=""([^""]*)""")
            ' With no selected option, the first option's value is posted.
            If Not chosen.Success Then chosen = Regex.Match(list.Groups(1).Value, "value=""([^""]*)""")
            form(Attribute(list.Value, "name")) = WebUtility.HtmlDecode(chosen.Groups(1).Value)
        Next
        ' These are the WebForms postback fields that tell the page which control raised the event
        ' and with what argument.
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = argument
        If fields IsNot Nothing Then
            For Each field As KeyValuePair(Of String, String) In fields
                ' A Nothing value removes the field entirely, for example to uncheck a checkbox.
                If field.Value Is Nothing Then form.Remove(field.Key) Else form(field.Key) = field.Value
            Next
        End If
        ' Inputs without a name produce an empty key, which is removed here rather than posted.
        form.Remove("")
        Return Take(client.PostAsync(Root & Url, New FormUrlEncodedContent(form)).Result)
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        ' Returns the decoded attribute value, or an empty string if the tag lacks it.
        Return WebUtility.HtmlDecode(Regex.Match(tag, "\b" & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>The value of an attribute of the element with the given id suffix, e.g. the iframe's src.</summary>
    Public Function AttributeOf(ByVal idSuffix As String, ByVal name As String) As String
        ' The optional "_digits" lets grid row controls match as well. For example, "txtTabSource"
        ' finds an id ending "_txtTabSource" or "_txtTabSource_0".
        Return Attribute(Regex.Match(Html, "<[a-z]+ [^>]*id=""[^""]*_" & Regex.Escape(idSuffix) & "(_\d+)?""[^>]*>").Value, name)
    End Function

End Class
