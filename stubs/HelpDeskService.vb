'Stand-in for the help desk web service, which can't be had here: its MelleLio.WsHelpDesk.Proxy clients, with only the
'members that the page calls. The accounts come from the data file that web.config's HelpDeskData names (HelpDeskData.xml);
'requests are recorded in memory while the site runs.
Namespace MelleLio.WsHelpDesk.Proxy

    Friend Class HelpDeskData
        Private Shared data As DataSet
        Private Shared ReadOnly requests As New List(Of String)

        Friend Shared Function Accounts(ByVal filter As String) As DataSet
            SyncLock requests
                If data Is Nothing Then
                    data = New DataSet()
                    data.ReadXml(IO.Path.Combine(HttpRuntime.AppDomainAppPath, ConfigurationManager.AppSettings("HelpDeskData")))
                End If
                Dim result As New DataSet()
                result.Tables.Add(New DataView(data.Tables("Account"), filter, "", DataViewRowState.CurrentRows).ToTable("Account"))
                Return result
            End SyncLock
        End Function

        'Returns the request's new id, or 0 when the same request is already recorded.
        Friend Shared Function Record(ByVal request As String) As Integer
            SyncLock requests
                If requests.Contains(request) Then Return 0
                requests.Add(request)
                Return requests.Count
            End SyncLock
        End Function
    End Class

    Public Class AuthenticationClient
        Public Function GetHdAccountsAndMenus(ByVal userId As Integer, ByVal parentLoginId As Integer) As DataSet
            Return HelpDeskData.Accounts(String.Format("UserId = '{0}'", userId))
        End Function
    End Class

    Public Class ClientClient
        Public Function GetAccountDetails(ByVal orgElementId As Integer, ByVal accountId As Integer) As DataSet
            Return HelpDeskData.Accounts(String.Format("OrgElementId = '{0}' AND AccountId = '{1}'", orgElementId, accountId))
        End Function

        Public Sub Close()
        End Sub
    End Class

    Public Class RequestClient
        Public Function SaveAccountSatementRequest(ByVal userId As Integer, ByVal orgElementId As Integer, ByVal accountId As Integer, ByVal toDate As Date, ByVal fromDate As Date) As Integer
            Return HelpDeskData.Record(String.Join("|", userId, orgElementId, accountId, toDate.ToString("yyyy-MM-dd"), fromDate.ToString("yyyy-MM-dd")))
        End Function

        Public Sub Close()
        End Sub
    End Class
End Namespace
