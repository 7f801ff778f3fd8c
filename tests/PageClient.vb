'A browser's part in the tests: it opens AccountStatementRequest.aspx on the site that site.sh started (SITE_URL)
'and posts the page's form back as its own script would, with __VIEWSTATE, __EVENTVALIDATION and __EVENTTARGET.
Public Class PageClient
    Public Const Grid As String = "ctl00$CPH_HelpDesk$uxAccoutstatementGrid"
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Private ReadOnly address As String = Environment.GetEnvironmentVariable("SITE_URL") & "/AccountStatementRequest.aspx"
    Public Html As String

    Public Sub New()
        Html = client.GetStringAsync(address).Result
    End Sub

    'The attributes of each input of the page.
    Public Function Inputs() As IEnumerable(Of Dictionary(Of String, String))
        Return Regex.Matches(Html, "<input ([^>]*)>").Select(Function(input) Regex.Matches(input.Groups(1).Value, "(\w+)=""([^""]*)""").ToDictionary(Function(a) a.Groups(1).Value, Function(a) WebUtility.HtmlDecode(a.Groups(2).Value)))
    End Function

    Public Function Input(ByVal name As String) As Dictionary(Of String, String)
        Return Inputs().Single(Function(attributes) attributes("name") = name)
    End Function

    'Posts the form's inputs as they stand (checked radio buttons only, no buttons), with the given changes (Nothing removes).
    Public Sub Post(ByVal target As String, ByVal argument As String, Optional ByVal changes As Dictionary(Of String, String) = Nothing)
        Dim fields As New Dictionary(Of String, String)
        For Each attributes In Inputs()
            If attributes("type") = "submit" OrElse (attributes("type") = "radio" AndAlso Not attributes.ContainsKey("checked")) Then Continue For
            fields(attributes("name")) = If(attributes.ContainsKey("value"), attributes("value"), "")
        Next
        fields("__EVENTTARGET") = target
        fields("__EVENTARGUMENT") = argument
        For Each change In If(changes, New Dictionary(Of String, String))
            If change.Value Is Nothing Then fields.Remove(change.Key) Else fields(change.Key) = change.Value
        Next
        Dim response = client.PostAsync(address, New FormUrlEncodedContent(fields)).Result
        Html = response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
    End Sub

    'Clicks the radio button of a grid row (ctl02 is the first): its script unchecks the others and posts back.
    Public Sub SelectRow(ByVal row As String)
        Dim radios = Inputs().Where(Function(attributes) attributes("type") = "radio").ToDictionary(Function(attributes) attributes("name"), Function(attributes) CStr(Nothing))
        radios(Grid & "$" & row & "$uxselectrdo") = "uxselectrdo"
        Post(Grid & "$" & row & "$uxselectrdo", "", radios)
    End Sub

    Public Sub Submit(ByVal fromDate As String, ByVal toDate As String)
        Post("", "", New Dictionary(Of String, String) From {
            {"ctl00$CPH_HelpDesk$uxFromDate$uxDate", fromDate},
            {"ctl00$CPH_HelpDesk$uxToDate$uxDate", toDate},
            {"ctl00$CPH_HelpDesk$uxAcSubmit", "Submit"}})
    End Sub

    Public Function Find(ByVal pattern As String) As String
        Return Regex.Match(Html, pattern).Groups(1).Value
    End Function

    Public ReadOnly Property AccountNumber As String
        Get
            Return Find("id=""ctl00_CPH_HelpDesk_uxAccountNumberForDisplay"">([^<]*)<")
        End Get
    End Property

    'The shown message as "class: text", or "" when none shows.
    Public ReadOnly Property Message As String
        Get
            Dim shown = Regex.Match(Html, "id=""ctl00_uxMessage"" class=""message ([^""]*)"">([^<]*)<")
            Return If(shown.Success, shown.Groups(1).Value & ": " & WebUtility.HtmlDecode(shown.Groups(2).Value), "")
        End Get
    End Property

    Public ReadOnly Property Accounts As String()
        Get
            Return Regex.Matches(Html, "<td align=""left"">(\d+)</td>").Select(Function(m) m.Groups(1).Value).ToArray()
        End Get
    End Property
End Class
