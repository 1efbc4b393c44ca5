Imports System.Net.Http
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization
Imports Xunit

''' <summary>
''' The page's browser script in headless Chromium, driven through chromedriver's WebDriver
''' protocol: a user fills the form through the lookup boxes and saves.
''' </summary>
Public Class BrowserTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts its own chromedriver on the
    ''' fixed port 9517 and Dispose kills it again.
    ''' </summary>
    Private ReadOnly driver As Process
    Private ReadOnly client As New HttpClient
    Private ReadOnly json As New JavaScriptSerializer
    ''' <summary>
    ''' Stays Nothing until the session exists; Command leaves the /session/{id} part out of the
    ''' address while it is Nothing, which is how the session request itself reaches the driver's
    ''' root.
    ''' </summary>
    Private ReadOnly session As String

    Public Sub New()
        TestData.EnsureLoaded()
        driver = Process.Start(New ProcessStartInfo("chromedriver", "--port=9517") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim options As New Dictionary(Of String, Object) From {{"binary", "/usr/bin/chromium"}, {"args", New String() {"--headless", "--no-sandbox",
            "--disable-gpu", "--disable-quic", "--no-first-run", "--disable-background-networking", "--disable-component-update", "--disable-sync",
            "--window-size=1400,1000"}}}
        Dim capabilities As New Dictionary(Of String, Object) From {{"alwaysMatch", New Dictionary(Of String, Object) From {{"goog:chromeOptions", options}}}}
        ' While chromedriver is still starting, the refused connection surfaces from .Result as an
        ' AggregateException, so the request is retried every 200 ms, about ten seconds in all.
        ' The filter lets the fiftieth failure escape, and an error answer from the driver is not
        ' caught at all.
        For attempt As Integer = 1 To 50
            Try
                session = CStr(Command("POST", "/session", New Dictionary(Of String, Object) From {{"capabilities", capabilities}})("sessionId"))
                Exit For
            Catch ex As AggregateException When attempt < 50
                Thread.Sleep(200)
            End Try
        Next
    End Sub

    Private Function Command(ByVal method As String, ByVal path As String, Optional ByVal body As Object = Nothing) As Dictionary(Of String, Object)
        Dim request As New HttpRequestMessage(New HttpMethod(method), "http://127.0.0.1:9517" & If(session Is Nothing, "", "/session/" & session) & path)
        If body IsNot Nothing Then request.Content = New StringContent(json.Serialize(body), Encoding.UTF8, "application/json")
        Dim answer As String = client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
        ' WebDriver wraps every answer in "value". An error arrives as an object with an "error"
        ' key and is thrown with the path. Any other value that is not an object (a script's
        ' string, boolean, number or null) is wrapped under "value", so callers can always index
        ' the result.
        Dim value As Object = json.Deserialize(Of Dictionary(Of String, Object))(answer)("value")
        Dim result As Dictionary(Of String, Object) = TryCast(value, Dictionary(Of String, Object))
        If result IsNot Nothing AndAlso result.ContainsKey("error") Then Throw New InvalidOperationException(path & ": " & CStr(result("message")))
        Return If(result, New Dictionary(Of String, Object) From {{"value", value}})
    End Function

    ''' <summary>Runs script in the page (arguments as arguments[0], ...) and returns its result.</summary>
    Private Function Js(ByVal script As String, ByVal ParamArray args() As Object) As Object
        ' The ParamArray goes over as the JSON "args" array, which the page sees as arguments[0]
        ' and onward.
        Return Command("POST", "/execute/sync", New Dictionary(Of String, Object) From {{"script", script}, {"args", args}})("value")
    End Function

    ''' <summary>Waits up to ten seconds for the script to return true.</summary>
    Private Sub WaitFor(ByVal condition As String, ByVal ParamArray args() As Object)
        For i As Integer = 1 To 100
            ' The !! turns a count, string or null into a boolean, and True.Equals returns False
            ' rather than throwing on a Nothing result; 100 tries 100 ms apart make the ten
            ' seconds.
            If True.Equals(Js("return !!(" & condition & ");", args)) Then Return
            Thread.Sleep(100)
        Next
        ' The page's #divMessage text is added so that a message shown by the server appears in
        ' the failure.
        Throw New TimeoutException(condition & " " & String.Join(" ", args) & vbLf & CStr(Js("return $('#divMessage').text();")))
    End Sub

    Private Sub Element(ByVal css As String, ByVal action As String, Optional ByVal text As String = Nothing)
        ' Before jQuery is on the page, as on the sign-in form, the element only has to exist.
        WaitFor("window.$ ? $(arguments[0]).is(':visible') : document.querySelector(arguments[0])", css)
        ' The element reference is a one-entry object keyed by WebDriver's element identifier, so
        ' its only value is the id.
        Dim id As String = CStr(Command("POST", "/element", New Dictionary(Of String, Object) From {{"using", "css selector"}, {"value", css}}).Values.First)
        ' Actions without text still need an empty JSON object as the body.
        Command("POST", "/element/" & id & "/" & action, If(text Is Nothing, New Dictionary(Of String, Object), New Dictionary(Of String, Object) From {{"text", text}}))
    End Sub

    ''' <summary>Types into a lookup box and clicks the first entry of its list.</summary>
    Private Sub Pick(ByVal box As String, ByVal text As String)
        Element(box, "clear")
        Element(box, "value", text)
        ' The list must be visible and contain at least one entry whose link calls Insert before
        ' the first anchor in #divLookup is clicked.
        WaitFor("$('#divLookup:visible a[href^=""javascript:Insert""], #divLookup:visible a[onclick*=""Insert""]').length")
        Element("#divLookup a", "click")
    End Sub

    ''' <summary>Marks the next partial postback's end in window.postedBack.</summary>
    Private Sub ExpectPostBack()
        ' The flag is reset before each click so that the end of an earlier postback cannot
        ' satisfy the wait; every added handler only sets it to true.
        Js("window.postedBack = false; Sys.WebForms.PageRequestManager.getInstance().add_endRequest(function () { window.postedBack = true; });")
    End Sub

    ''' <summary>Clicks and waits for the partial postback it starts to end.</summary>
    Private Sub ClickAndWait(ByVal css As String)
        ' Arming before the click means a postback that ends quickly is still seen.
        ExpectPostBack()
        Element(css, "click")
        WaitFor("window.postedBack")
    End Sub

    Private Sub OpenWithPatient()
        Command("POST", "/url", New Dictionary(Of String, Object) From {{"url", Browser.Site & "/PAssessment/Assessment.aspx?DoCode=TD01"}})
        ' Without a session the site shows the sign-in form; after posting it the browser returns
        ' to the assessment page, whose patient box is then awaited.
        If CBool(Js("return !!document.getElementById('UserCode');")) Then
            Element("#UserCode", "value", "NURSE")
            ' The hospital code box holds a default value, so it is cleared before T01 is typed.
            Element("#HoCode", "clear")
            Element("#HoCode", "value", "T01")
            Element("#btnSignIn", "click")
            WaitFor("window.$ && $('#txtPatientID').length")
        End If
        Element("#txtPatientID", "value", "TP000001")
        ' The single character sent next starts a partial postback; the wait requires both its end
        ' and the patient's name in #lblName.
        ExpectPostBack()
        Element("#txtPatientID", "value", ChrW(&HE007))
        WaitFor("window.postedBack && $('#lblName').text().trim() == 'Test Plain'")
        Pick("#txtRoomCategory", "test w")
        WaitFor("$('#lblRoom').text() == '2400.00'")
    End Sub

    <Fact>
    Public Sub FillAndSaveThroughTheLookupBoxes()
        OpenWithPatient()
        Pick("#txtAdissionReason", "test r")
        Assert.Equal("TR1", Js("return $('#hidAdmissReasonCode').val();"))
        Element("#txtAdmissionDate", "value", "22/12/2026")
        Element("#chkAdmnResQ", "click")
        Pick("#txtAdmDoctor", "surgeon")
        Assert.Equal("TD02", Js("return $('#hidAdmDoctor').val();"))
        Element("input[id$=txtExpDate]", "value", "23/12/2026")
        Pick("input[id$=txtSurgery]", "test surgery a")
        Pick("input[id$=txtDocName]", "surgeon")
        Pick("input[id$=txtAnesthesia]", "spinal")
        ' The row total is checked before the row is added, and #lblSurgery is checked again after
        ' the postback.
        Assert.Equal("13000.00", Js("return $('input[id$=txtTotalAmt]').val();"))
        ClickAndWait("input[id^=rptSurgery][id$=imgAdd]")
        Assert.Equal("13000.00", Js("return $('#lblSurgery').text();"))
        Pick("input[id$=txtInvestigation]", "scan")
        ClickAndWait("input[id^=rptInvestigation][id$=imgAdd]")
        Assert.Equal("1200.00", Js("return $('#lblInvestigation').text();"))
        Js("ClickTab();")
        ClickAndWait("input[id^=rptRoomDet][id$=imgDelete_1]")
        Assert.Equal("2000.00", Js("return $('#lblRoom').text();"))
        Pick("input[id$=txtRoomDet]", "nursing")
        Element("input[id^=rptRoomDet][id$=txtDays]", "clear")
        Element("input[id^=rptRoomDet][id$=txtDays]", "value", "3")
        ClickAndWait("input[id^=rptRoomDet][id$=imgAdd]")
        Assert.Equal("16800.00", Js("return $('#lblTotal').text();"))
        Element("#txtEstimatedAmt", "value", "20000")
        ClickAndWait("#btnSave")
        WaitFor("$('#divMessage').text().indexOf('Data saved successfully') >= 0")
        Assert.StartsWith("T01/", CStr(Js("return $('#lblAssessmentCode').text().trim();")))
        ' The doctor is read back from the database row keyed by the assessment number the page
        ' shows, not from the page.
        Assert.Equal("TD02", TestData.Scalar("SELECT DO_CODE FROM ADMNREQUEST WHERE PAN_CODE = @p0", CLng(Js("return $('#lblAssessmentNo').text();"))))
        ' Opened to view after the save: the assessment cannot be changed, its other actions stay open.
        Assert.Equal(True, Js("return $('#txtEstimatedAmt').prop('disabled');"))
        ' After saving, inputs are disabled but Calculate All still posts back and reports
        ' success.
        ClickAndWait("#btnCalculateAll")
        WaitFor("$('#divMessage').text().indexOf('Recalculated successfully') >= 0")
    End Sub

    <Fact>
    Public Sub SaveWithoutAdmissionReasonWarns()
        OpenWithPatient()
        Element("#txtAdmissionDate", "value", "22/12/2026")
        ClickAndWait("#btnSave")
        WaitFor("$('#divMessage').text().indexOf('Enter admission reason.') >= 0")
        Assert.Equal("", Js("return $('#lblAssessmentCode').text().trim();"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The session is deleted only if it was created; the driver process is killed either way.
        If session IsNot Nothing Then Command("DELETE", "")
        driver.Kill()
        client.Dispose()
    End Sub

End Class
