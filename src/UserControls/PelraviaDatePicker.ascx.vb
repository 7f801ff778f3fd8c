Namespace Pelravia.UserControls

    'The date picker ~/UserControls/PelraviaDatePicker.ascx: a text box into which the user types a date.
    Public Class PelraviaDatePicker
        Inherits System.Web.UI.UserControl

        Protected WithEvents uxDate As Global.System.Web.UI.WebControls.TextBox

        Public Property Text As String
            Get
                Return uxDate.Text
            End Get
            Set(ByVal value As String)
                uxDate.Text = value
            End Set
        End Property
    End Class
End Namespace
