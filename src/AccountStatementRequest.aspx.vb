Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports System.Security.Principal
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Security.Cryptography
Imports Pelravia.Bank
Imports Pelravia.WebLibrary
Imports MelleLio.WsHelpDesk.Proxy
Imports Pelravia.UserControls
Imports System.Net.Mail

Partial Public Class AccountStatementRequest
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Validates the date range, finds the selected account row and sends the request to the
    ''' help-desk service. A value that is not a date makes DateTime.Parse throw, and the Catch
    ''' below shows that message. Because Or is used rather than OrElse, both dates are parsed even
    ''' when the first comparison is already true.
    ''' </summary>
    Protected Sub uxAcSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uxAcSubmit.Click
        Try
            Dim resultSaveAkRequest As Integer
            Dim OrgElementid As Int32
            If DateTime.Now < DateTime.Parse(uxToDate.Text) Or DateTime.Now < DateTime.Parse(uxFromDate.Text) Then
                MessageBox.Show("From Date or To Date can not be greater than todays date.", MessageBox.eMessageType.Error)
                Exit Sub
            ElseIf DateTime.Parse(uxFromDate.Text).AddYears(1).Date < DateTime.Parse(uxToDate.Text) Then
                MessageBox.Show("Statement can not be issue for more than 1 year.", MessageBox.eMessageType.Error)
                Exit Sub
            ElseIf DateTime.Parse(uxFromDate.Text) > DateTime.Parse(uxToDate.Text) Then
                MessageBox.Show("From date can not be greater than To date.", MessageBox.eMessageType.Error)
                Exit Sub
            End If

            Dim I As Integer
            ' If several rows are checked, the last one wins. If none is checked, OrgElementid
            ' stays 0 and is still sent.
            For I = 0 To uxAccoutstatementGrid.Rows.Count - 1
                Dim uxselectrdo = DirectCast(uxAccoutstatementGrid.Rows(I).Cells(0).FindControl("uxselectrdo"), RadioButton)
                If uxselectrdo.Checked Then
                    OrgElementid = Convert.ToInt32(uxAccoutstatementGrid.DataKeys(I).Item("OrgElementId"))
                End If
            Next
            Dim objRequestClient As Global.MelleLio.WsHelpDesk.Proxy.RequestClient
            objRequestClient = New Global.MelleLio.WsHelpDesk.Proxy.RequestClient

            ' ViewState("AccountId") was written by LoadDetails, which Page_Load runs before this
            ' click handler on every postback, so it matches the currently checked row. The
            ' service takes the To date before the From date.
            resultSaveAkRequest = objRequestClient.SaveAccountSatementRequest(SessionHelper.User.UserId, OrgElementid, CInt(ViewState("AccountId")), uxToDate.Text, uxFromDate.Text)
            objRequestClient.Close()
            ' A positive result is the new request ID; any other value is reported as a duplicate
            ' request.
            If resultSaveAkRequest > 0 Then
                MessageBox.Show(String.Format("Account Statement submitted successfully and your Request ID is [ {0} ]", resultSaveAkRequest.ToString), MessageBox.eMessageType.Information)

            Else
                MessageBox.Show("Request already submitted.", MessageBox.eMessageType.Alert)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageBox.eMessageType.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The grid is bound only on the first request so that the radio-button choice survives
    ''' postbacks. LoadDetails runs every time to refresh the stored account ID, the display number
    ''' and the submit button state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            If IsPostBack = False Then
                BindAccountGrid()
            End If
            LoadDetails()
        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageBox.eMessageType.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid from the authentication service for the current user and parent login. It
    ''' pre-checks the first row so that LoadDetails always finds a selection; with no rows it stops
    ''' before indexing.
    ''' </summary>
    Public Sub BindAccountGrid()
        Dim ClientAuthenticationClient As New AuthenticationClient
        Dim HdAC As DataSet
        HdAC = ClientAuthenticationClient.GetHdAccountsAndMenus(SessionHelper.User.UserId, CInt(Session("ParentLoginId")))
        uxAccoutstatementGrid.DataSource = HdAC.Tables("Account")
        uxAccoutstatementGrid.DataBind()
        If uxAccoutstatementGrid.Rows.Count = 0 Then Exit Sub
        Dim uxselectrdo = DirectCast(uxAccoutstatementGrid.Rows(0).Cells(0).FindControl("uxselectrdo"), RadioButton)
        uxselectrdo.Checked = True
    End Sub
    ''' <summary>
    ''' For the checked row, fetches the account details and looks up the display number in the
    ''' cached session account list. It then enables or disables submission by account type. It
    ''' clears any earlier message first, so a disabling message shown here is the current one.
    ''' </summary>
    Private Sub LoadDetails()
        MessageBox.DisplayNone()
        Dim objClientGetAccountDetailsClient As Global.MelleLio.WsHelpDesk.Proxy.ClientClient
        Dim objDetailstDataSet As New Global.System.Data.DataSet
        Dim rowIndex As Integer
        For rowIndex = 0 To uxAccoutstatementGrid.Rows.Count - 1
            Dim uxselectrdo = DirectCast(uxAccoutstatementGrid.Rows(rowIndex).Cells(0).FindControl("uxselectrdo"), RadioButton)
            Dim hidgridaccountId = DirectCast(uxAccoutstatementGrid.Rows(rowIndex).Cells(0).FindControl("hidgridaccountId"), HiddenField)
            Dim OrgElementid As Int32
            If uxselectrdo.Checked Then
                ViewState("AccountId") = hidgridaccountId.Value
                OrgElementid = Convert.ToInt32(uxAccoutstatementGrid.DataKeys(rowIndex).Item("OrgElementId"))
                objClientGetAccountDetailsClient = New Global.MelleLio.WsHelpDesk.Proxy.ClientClient
                objDetailstDataSet = objClientGetAccountDetailsClient.GetAccountDetails(OrgElementid, hidgridaccountId.Value)
                objClientGetAccountDetailsClient.Close()
                Dim Acc As New DataSet
                Acc = DirectCast(Session("HelpDesk_AccountList"), DataSet)
                ' If no cached row matches the account ID, the label keeps its previous text.
                For Each dr As DataRow In Acc.Tables("account").Rows
                    If CInt(dr("accountid")) = CInt(hidgridaccountId.Value) Then
                        uxAccountNumberForDisplay.Text = CStr(dr("AccountNumberWithHead"))
                        Exit For
                    End If
                Next
                Dim accountTypeCode As Integer
                ' Only the first row of the first details table is read; an empty result makes
                ' this line throw.
                accountTypeCode = Convert.ToInt32(objDetailstDataSet.Tables(0).Rows(0)("AccountTypeCode").ToString)
                ' Type 1 blocks statements with a configured message, and types 2 to 8 allow them.
                ' Any other code leaves the button in whatever state it already had.
                Select Case accountTypeCode
                    Case 1
                        MessageBox.Show(ApplicationHelper.GetMessage("AccountStatement", "Hd_AcStatementFd"), MessageBox.eMessageType.Error)
                        PageHelper.ResetControls(eControlState.Disable, uxAcSubmit)
                    Case 2
                        PageHelper.ResetControls(eControlState.Enable, uxAcSubmit)
                    Case 3
                        PageHelper.ResetControls(eControlState.Enable, uxAcSubmit)
                    Case 4
                        PageHelper.ResetControls(eControlState.Enable, uxAcSubmit)
                    Case 5
                        PageHelper.ResetControls(eControlState.Enable, uxAcSubmit)
                    Case 6
                        PageHelper.ResetControls(eControlState.Enable, uxAcSubmit)
                    Case 7
                        PageHelper.ResetControls(eControlState.Enable, uxAcSubmit)
                    Case 8
                        PageHelper.ResetControls(eControlState.Enable, uxAcSubmit)
                End Select
            End If

        Next
    End Sub
    ''' <summary>
    ''' Resets both date boxes to today's date, formatted by the current culture, and hides any
    ''' message.
    ''' </summary>
    Protected Sub uxCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uxCancel.Click
        uxFromDate.Text = Now.Date
        uxToDate.Text = Now.Date
        MessageBox.DisplayNone()
    End Sub
    ''' <summary>
    ''' Reads the single help-desk mail configuration row. That row supplies the sender address, the
    ''' SMTP host, and the user name and password used to log in. It then sends the statement file
    ''' to the given address as an HTML message with the file attached.
    ''' </summary>
    Private Sub SendMail(ByVal Email As String, ByVal attchedFilePath As String)
        Dim EmailTo As String = Nothing
        Dim queryStr As New StringBuilder
        Dim ds As New DataSet
        Try
            queryStr.Append("SELECT TOP 1 * FROM hd_emailconfig  ")

            ds = AdDataAccessComponent.Select(queryStr.ToString(), "BankHoConnectionString")

            ' The check sits behind OrElse, so the DBNull test runs first and String.IsNullOrEmpty
            ' never receives a DBNull value. An empty configuration table has no row 0, so it
            ' throws here, and the Catch below reports it.
            If IsDBNull(ds.Tables(0).Rows(0).Item("EmailId")) OrElse (String.IsNullOrEmpty(ds.Tables(0).Rows(0).Item("EmailId"))) Then
                MessageBox.Show("Help Desk Email-ID is not Configured.")
                Exit Sub
            End If
            EmailTo = Email
            Dim EmailFrom As String = ds.Tables(0).Rows(0).Item("EmailId").ToString()
            Dim EmailSubject As String
            EmailSubject = "Bank Account Statement Details"
            Dim EmailBody As New StringBuilder
            EmailBody.Length = 0

            EmailBody.Append("<br>Dear Sir/Madam,<br>")
            EmailBody.Append("<br>In an endeavour to make banking more convenient for you, we have enclosed a copy of your bank account statement in a PDF format.<br>")
            EmailBody.Append("<br>We hope that this e-mail statement will help you keep better track of your account(s) and investments.<br>")

            Dim message As New MailMessage(EmailFrom.ToString(), EmailTo.ToString(), EmailSubject.ToString(), EmailBody.ToString())
            message.Priority = MailPriority.High
            message.IsBodyHtml = True
            message.Attachments.Add(New Attachment(attchedFilePath))

            Dim smtp = New SmtpClient(ds.Tables(0).Rows(0).Item("SmtpClient").ToString())
            ' Setting UseDefaultCredentials first and then assigning Credentials below means the
            ' explicit configured account is the one used for the login. The timeout of 10000 is
            ' in milliseconds, which is 10 seconds.
            smtp.UseDefaultCredentials = True
            smtp.DeliveryMethod = SmtpDeliveryMethod.Network
            smtp.Timeout = 10000

            Dim EmailId As String = ds.Tables(0).Rows(0).Item("EmailId").ToString()

            Dim PasswordText As String = ds.Tables(0).Rows(0).Item("PasswordText").ToString()

            smtp.Credentials = New System.Net.NetworkCredential(EmailId, PasswordText)
            smtp.Send(message)
        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageBox.eMessageType.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinding for the new page re-checks that page's first row. LoadDetails is then run again so
    ''' that the account ID and button state follow the new page instead of the row selected before
    ''' the page change.
    ''' </summary>
    Protected Sub uxAccoutstatementGrid_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles uxAccoutstatementGrid.PageIndexChanging
        uxAccoutstatementGrid.PageIndex = e.NewPageIndex
        BindAccountGrid()

        LoadDetails()
    End Sub
    ''' <summary>
    ''' The grid's Edit command is used as a show/hide toggle for each row's balance. The link's
    ''' current text decides the direction.
    ''' </summary>
    Private Sub uxAccoutstatementGrid_RowEditing(sender As Object, e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles uxAccoutstatementGrid.RowEditing
        If CType(uxAccoutstatementGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = "Show Balance" Then
            Dim hdBalance As String
            hdBalance = CType(uxAccoutstatementGrid.Rows(e.NewEditIndex).FindControl("hdBalance"), HiddenField).Value
            ' Positive balances are labelled Cr, and zero or negative balances are labelled Dr,
            ' using the absolute value with two decimals. For example, "-1250.5" shows "1250.50 Dr
            ' " and "300" shows "300.00 Cr ".
            CType(uxAccoutstatementGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = Math.Abs(CDbl(hdBalance)).ToString("F2") + IIf(CDbl(hdBalance) > 0, " Cr ", " Dr ")
            CType(uxAccoutstatementGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).ForeColor = Drawing.Color.Navy
            CType(uxAccoutstatementGrid.Rows(e.NewEditIndex).FindControl("uxHideBalance"), LinkButton).Visible = True
        Else
            ' Restores the hidden state, so the next Edit on this row shows the balance again.
            CType(uxAccoutstatementGrid.Rows(e.NewEditIndex).FindControl("uxHideBalance"), LinkButton).Visible = False
            CType(uxAccoutstatementGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = "Show Balance"
        End If
    End Sub
End Class
