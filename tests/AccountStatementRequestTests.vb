'One test a job of AccountStatementRequest.aspx, through the started site, then the rules that submitting rests on.
Public Class AccountStatementRequestTests
    ''' <summary>
    ''' Invariant culture keeps the yyyy-MM-dd text the same on any machine: Day(0) is today,
    ''' Day(-1) yesterday.
    ''' </summary>
    Private Shared Function Day(ByVal days As Integer) As String
        Return Date.Today.AddDays(days).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub OpeningShowsTheFirstFiveAccountsWithTheFirstSelected()
        Dim page As New PageClient()
        Assert.Equal({"0011001001", "0011001002", "0012001003", "0012001004", "0013001005"}, page.Accounts)
        ' Grid rows are numbered from ctl02, so this is the first row; selection shows as a
        ' checked attribute.
        Assert.True(page.Input(PageClient.Grid & "$ctl02$uxselectrdo").ContainsKey("checked"))
        Assert.Equal("SB/0011001001", page.AccountNumber)
        ' An empty string means the message label was not rendered at all.
        Assert.Equal("", page.Message)
    End Sub

    <Fact>
    Public Sub SelectingAnAccountShowsItsNumberAndBlocksAFixedDeposit()
        Dim page As New PageClient()
        ' Row ctl03 is the second account, a fixed deposit.
        page.SelectRow("ctl03")
        Assert.Equal("FD/0011001002", page.AccountNumber)
        Assert.Equal("error: An account statement can not be requested for a fixed deposit account.", page.Message)
        ' Input reads the rendered disabled attribute of the Submit button.
        Assert.True(page.Input("ctl00$CPH_HelpDesk$uxAcSubmit").ContainsKey("disabled"))
        'The current account's type code is 2, which enables Submit again.
        page.SelectRow("ctl04")
        Assert.Equal("CA/0012001003", page.AccountNumber)
        Assert.Equal("", page.Message)
        Assert.False(page.Input("ctl00$CPH_HelpDesk$uxAcSubmit").ContainsKey("disabled"))
    End Sub

    <Fact>
    Public Sub PagingShowsTheSecondPage()
        Dim page As New PageClient()
        ' Page$2 is the grid's paging argument; five accounts fill the first page, so the second
        ' holds the last two of seven.
        page.Post(PageClient.Grid, "Page$2")
        Assert.Equal({"0013001006", "0011001007"}, page.Accounts)
        ' The shown account follows the first row of the new page.
        Assert.Equal("OD/0013001006", page.AccountNumber)
    End Sub

    <Fact>
    Public Sub ShowBalanceShowsTheAmountAndHideBalanceHidesIt()
        Dim page As New PageClient()
        page.Post(PageClient.Grid & "$ctl02$uxShowBalance", "")
        ' The captured text is row 0's link, showing the amount with Cr or Dr and a trailing
        ' space.
        Assert.Equal("15230.50 Cr ", page.Find("uxShowBalance_0""[^>]*>([^<]*)<"))
        page.Post(PageClient.Grid & "$ctl04$uxShowBalance", "")
        Assert.Equal("2500.75 Dr ", page.Find("uxShowBalance_2""[^>]*>([^<]*)<"))
        ' Showing another row's balance leaves row ctl02's Hide control in place.
        Assert.Contains("ctl02$uxHideBalance", page.Html)
        page.Post(PageClient.Grid & "$ctl02$uxHideBalance", "")
        Assert.Equal("Show Balance", page.Find("uxShowBalance_0""[^>]*>([^<]*)<"))
        Assert.DoesNotContain("ctl02$uxHideBalance", page.Html)
    End Sub

    <Fact>
    Public Sub SubmittingRecordsTheRequestOnce()
        Dim page As New PageClient()
        page.Submit(Day(-30), Day(-1))
        ' Request ids come from the stub's running count, shared by every test while the site
        ' runs, so only a positive number is required.
        Assert.Matches("^information: Account Statement submitted successfully and your Request ID is \[ [1-9]\d* \]$", page.Message)
        page.Submit(Day(-30), Day(-1))
        ' The same user, account and dates make an identical request key, so Record returns 0 and
        ' the page alerts.
        Assert.Equal("alert: Request already submitted.", page.Message)
    End Sub

    <Fact>
    Public Sub CancelPutsTodayInBothDates()
        Dim page As New PageClient()
        ' Post drops submit inputs, so the Cancel button is added by hand; the From date is
        ' changed first so that the reset can be seen.
        page.Post("", "", New Dictionary(Of String, String) From {{"ctl00$CPH_HelpDesk$uxFromDate$uxDate", Day(-9)}, {"ctl00$CPH_HelpDesk$uxCancel", "Cancel"}})
        ' The page writes dates back as M/d/yyyy, not in the posted yyyy-MM-dd.
        Dim today = Date.Today.ToString("M/d/yyyy", CultureInfo.InvariantCulture)
        Assert.Equal(today, page.Input("ctl00$CPH_HelpDesk$uxFromDate$uxDate")("value"))
        Assert.Equal(today, page.Input("ctl00$CPH_HelpDesk$uxToDate$uxDate")("value"))
        Assert.Equal("", page.Message)
    End Sub

    'Each rule's message stands where a recorded request would have put the success or "already submitted" message.
    <Fact>
    Public Sub SubmittingRejectsDatesThatBreakTheRules()
        Dim page As New PageClient()
        ' Tomorrow as To date breaks the today rule.
        page.Submit(Day(-1), Day(1))
        Assert.Equal("error: From Date or To Date can not be greater than todays date.", page.Message)
        ' A two-year span breaks the one-year limit.
        page.Submit(Date.Today.AddYears(-2).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), Day(0))
        Assert.Equal("error: Statement can not be issue for more than 1 year.", page.Message)
        ' From after To breaks the order rule.
        page.Submit(Day(-1), Day(-2))
        Assert.Equal("error: From date can not be greater than To date.", page.Message)
        ' An empty From date only has to give some error; checking for "submitted" rules out both
        ' the success and the already-submitted message.
        page.Submit("", Day(-1))
        Assert.StartsWith("error: ", page.Message)
        Assert.DoesNotContain("submitted", page.Message)
    End Sub
End Class
