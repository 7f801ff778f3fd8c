Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class accountstatementrequest_aspx
        Inherits Global.AccountStatementRequest
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/AccountStatementRequest.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies(9) As String
                dependencies(0) = "~/AccountStatementRequest.aspx.vb"
                dependencies(1) = "~/UserControls/VerticalMenu.ascx"
                dependencies(2) = "~/HelpDesk.master"
                dependencies(3) = "~/AccountStatementRequest.aspx"
                dependencies(4) = "~/UserControls/HorizontalMenu.ascx"
                dependencies(5) = "~/UserControls/HorizontalMenu.ascx.vb"
                dependencies(6) = "~/UserControls/VerticalMenu.ascx.vb"
                dependencies(7) = "~/UserControls/PELRAVIADatePicker.ascx.vb"
                dependencies(8) = "~/UserControls/PelraviaDatePicker.ascx"
                dependencies(9) = "~/HelpDesk.master.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildValidationSummary() As ValidationSummary
            Dim summary As New ValidationSummary()
            vldSummary = summary
            summary.TemplateControl = Me
            summary.ApplyStyleSheetSkin(Me)
            summary.ID = "vldSummary"
            summary.DisplayMode = ValidationSummaryDisplayMode.BulletList
            summary.ShowMessageBox = True
            summary.ShowSummary = False
            summary.HeaderText = "Please refer following error(s)."
            summary.Visible = False
            Return summary
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildSelectRadioButton() As RadioButton
            Dim radio As New RadioButton()
            radio.TemplateControl = Me
            radio.ApplyStyleSheetSkin(Me)
            radio.ID = "uxselectrdo"
            radio.AutoPostBack = True
            CType(radio, IAttributeAccessor).SetAttribute("onclick", "RadioCheck(this);")
            Return radio
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildAccountIdHiddenField() As HiddenField
            Dim hidden As New HiddenField()
            hidden.TemplateControl = Me
            hidden.ID = "hidgridaccountId"
            AddHandler hidden.DataBinding, AddressOf AccountIdHiddenField_DataBinding
            Return hidden
        End Function

        Public Sub AccountIdHiddenField_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HiddenField = CType(sender, HiddenField)
            hidden.Value = Convert.ToString(Me.Eval("AccountId"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildSelectColumnItem(ByVal target As Control)
            Dim radio As RadioButton
            Dim hidden As HiddenField
            Dim parser As IParserAccessor = target
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            radio = BuildSelectRadioButton()
            parser.AddParsedSubObject(radio)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            hidden = BuildAccountIdHiddenField()
            parser.AddParsedSubObject(hidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildSelectColumnHeaderStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
            style.CssClass = ".selnora-th"
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildSelectColumn() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf BuildSelectColumnItem), Nothing)
            BuildSelectColumnHeaderStyle(field.HeaderStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildAccountNumberHeaderStyle(ByVal style As TableItemStyle)
            style.CssClass = ".selnora-th"
            style.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildAccountNumberItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildAccountNumberColumn() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Account Number"
            field.DataField = "FullAccountNumber"
            BuildAccountNumberHeaderStyle(field.HeaderStyle)
            BuildAccountNumberItemStyle(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildAccountTypeHeaderStyle(ByVal style As TableItemStyle)
            style.CssClass = ".selnora-th"
            style.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildAccountTypeColumn() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Account Type"
            field.DataField = "AccountType"
            BuildAccountTypeHeaderStyle(field.HeaderStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildBranchNameHeaderStyle(ByVal style As TableItemStyle)
            style.CssClass = ".selnora-th"
            style.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildBranchNameColumn() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Branch Name"
            field.DataField = "BranchName"
            BuildBranchNameHeaderStyle(field.HeaderStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildShowBalanceButton() As LinkButton
            Dim button As New LinkButton()
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "uxShowBalance"
            CType(button, IAttributeAccessor).SetAttribute("AutoPostBack", "true")
            button.Text = "Show Balance"
            button.CommandName = "Edit"
            button.CausesValidation = False
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBalanceHiddenField() As HiddenField
            Dim hidden As New HiddenField()
            hidden.TemplateControl = Me
            hidden.ID = "hdBalance"
            AddHandler hidden.DataBinding, AddressOf BalanceHiddenField_DataBinding
            Return hidden
        End Function

        Public Sub BalanceHiddenField_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HiddenField = CType(sender, HiddenField)
            hidden.Value = Convert.ToString(Me.Eval("Balance"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildHideBalanceButton() As LinkButton
            Dim button As New LinkButton()
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "uxHideBalance"
            CType(button, IAttributeAccessor).SetAttribute("AutoPostBack", "true")
            button.Text = "Hide Balance"
            button.CommandName = "Edit"
            button.Visible = False
            button.CausesValidation = False
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildBalanceColumnItem(ByVal target As Control)
            Dim showButton As LinkButton
            Dim hidden As HiddenField
            Dim hideButton As LinkButton
            Dim parser As IParserAccessor = target
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            showButton = BuildShowBalanceButton()
            parser.AddParsedSubObject(showButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            hidden = BuildBalanceHiddenField()
            parser.AddParsedSubObject(hidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            hideButton = BuildHideBalanceButton()
            parser.AddParsedSubObject(hideButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildBalanceHeaderStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Left
            style.CssClass = ".selnora-th"
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildBalanceColumn() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf BuildBalanceColumnItem), Nothing)
            field.HeaderText = "Balance"
            BuildBalanceHeaderStyle(field.HeaderStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildGridColumns(ByVal columns As DataControlFieldCollection)
            Dim selectColumn As TemplateField = BuildSelectColumn()
            columns.Add(selectColumn)
            Dim accountNumberColumn As BoundField = BuildAccountNumberColumn()
            columns.Add(accountNumberColumn)
            Dim accountTypeColumn As BoundField = BuildAccountTypeColumn()
            columns.Add(accountTypeColumn)
            Dim branchNameColumn As BoundField = BuildBranchNameColumn()
            columns.Add(branchNameColumn)
            Dim balanceColumn As TemplateField = BuildBalanceColumn()
            columns.Add(balanceColumn)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildAccountStatementGrid() As GridView
            Dim grid As New GridView()
            uxAccoutstatementGrid = grid
            grid.TemplateControl = Me
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "uxAccoutstatementGrid"
            grid.Width = New Unit(100.0R, UnitType.Percentage)
            grid.AutoGenerateColumns = False
            grid.PageSize = 5
            Dim keyNames(0) As String
            keyNames(0) = "OrgElementId"
            grid.DataKeyNames = keyNames
            grid.AllowPaging = True
            BuildGridColumns(grid.Columns)
            Return grid
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildAccountNumberLabel() As Label
            Dim label As New Label()
            uxAccountNumberForDisplay = label
            label.TemplateControl = Me
            label.ApplyStyleSheetSkin(Me)
            label.ID = "uxAccountNumberForDisplay"
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFromDatePicker() As usercontrols_pelraviadatepicker_ascx
            Dim picker As New usercontrols_pelraviadatepicker_ascx()
            uxFromDate = picker
            picker.InitializeAsUserControl(Me.Page)
            picker.ID = "uxFromDate"
            Return picker
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildToDatePicker() As usercontrols_pelraviadatepicker_ascx
            Dim picker As New usercontrols_pelraviadatepicker_ascx()
            uxToDate = picker
            picker.InitializeAsUserControl(Me.Page)
            picker.ID = "uxToDate"
            Return picker
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildSubmitButton() As Button
            Dim button As New Button()
            uxAcSubmit = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "uxAcSubmit"
            button.CssClass = "btn btn-default"
            button.Text = "Submit"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildCancelButton() As Button
            Dim button As New Button()
            uxCancel = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "uxCancel"
            button.CssClass = "btn btn-default"
            button.Text = "Cancel"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildContent(ByVal target As Control)
            Dim summary As ValidationSummary = BuildValidationSummary()
            Dim grid As GridView
            Dim label As Label
            Dim fromPicker, toPicker As usercontrols_pelraviadatepicker_ascx
            Dim submitButton, cancelButton As Button
            Dim parser As IParserAccessor = target
            parser.AddParsedSubObject(summary)
            grid = BuildAccountStatementGrid()
            parser.AddParsedSubObject(grid)
            label = BuildAccountNumberLabel()
            parser.AddParsedSubObject(label)
            fromPicker = BuildFromDatePicker()
            parser.AddParsedSubObject(fromPicker)
            toPicker = BuildToDatePicker()
            parser.AddParsedSubObject(toPicker)
            submitButton = BuildSubmitButton()
            parser.AddParsedSubObject(submitButton)
            cancelButton = BuildCancelButton()
            parser.AddParsedSubObject(cancelButton)
            target.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderContent))
        End Sub

        Private Sub RenderContent(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & "    ")
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & "    " & vbCrLf & vbCrLf & "    <script type=""text/javascript"">" & vbCrLf & "        function RadioCheck(rb) {" & vbCrLf & "            var gv = document.getElementById(""")
            writer.Write(uxAccoutstatementGrid.ClientID)
            Me.WriteUTF8ResourceString(writer, 0, 552, True)
            parameterContainer.Controls(1).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 552, 432, True)
            parameterContainer.Controls(2).RenderControl(writer)
            writer.Write(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr class=""bg2"">" & vbCrLf & "                        <td class=""bold"">From Date:" & vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            ")
            parameterContainer.Controls(3).RenderControl(writer)
            writer.Write(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr class=""bg1"">" & vbCrLf & "                        <td class=""bold"">To Date:" & vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            ")
            parameterContainer.Controls(4).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 984, 275, True)
            parameterContainer.Controls(5).RenderControl(writer)
            writer.Write(vbCrLf & "                            ")
            parameterContainer.Controls(6).RenderControl(writer)
            writer.Write(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "            </div>" & vbCrLf & "        </fieldset>" & vbCrLf & "    </div>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal page As accountstatementrequest_aspx)
            page.MasterPageFile = "~/HelpDesk.master"
            page.Title = "Account Statement Request"
            page.Theme = "bank_theme1"
            InitializeCulture()
            AddContentTemplate("CPH_HelpDesk", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildContent)))
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -704785583
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
