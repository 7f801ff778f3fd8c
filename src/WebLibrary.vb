Namespace Pelravia.WebLibrary

    Public Enum eControlState
        Enable
        Disable
    End Enum

    'Shows a message in the message place (uxMessage) of HelpDesk.master, marked by its type.
    Public Class MessageBox

        ''' <summary>
        ''' The lowercased member name becomes the label's second CSS class, so Error renders as
        ''' "message error", which PageClient.Message reads back as "error: ...".
        ''' </summary>
        Public Enum eMessageType
            Information
            Alert
            [Error]
        End Enum

        Private Shared Function MessagePlace() As Label
            ' This needs the current handler to be a Page whose master holds a Label named
            ' uxMessage; otherwise the result is Nothing or the casts throw, and Show and
            ' DisplayNone then fail.
            Return CType(CType(HttpContext.Current.Handler, Page).Master.FindControl("uxMessage"), Label)
        End Function

        Public Shared Sub Show(ByVal message As String, Optional ByVal type As eMessageType = eMessageType.Information)
            Dim place As Label = MessagePlace()
            place.Text = message
            place.CssClass = "message " & type.ToString().ToLowerInvariant()
            place.Visible = True
        End Sub

        Public Shared Sub DisplayNone()
            ' Only hides the label; the next Show overwrites text and class anyway.
            MessagePlace().Visible = False
        End Sub
    End Class

    'The signed-in user, kept in the session.
    Public Class SessionHelper
        Public Shared Property User As Pelravia.Bank.BankUser
            Get
                ' A session without the key yields Nothing, which SignInModule tests to sign in
                ' once per session.
                Return CType(HttpContext.Current.Session("User"), Pelravia.Bank.BankUser)
            End Get
            Set(ByVal value As Pelravia.Bank.BankUser)
                HttpContext.Current.Session("User") = value
            End Set
        End Property
    End Class

    'Messages of the site, from ~/App_Data/Messages.xml: <Messages><Section><Key>text</Key></Section></Messages>.
    Public Class ApplicationHelper
        Public Shared Function GetMessage(ByVal section As String, ByVal key As String) As String
            Dim messages As New XmlDocument()
            ' The file is loaded and parsed again on every call; nothing is cached.
            messages.Load(HttpContext.Current.Server.MapPath("~/App_Data/Messages.xml"))
            ' The path is relative to the root element, so a missing section or key leaves the
            ' node Nothing and InnerText throws.
            Return messages.DocumentElement.SelectSingleNode(section & "/" & key).InnerText
        End Function
    End Class

    Public Class PageHelper
        Public Shared Sub ResetControls(ByVal state As eControlState, ByVal ParamArray controls() As WebControl)
            For Each control As WebControl In controls
                ' Only Enable turns controls on; any other value turns them off, and an empty list
                ' changes nothing.
                control.Enabled = (state = eControlState.Enable)
            Next
        End Sub
    End Class
End Namespace
