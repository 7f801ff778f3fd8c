'Stand-in for the site's sign-in, which is not part of this project: an HTTP module (web.config) that, at a session's
'first request, signs in the user whose id web.config's SignInUserId names, as the login page would.
Public Class SignInModule
    Implements IHttpModule

    Public Sub Init(ByVal application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.PostAcquireRequestState, AddressOf SignIn
    End Sub

    Private Sub SignIn(ByVal sender As Object, ByVal e As EventArgs)
        Dim session = HttpContext.Current.Session
        If session Is Nothing OrElse Pelravia.WebLibrary.SessionHelper.User IsNot Nothing Then Return
        Dim userId As Integer = CInt(ConfigurationManager.AppSettings("SignInUserId"))
        Pelravia.WebLibrary.SessionHelper.User = New Pelravia.Bank.BankUser With {.UserId = userId}
        session("ParentLoginId") = userId
        session("HelpDesk_AccountList") = New MelleLio.WsHelpDesk.Proxy.AuthenticationClient().GetHdAccountsAndMenus(userId, userId)
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
