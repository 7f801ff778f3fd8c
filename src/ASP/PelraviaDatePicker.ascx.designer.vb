Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class usercontrols_pelraviadatepicker_ascx
        Inherits Global.Pelravia.UserControls.PelraviaDatePicker

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/UserControls/PelraviaDatePicker.ascx"
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildDateTextBox() As TextBox
            Dim box As New TextBox()
            uxDate = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me.Page)
            box.ID = "uxDate"
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal control As usercontrols_pelraviadatepicker_ascx)
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(BuildDateTextBox())
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
        End Sub
    End Class
End Namespace
