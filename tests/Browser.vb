Imports System.Configuration
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the running site as a browser does: it keeps the session cookie, reads the form's
''' fields from the last page and posts them back with the changes and the pressed control.
''' </summary>
Public Class Browser

    Public Shared ReadOnly Site As String = ConfigurationManager.AppSettings("SiteUrl")
    Private ReadOnly client As HttpClient
    Public Property Html As String = ""
    Public Property Url As String = ""
    Public Property Location As String

    Public Sub New(Optional ByVal hoCode As String = "T01")
        TestData.EnsureLoaded()
        client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False})
        If hoCode IsNot Nothing Then
            Send(HttpMethod.Post, "/SignIn.aspx", New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"UserCode", "TESTER"}, {"HoCode", hoCode}}))
        End If
    End Sub

    Public Function Open(ByVal path As String) As String
        Url = path
        Return Send(HttpMethod.Get, path, Nothing)
    End Function

    ''' <summary>Posts the form back with the changed fields; pressed is the name of a submit button, an image button (posted with .x/.y) or, with eventTarget, a control raised through __doPostBack.</summary>
    Public Function Post(ByVal changes As IDictionary(Of String, String), Optional ByVal pressed As String = Nothing, Optional ByVal eventTarget As String = Nothing) As String
        Dim fields As Dictionary(Of String, String) = FormFields()
        For Each change In If(changes, New Dictionary(Of String, String))
            If change.Value Is Nothing Then fields.Remove(change.Key) Else fields(change.Key) = change.Value
        Next
        If pressed IsNot Nothing Then
            If Regex.IsMatch(Html, "<input[^>]*type=""image""[^>]*name=""" & Regex.Escape(pressed) & """") Then
                fields(pressed & ".x") = "5"
                fields(pressed & ".y") = "5"
            Else
                fields(pressed) = Value(pressed)
            End If
        End If
        fields("__EVENTTARGET") = If(eventTarget, "")
        fields("__EVENTARGUMENT") = ""
        Return Send(HttpMethod.Post, Url, New FormUrlEncodedContent(fields))
    End Function

    ''' <summary>Posts JSON to a page method and returns its answer ("d").</summary>
    Public Function PageMethod(ByVal path As String, ByVal json As String) As String
        Dim answer As String = Send(HttpMethod.Post, path, New StringContent(json, Encoding.UTF8, "application/json"))
        Return CStr(New System.Web.Script.Serialization.JavaScriptSerializer().Deserialize(Of Dictionary(Of String, Object))(answer)("d"))
    End Function

    Private Function Send(ByVal method As HttpMethod, ByVal path As String, ByVal content As HttpContent) As String
        Dim request As New HttpRequestMessage(method, Site & If(path.StartsWith("/"), "", "/PAssessment/") & path) With {.Content = content}
        Using response As HttpResponseMessage = client.SendAsync(request).Result
            Location = If(response.Headers.Location Is Nothing, Nothing, Uri.UnescapeDataString(response.Headers.Location.OriginalString))
            Html = response.Content.ReadAsStringAsync().Result
            Return Html
        End Using
    End Function

    ''' <summary>The fields a browser posts: inputs other than buttons, checked boxes, selected options and text areas.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim name As String = Attribute(tag.Value, "name")
            Dim type As String = If(Attribute(tag.Value, "type"), "text").ToLowerInvariant
            If name Is Nothing OrElse {"submit", "button", "image"}.Contains(type) OrElse tag.Value.Contains("disabled=""disabled""") Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not tag.Value.Contains("checked=""checked""") Then Continue For
            fields(name) = If(Attribute(tag.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each sel As Match In Regex.Matches(Html, "<select\b[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim chosen As Match = Regex.Match(sel.Groups(2).Value, "<option[^>]*selected=""selected""[^>]*value=""([^""]*)""|<option[^>]*value=""([^""]*)""")
            If chosen.Success Then fields(sel.Groups(1).Value) = WebUtility.HtmlDecode(chosen.Groups(1).Value & chosen.Groups(2).Value)
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea\b[^>]*name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            fields(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value).TrimStart(ChrW(13), ChrW(10))
        Next
        Return fields
    End Function

    ''' <summary>The value attribute of the input with the name (or id).</summary>
    Public Function Value(ByVal name As String) As String
        Dim tag As Match = Regex.Match(Html, "<input\b[^>]*(name|id)=""" & Regex.Escape(name) & """[^>]*>")
        Return If(tag.Success, Attribute(tag.Value, "value"), Nothing)
    End Function

    ''' <summary>The trimmed text inside the element with the id.</summary>
    Public Function Text(ByVal id As String) As String
        Dim element As Match = Regex.Match(Html, "<(\w+)[^>]*id=""" & Regex.Escape(id) & """[^>]*>(.*?)</\1>", RegexOptions.Singleline)
        Return If(element.Success, WebUtility.HtmlDecode(element.Groups(2).Value).Trim, Nothing)
    End Function

    ''' <summary>The scripts that the server registered for this page.</summary>
    Public Function Scripts() As String
        Return String.Join(vbLf, Regex.Matches(Html, "//<!\[CDATA\[(.*?)//\]\]>", RegexOptions.Singleline).Cast(Of Match).Select(Function(m) m.Groups(1).Value))
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Dim found As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(found.Success, WebUtility.HtmlDecode(found.Groups(1).Value), Nothing)
    End Function

End Class
