Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Talks to the running site as a browser does: keeps the session cookie, reads the page's form
''' fields (hidden ones such as __VIEWSTATE and __EVENTVALIDATION included) and posts them back.
''' The site's address comes from BASE_URL, which scripts/config.sh sets.
''' </summary>
Public Class SiteClient
    ''' <summary>
    ''' Read once when the class loads; Send refuses to run while it is Nothing.
    ''' </summary>
    Public Shared ReadOnly BaseUrl As String = Environment.GetEnvironmentVariable("BASE_URL")
    ''' <summary>
    ''' Each SiteClient has its own HttpClient and cookie container, so each instance keeps its own
    ''' server session.
    ''' </summary>
    Private ReadOnly _client As HttpClient
    ''' <summary>
    ''' The path of the last request; PostBack posts to it, as a browser posts a form to the page
    ''' that rendered it.
    ''' </summary>
    Private _lastUrl As String
    ''' <summary>
    ''' Body of the last response, whatever its status; FormFields, ValueOf and Has read it.
    ''' </summary>
    Public Property Html As String

    Public Sub New()
        ' Redirects are not followed, so a test sees the 302 itself, while the cookie container
        ' still keeps any cookie set on that response.
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False})
    End Sub

    ''' <summary>
    ''' Posts the sign-in fields directly with no GET first and does not check the response; the
    ''' session cookie it sets makes later requests signed in.
    ''' </summary>
    Public Shared Function SignedIn(userCode As String, hospitalCode As String) As SiteClient
        Dim site As New SiteClient()
        site.Send(HttpMethod.Post, "/Login.aspx", New Dictionary(Of String, String) From {{"UserCode", userCode}, {"HoCode", hospitalCode}})
        Return site
    End Function

    Public Function Send(method As HttpMethod, path As String, Optional fields As Dictionary(Of String, String) = Nothing) As HttpResponseMessage
        If BaseUrl Is Nothing Then Throw New InvalidOperationException("BASE_URL is not set: run the tests through scripts/test.sh")
        Dim request As New HttpRequestMessage(method, BaseUrl & path)
        If fields IsNot Nothing Then request.Content = New FormUrlEncodedContent(fields)
        ' Waits synchronously first for the response and then for its body.
        Dim response As HttpResponseMessage = _client.SendAsync(request).Result
        Html = response.Content.ReadAsStringAsync().Result
        ' The path is recorded even for a failed response, so a PostBack after it targets that
        ' path.
        _lastUrl = path
        Return response
    End Function

    Public Function Open(path As String) As SiteClient
        Dim response As HttpResponseMessage = Send(HttpMethod.Get, path)
        ' Only 200 counts as opened; a redirect to sign-in, for example, throws with the path and
        ' status.
        If response.StatusCode <> HttpStatusCode.OK Then Throw New InvalidOperationException(path & " answered " & response.StatusCode)
        Return Me
    End Function

    ''' <summary>The fields that a browser would post: enabled inputs (no buttons), selects and text areas.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input\b[^>]*>")
            ' An input with no type attribute counts as a text input, as browsers treat it.
            Dim type As String = If(Attribute(tag.Value, "type"), "text")
            ' Submit and button inputs are left out, so only the button a test names in its
            ' changes is posted, as a browser sends just the clicked one; unnamed inputs are
            ' skipped.
            If Attribute(tag.Value, "disabled") Is Nothing AndAlso type <> "submit" AndAlso type <> "button" AndAlso Attribute(tag.Value, "name") IsNot Nothing Then
                ' A later input with the same name overwrites an earlier one.
                fields(Attribute(tag.Value, "name")) = If(Attribute(tag.Value, "value"), "")
            End If
        Next
        For Each tag As Match In Regex.Matches(Html, "(<select\b[^>]*>)(.*?)</select>", RegexOptions.Singleline)
            If Attribute(tag.Groups(1).Value, "disabled") Is Nothing Then
                Dim options As MatchCollection = Regex.Matches(tag.Groups(2).Value, "<option\b[^>]*>")
                ' The selected option wins; with none marked, the first option is posted as a
                ' browser would; an empty list posts an empty value.
                Dim chosen = options.Cast(Of Match)().FirstOrDefault(Function(o) Attribute(o.Value, "selected") IsNot Nothing)
                If chosen Is Nothing AndAlso options.Count > 0 Then chosen = options(0)
                fields(Attribute(tag.Groups(1).Value, "name")) = If(chosen Is Nothing, "", Attribute(chosen.Value, "value"))
            End If
        Next
        For Each tag As Match In Regex.Matches(Html, "(<textarea\b[^>]*>)(.*?)</textarea>", RegexOptions.Singleline)
            If Attribute(tag.Groups(1).Value, "disabled") Is Nothing Then
                ' The text is HTML-decoded, and leading line breaks are dropped because the markup
                ' may start the content on a new line that is not part of the value.
                fields(Attribute(tag.Groups(1).Value, "name")) = WebUtility.HtmlDecode(tag.Groups(2).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
            End If
        Next
        Return fields
    End Function

    ''' <summary>Posts the form back, with the given fields changed.</summary>
    Public Function PostBack(changes As Dictionary(Of String, String)) As HttpResponseMessage
        ' Starts from what the page rendered, hidden view-state fields included, so the server
        ' accepts the postback.
        Dim fields As Dictionary(Of String, String) = FormFields()
        For Each change In changes
            ' A change replaces or adds a field, but no field can be removed this way.
            fields(change.Key) = change.Value
        Next
        Return Send(HttpMethod.Post, _lastUrl, fields)
    End Function

    Public Function SearchPatient(patientId As String) As SiteClient
        ' Raises the search through __EVENTTARGET, as a client-side postback call does, instead of
        ' posting a button.
        PostBack(New Dictionary(Of String, String) From {{"txtPatientID", patientId}, {"__EVENTTARGET", "btPatientSearch"}, {"__EVENTARGUMENT", ""}})
        Return Me
    End Function

    ''' <summary>The value of the element with that id, as the page rendered it: an input's value, a select's chosen option, a text area's text.</summary>
    Public Function ValueOf(id As String) As String
        ' The id goes into the pattern as it stands and must appear as id="..." in double quotes;
        ' an input is looked for first, then a text area, then a select.
        Dim input As Match = Regex.Match(Html, "<input\b[^>]*\bid=""" & id & """[^>]*>")
        ' An input with no value attribute reads as empty.
        If input.Success Then Return If(Attribute(input.Value, "value"), "")
        Dim textArea As Match = Regex.Match(Html, "<textarea\b[^>]*\bid=""" & id & """[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
        ' Surrounding whitespace is trimmed here, while FormFields drops only leading line breaks.
        If textArea.Success Then Return WebUtility.HtmlDecode(textArea.Groups(1).Value.Trim())
        Dim selectTag As Match = Regex.Match(Html, "<select\b[^>]*\bid=""" & id & """[^>]*>(.*?)</select>", RegexOptions.Singleline)
        ' Nothing, not an empty string, when no element has that id.
        If Not selectTag.Success Then Return Nothing
        ' Unlike FormFields, there is no fallback to the first option: a select with nothing
        ' marked reads as empty, which shows whether the page chose a value.
        Dim chosen As Match = Regex.Match(selectTag.Groups(1).Value, "<option\b[^>]*selected[^>]*>")
        Return If(chosen.Success, Attribute(chosen.Value, "value"), "")
    End Function

    Public Function Has(id As String) As Boolean
        ' A plain text search that is True whenever that exact id attribute appears anywhere in
        ' the HTML; a control the server did not render is absent.
        Return Html.Contains("id=""" & id & """")
    End Function

    Private Shared Function Attribute(tag As String, name As String) As String
        ' Matches the name after whitespace, with an optional double-quoted value, followed by
        ' whitespace, a slash or >. In <option value="F" selected>, value gives F and selected
        ' gives an empty string; an absent attribute gives Nothing.
        Dim found As Match = Regex.Match(tag, "\s" & name & "(=""([^""]*)"")?[\s/>]", RegexOptions.IgnoreCase)
        If Not found.Success Then Return Nothing
        Return WebUtility.HtmlDecode(found.Groups(2).Value)
    End Function
End Class
