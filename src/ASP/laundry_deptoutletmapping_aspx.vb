' Builds the whole control tree of an ASP.NET page at run time, on top of the base type
' Laundry_DeptOutletMapping, whose fields it fills (ddlHospital, rptDepartments, btnSave and the
' rest). FrameworkInitialize points the page at a shared string resource and then calls
' __BuildControlTree, which nests a head, a form and an UpdatePanel. The panel holds two drop-down
' lists and four repeaters, whose rows bind the DP_, NS_, TH_ and OU_ columns. Each repeater has a
' header row with an entry box, hidden fields and an add button, item rows whose hidden fields and
' label are filled during data binding, and a footer that closes the table. Static markup comes
' from inline literals or from offset/length slices of the string resource, and these slices must
' stay contiguous. The head is written by a custom render method that picks children by their
' index, and btnSave posts back asynchronously through a trigger on the panel.
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page type that adds session access through IRequiresSessionState. Every field it assigns
    ''' through Me (ddlHospital, UpdatePanel1, hdnDeptId and others) is inherited rather than
    ''' declared here. Only controls held in such fields can be reached directly; controls built
    ''' inside repeater templates have to be found through the RepeaterItem that contains them.
    ''' </summary>
    <CompilerGlobalScope()>
    Public Class laundry_deptoutletmapping_aspx
        Inherits Global.Laundry_DeptOutletMapping
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by all instances in the application domain. The first constructor sets it to True
        ''' after it reads the resource and wraps the dependencies, so later instances skip that
        ''' work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Resource read once by the first instance. On each request FrameworkInitialize hands it
        ''' to SetStringResourcePointer, and every WriteUTF8ResourceString and
        ''' CreateResourceBasedLiteralControl call in this class reads a slice of it by offset and
        ''' length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the two dependency paths, built once and attached to each new instance
        ''' in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, before the shared one-time block, so each page object reports
            ' its own app-relative path, including instances that skip that block.
            Me.AppRelativeVirtualPath = "~/Laundry/DeptOutletMapping.aspx"
            ' Only the first instance takes this branch. Later instances reuse the shared resource
            ' and dependency objects.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) gives the upper bound 1, that is two slots: the markup file
                ' and its code-behind file.
                Dim dependencies(1) As String
                dependencies(0) = "~/Laundry/DeptOutletMapping.aspx"
                dependencies(1) = "~/Laundry/DeptOutletMapping.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set last, so the flag turns True only once both shared values above have been
                ' assigned.
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds. 30,000,000 s / 86,400 ≈ 347 days, so the
            ' script timeout does not end long-running requests of this page. This runs on every
            ' instance, outside the one-time block.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False turns off name-based wiring of page events. A base method called, for example,
        ''' Page_Load runs only if it is hooked to the event explicitly, such as with a Handles
        ''' clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            ' The title is built empty and is the head's first child, which __Render__control2
            ' writes as Controls(0).
            Dim ctrl As New HtmlTitle()
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim ctrl As New HtmlLink()
            ' HtmlLink exposes only Href as a property, so rel and type are added as raw
            ' attributes through IAttributeAccessor. The same pattern repeats for each stylesheet
            ' link below.
            ctrl.Href = "../css/EMRPatientRecord.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim ctrl As New HtmlLink()
            ' Head child 2, written by the render method as Controls(2).
            ctrl.Href = "../css/NSStyle.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim ctrl As New HtmlLink()
            ' Head child 3, written as Controls(3), just before the jQuery UI theme link.
            ctrl.Href = "../css/EMRStyle.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim ctrl As New HtmlLink()
            ' Head child 4, the last link written before the first resource slice.
            ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlLink
            Dim ctrl As New HtmlLink()
            ' Head child 5. The render method writes it after the first resource slice, separate
            ' from the first four links.
            ctrl.Href = "../CSS/jquery.datetimepicker.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlLink
            Dim ctrl As New HtmlLink()
            ' Head child 6. It is written after the two inline script tags and before the second
            ' resource slice.
            ctrl.Href = "../CSS/jquery-DT-pagination.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' Head element whose children are added in a fixed order that the render method
            ' depends on: title = 0, then the six stylesheet links = 1 to 6, in the order built
            ' here.
            Dim ctrl As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            ' AddParsedSubObject appends to Controls, so the order of these calls fixes the index
            ' each child gets.
            parser.AddParsedSubObject(title)
            Dim patientRecordCss As HtmlLink = __BuildControl__control4()
            parser.AddParsedSubObject(patientRecordCss)
            Dim nsCss As HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(nsCss)
            Dim emrCss As HtmlLink = __BuildControl__control6()
            parser.AddParsedSubObject(emrCss)
            Dim jqueryUiCss As HtmlLink = __BuildControl__control7()
            parser.AddParsedSubObject(jqueryUiCss)
            Dim dateTimePickerCss As HtmlLink = __BuildControl__control8()
            parser.AddParsedSubObject(dateTimePickerCss)
            Dim paginationCss As HtmlLink = __BuildControl__control9()
            parser.AddParsedSubObject(paginationCss)
            ' Replaces normal child rendering, so the head is written by __Render__control2. If a
            ' child is added, removed or reordered here without matching the indexes there, the
            ' wrong control renders or Controls(n) throws ArgumentOutOfRangeException.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the head contents in a fixed order. parameterContainer is the head built above,
        ''' so Controls(n) is the nth child added in __BuildControl__control2. Stylesheets, resource
        ''' text and script tags come out interleaved in exactly this sequence.
        ''' </summary>
        Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            ' Writes the first resource slice at offset 0 with length 457. The head slices are
            ' contiguous: 0+457 = 457, 457+11060 = 11517 and 11517+6641 = 18158, which is the
            ' offset where the department header slice begins.
            Me.WriteUTF8ResourceString(__w, 0, 457, True)
            parameterContainer.Controls(5).RenderControl(__w)
            ' Script include tags are written as plain text, so they land between the date-time
            ' picker stylesheet and the pagination stylesheet in the output.
            __w.Write(vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/js/jquery.dataTables.js""></script>" & vbCrLf & "    <script src=""../jqueryui/js/jquery-DT-pagination.js"" type=""text/javascript""></script>" & vbCrLf & "    ")
            parameterContainer.Controls(6).RenderControl(__w)
            ' Second slice, at offset 457 with length 11060. Its end is where the save button's
            ' client id is spliced into the text.
            Me.WriteUTF8ResourceString(__w, 457, 11060, True)
            ' Inserts btnSave's ClientID into the head markup, so the surrounding resource text
            ' refers to the button by the id it actually renders with. btnSave is created in
            ' __BuildControlform1 during FrameworkInitialize, so it already exists when the head
            ' renders.
            __w.Write(Me.btnSave.ClientID)
            ' Last head slice, at offset 11517 with length 6641, ending at 18158.
            Me.WriteUTF8ResourceString(__w, 11517, 6641, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            ' Kept in the inherited ScriptManager1 field. The form adds it before UpdatePanel1,
            ' because partial rendering needs the ScriptManager to come before any control that
            ' uses it.
            Dim ctrl As New ScriptManager()
            Me.ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            ' Release mode selects the release versions of the framework scripts that this manager
            ' registers.
            ctrl.ScriptMode = ScriptMode.Release
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlddlHospital() As DropDownList
            ' Built with no items and stored in the inherited ddlHospital field, so the base type
            ' fills and reads it.
            Dim ctrl As New DropDownList()
            Me.ddlHospital = ctrl
            ctrl.TemplateControl = Me
            ' ApplyStyleSheetSkin applies the page's stylesheet-theme skin for DropDownList, if
            ' there is one, before the ID is assigned.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlHospital"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlddlLLOutlet() As DropDownList
            ' Second drop-down list, also empty here. It is rendered right after a short resource
            ' slice that follows ddlHospital.
            Dim ctrl As New DropDownList()
            Me.ddlLLOutlet = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlLLOutlet"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnMode() As HtmlInputHidden
            ' Hidden input held in the inherited hdnMode field. Its value goes out with the page
            ' and comes back with each postback.
            Dim ctrl As New HtmlInputHidden()
            Me.hdnMode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnMode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As HtmlInputText
            ' Entry box in the department header row. As a template child it has no page field;
            ' code must locate txtDepartment through the header item.
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDepartment"
            ' Mandatory and clsDictList are written only as CSS class names; nothing in this class
            ' reads them.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 89%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Department")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlInputHidden
            ' Header hidden field hdnDeptCode, which pairs with hdnDeptName. No value is set here,
            ' so it starts empty.
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDeptCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDeptName"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/OK.png"
            ' The attribute name "Class" is capitalised here. HTML attribute names are
            ' case-insensitive, so it still acts as the class attribute.
            CType(ctrl, IAttributeAccessor).SetAttribute("Class", "AddButton NewButton")
            ctrl.ID = "imgAddDept"
            ' A click posts back and bubbles a command named "AddDepartment" to the repeater's
            ' ItemCommand. The CommandArgument is empty, because header buttons get no binding
            ' handler.
            ctrl.CommandName = "AddDepartment"
            ctrl.ToolTip = "Add"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:3px")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' hidDepfootritemslno is the header's counterpart of each row's hiditemslno. Nothing
            ' in this class gives it a value.
            ctrl.ID = "hidDepfootritemslno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18158, 484, True))
            Dim departmentText As HtmlInputText = __BuildControl__control12()
            parser.AddParsedSubObject(departmentText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim codeHidden As HtmlInputHidden = __BuildControl__control13()
            parser.AddParsedSubObject(codeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim nameHidden As HtmlInputHidden = __BuildControl__control14()
            parser.AddParsedSubObject(nameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim addButton As ImageButton = __BuildControl__control15()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim slnoHidden As HtmlInputHidden = __BuildControl__control16()
            parser.AddParsedSubObject(slnoHidden)
            ' Ends the header row. The table is closed by the footer template,
            ' __BuildControl__control25.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </td>" & vbCrLf & "                                            </tr>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlInputHidden
            ' One copy exists per row. The RepeaterItem around each row is a naming container, so
            ' every copy of hdnDpCode gets a distinct client id.
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnDpCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' The handler runs when the repeater data-binds this row, not when the control is
            ' built, so the value is empty until DataBind is called.
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control18
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the hidden field from the row's DP_CODE. DataItem is typed Object, so ("DP_CODE")
        ''' is a late-bound default-indexer call resolved at run time, and a data source without
        ''' that column makes it fail. Convert.ToString turns Nothing or DBNull into an empty
        ''' string.
        ''' </summary>
        Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            ' BindingContainer is the RepeaterItem of the current row. The cast would fail if this
            ' control were moved outside a repeater item.
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("DP_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hidDpDesc"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control19
            Return ctrl
        End Function

        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same lookup as __DataBinding__control18, but on DP_NAME. lblDepartmentName reads the
            ' same column, so the hidden value and the visible name match after binding.
            target.Value = Convert.ToString(container.DataItem("DP_NAME"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDPRemoved"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control20
            Return ctrl
        End Function

        Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Copies the row's Removed column as text. A Boolean becomes "True" or "False" through
            ' Convert.ToString, and DBNull becomes an empty string.
            target.Value = Convert.ToString(container.DataItem("Removed"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDPSaved"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control21
            Return ctrl
        End Function

        Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Copies the row's Saved column as text, with the same Nothing/DBNull-to-empty
            ' behaviour as the Removed field.
            target.Value = Convert.ToString(container.DataItem("Saved"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblDepartmentName"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control22
            Return ctrl
        End Function

        Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Shows DP_NAME as the label text. Label.Text is written into the HTML as given,
            ' without HTML encoding.
            target.Text = Convert.ToString(container.DataItem("DP_NAME"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Clear.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:1px;margin-top:1px")
            ctrl.ID = "imgCloseSurgeon"
            ' The command name "Delete" bubbles to rptDepartments' ItemCommand, and the row number
            ' arrives in CommandArgument.
            ctrl.CommandName = "Delete"
            ctrl.ToolTip = "Delete"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control23
            Return ctrl
        End Function

        Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' CommandArgument holds the 1-based row number: ItemIndex 0 gives "1", and the fifth
            ' row (ItemIndex 4) gives "5". Code that maps it back to a row index has to subtract
            ' 1.
            target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' The ID hiditemslno is used in all four item templates. Each copy sits in its own
            ' RepeaterItem, so FindControl on an item and the rendered ids still keep them apart.
            ctrl.ID = "hiditemslno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control24
            Return ctrl
        End Function

        Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Holds the same 1-based number as the delete button's CommandArgument (third row →
            ' "3"), so it posts back with the form.
            target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td style=""width: 30%"">" & vbCrLf & "                                                "))
            Dim codeHidden As HtmlInputHidden = __BuildControl__control18()
            parser.AddParsedSubObject(codeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim descHidden As HtmlInputHidden = __BuildControl__control19()
            parser.AddParsedSubObject(descHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim removedHidden As HtmlInputHidden = __BuildControl__control20()
            parser.AddParsedSubObject(removedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim savedHidden As HtmlInputHidden = __BuildControl__control21()
            parser.AddParsedSubObject(savedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim nameLabel As Label = __BuildControl__control22()
            parser.AddParsedSubObject(nameLabel)
            ' Closes the first cell and opens the right-aligned cell that holds the delete button.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%; text-align: right"">" & vbCrLf & "                                                "))
            Dim deleteButton As ImageButton = __BuildControl__control23()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim slnoHidden As HtmlInputHidden = __BuildControl__control24()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control25(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptDepartments() As Repeater
            ' Kept in the inherited rptDepartments field. Each CompiledTemplateBuilder calls its
            ' builder method whenever the repeater instantiates a header, an item or the footer.
            Dim ctrl As New Repeater()
            Me.rptDepartments = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control17))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control25))
            ctrl.ID = "rptDepartments"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivRepeater() As HtmlGenericControl
            ' Scrolling div (overflow-y: auto) around rptDepartments, held in the inherited
            ' DivRepeater field.
            Dim ctrl As New HtmlGenericControl("div")
            Me.DivRepeater = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivRepeater"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; overflow-y: auto;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim departmentsRepeater As Repeater = __BuildControlrptDepartments()
            parser.AddParsedSubObject(departmentsRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As HtmlInputText
            ' Entry box of the nursing-station header row; like txtDepartment, it is reachable
            ' only through its header item.
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtNs"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 89%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Nursing Station")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' hdnNsCode here and hdnNSCode in the item template differ only in letter case, and
            ' each belongs to a different RepeaterItem.
            ctrl.ID = "hdnNsCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnNsName"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/OK.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Class", "AddButton NewButton")
            ctrl.ID = "imgAddAns"
            ' A click bubbles "AddNs" to rptNs' ItemCommand with an empty CommandArgument.
            ctrl.CommandName = "AddNs"
            ctrl.ToolTip = "Add"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:3px")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidNsfootritemslno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control26(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Header of rptNs, built like the department header. Its resource slice runs from
            ' 18642 for 475, ending at 19117, where the theatre header's slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18642, 475, True))
            Dim nsText As HtmlInputText = __BuildControl__control27()
            parser.AddParsedSubObject(nsText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim codeHidden As HtmlInputHidden = __BuildControl__control28()
            parser.AddParsedSubObject(codeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim nameHidden As HtmlInputHidden = __BuildControl__control29()
            parser.AddParsedSubObject(nameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim addButton As ImageButton = __BuildControl__control30()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim slnoHidden As HtmlInputHidden = __BuildControl__control31()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </td>" & vbCrLf & "                                            </tr>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnNSCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' The value comes from NS_CODE when the row is data-bound.
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control33
            Return ctrl
        End Function

        Public Sub __DataBinding__control33(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Late-bound lookup of NS_CODE. A missing column fails, and Nothing or DBNull becomes
            ' "".
            target.Value = Convert.ToString(container.DataItem("NS_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnNurName"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control34
            Return ctrl
        End Function

        Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Reads NS_NAME, the same column that lblNSName shows, so the hidden name matches the
            ' visible one.
            target.Value = Convert.ToString(container.DataItem("NS_NAME"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidNSRemoved"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control35
            Return ctrl
        End Function

        Public Sub __DataBinding__control35(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Removed column as text, written into this row's hidNSRemoved.
            target.Value = Convert.ToString(container.DataItem("Removed"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidNSSaved"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control36
            Return ctrl
        End Function

        Public Sub __DataBinding__control36(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Saved column as text, written into this row's hidNSSaved.
            target.Value = Convert.ToString(container.DataItem("Saved"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblNSName"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control37
            Return ctrl
        End Function

        Public Sub __DataBinding__control37(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Label text for the nursing-station row, taken from NS_NAME.
            target.Text = Convert.ToString(container.DataItem("NS_NAME"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Clear.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:1px;margin-top:1px")
            ctrl.ID = "imgCloseAns"
            ' The command name "DeleteNS" lets an ItemCommand handler tell this delete apart from
            ' the department list's "Delete".
            ctrl.CommandName = "DeleteNS"
            ctrl.ToolTip = "Delete"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control38
            Return ctrl
        End Function

        Public Sub __DataBinding__control38(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' 1-based row number, as in the department list: ItemIndex 1 gives "2".
            target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hiditemslno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control39
            Return ctrl
        End Function

        Public Sub __DataBinding__control39(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same 1-based number, stored in this row's own hiditemslno.
            target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control32(ByVal __ctrl As Control)
            ' Builds one nursing-station row with the same layout and field order as a department
            ' row: code, name, removed and saved fields, then the label, the delete button and the
            ' row number.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td style=""width: 30%"">" & vbCrLf & "                                                "))
            Dim codeHidden As HtmlInputHidden = __BuildControl__control33()
            parser.AddParsedSubObject(codeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim nameHidden As HtmlInputHidden = __BuildControl__control34()
            parser.AddParsedSubObject(nameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim removedHidden As HtmlInputHidden = __BuildControl__control35()
            parser.AddParsedSubObject(removedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim savedHidden As HtmlInputHidden = __BuildControl__control36()
            parser.AddParsedSubObject(savedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim nameLabel As Label = __BuildControl__control37()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%; text-align: right"">" & vbCrLf & "                                                "))
            Dim deleteButton As ImageButton = __BuildControl__control38()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim slnoHidden As HtmlInputHidden = __BuildControl__control39()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control40(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Closes the nursing-station table after its rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptNs() As Repeater
            Dim ctrl As New Repeater()
            ' Kept in the inherited rptNs field, with header, item and footer builders wired just
            ' as for rptDepartments.
            Me.rptNs = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control26))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control32))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control40))
            ctrl.ID = "rptNs"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivtblNs() As HtmlGenericControl
            ' Scrolling div for rptNs, held in the inherited DivtblNs field. Its style string has
            ' a trailing space, which does not change the result.
            Dim ctrl As New HtmlGenericControl("div")
            Me.DivtblNs = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivtblNs"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; overflow-y: auto; ")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim nsRepeater As Repeater = __BuildControlrptNs()
            parser.AddParsedSubObject(nsRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control42() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Entry box of the theatre header row, with the class names used by the other entry
            ' boxes.
            ctrl.ID = "txtthname"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 89%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Theatre")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' The header's hdnthcode has the same ID as the item template's hdnthcode. They live
            ' in different RepeaterItems, so FindControl on the header item finds this one.
            ctrl.ID = "hdnthcode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control44() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnthname"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control45() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/OK.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Class", "AddButton NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:3px")
            ctrl.ID = "imgScrubNurse"
            ' A click bubbles "AddTheatre" to rptTheat's ItemCommand. The ID imgScrubNurse is kept
            ' as it stands.
            ctrl.CommandName = "AddTheatre"
            ctrl.ToolTip = "Add"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control46() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidThfootritemslno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control41(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Header of rptTheat. Its resource slice runs from 19117 for 479, ending at 19596,
            ' where the other-outlets header's slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19117, 479, True))
            Dim theatreText As HtmlInputText = __BuildControl__control42()
            parser.AddParsedSubObject(theatreText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim codeHidden As HtmlInputHidden = __BuildControl__control43()
            parser.AddParsedSubObject(codeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim nameHidden As HtmlInputHidden = __BuildControl__control44()
            parser.AddParsedSubObject(nameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim addButton As ImageButton = __BuildControl__control45()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim slnoHidden As HtmlInputHidden = __BuildControl__control46()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </td>" & vbCrLf & "                                            </tr>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control48() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ' In theatre rows the description field comes first, ahead of the code, unlike the
            ' department and nursing-station rows.
            ctrl.ID = "hdnthcdesc"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control48
            Return ctrl
        End Function

        Public Sub __DataBinding__control48(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Reads THC_DESC from the current row, with the same late binding and empty-string
            ' result for Nothing or DBNull.
            target.Value = Convert.ToString(container.DataItem("THC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control49() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnthcode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control49
            Return ctrl
        End Function

        Public Sub __DataBinding__control49(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Reads TH_CODE into the row's hdnthcode. Column prefix TH_ for the code and THC_ for
            ' the description is how the bound source names them.
            target.Value = Convert.ToString(container.DataItem("TH_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control50() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidThRemoved"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control50
            Return ctrl
        End Function

        Public Sub __DataBinding__control50(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Removed column as text for the theatre row.
            target.Value = Convert.ToString(container.DataItem("Removed"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control51() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidThSaved"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control51
            Return ctrl
        End Function

        Public Sub __DataBinding__control51(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Saved column as text for the theatre row.
            target.Value = Convert.ToString(container.DataItem("Saved"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control52() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblTheatName"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control52
            Return ctrl
        End Function

        Public Sub __DataBinding__control52(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Shows THC_DESC, the same column held in hdnthcdesc.
            target.Text = Convert.ToString(container.DataItem("THC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control53() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Clear.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:1px;margin-top:1px")
            ctrl.ID = "imgCloseScrubNr"
            ' The command name "DeleteTheat" separates theatre deletes from the other three lists
            ' in an ItemCommand handler.
            ctrl.CommandName = "DeleteTheat"
            ctrl.ToolTip = "Delete"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control53
            Return ctrl
        End Function

        Public Sub __DataBinding__control53(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' 1-based row number: ItemIndex 0 gives "1".
            target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control54() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hiditemslno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control54
            Return ctrl
        End Function

        Public Sub __DataBinding__control54(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same 1-based number, in this theatre row's hiditemslno.
            target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control47(ByVal __ctrl As Control)
            ' Builds one theatre row: description and code fields, the removed and saved flags,
            ' the label, then the delete button and the row number in the right cell.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td style=""width: 30%"">" & vbCrLf & "                                                "))
            Dim descHidden As HtmlInputHidden = __BuildControl__control48()
            parser.AddParsedSubObject(descHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim codeHidden As HtmlInputHidden = __BuildControl__control49()
            parser.AddParsedSubObject(codeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim removedHidden As HtmlInputHidden = __BuildControl__control50()
            parser.AddParsedSubObject(removedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim savedHidden As HtmlInputHidden = __BuildControl__control51()
            parser.AddParsedSubObject(savedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim nameLabel As Label = __BuildControl__control52()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%; text-align: right"">" & vbCrLf & "                                                "))
            Dim deleteButton As ImageButton = __BuildControl__control53()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim slnoHidden As HtmlInputHidden = __BuildControl__control54()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control55(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Closes the theatre table after its rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptTheat() As Repeater
            Dim ctrl As New Repeater()
            ' Kept in the inherited rptTheat field, with header, item and footer builders for the
            ' theatre list.
            Me.rptTheat = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control41))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control47))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control55))
            ctrl.ID = "rptTheat"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivtbltheat() As HtmlGenericControl
            ' Scrolling div for rptTheat, held in the inherited Divtbltheat field.
            Dim ctrl As New HtmlGenericControl("div")
            Me.Divtbltheat = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "Divtbltheat"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; overflow-y: auto;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim theatreRepeater As Repeater = __BuildControlrptTheat()
            parser.AddParsedSubObject(theatreRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control57() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Entry box of the other-outlets header row.
            ctrl.ID = "txtOtherOutlets"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 89%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Other Outlets")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control58() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnoucode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control59() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnoucdesc"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control60() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Outlet rows also carry a type field, hdnOuType. The same ID is used again in the
            ' item template, kept apart by the RepeaterItem naming containers.
            ctrl.ID = "hdnOuType"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control61() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/OK.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Class", "AddButton NewButton")
            ctrl.ID = "imgCirNurse"
            ' A click bubbles "AddOther" to rptOtherout's ItemCommand. The ID imgCirNurse is kept
            ' as it stands.
            ctrl.CommandName = "AddOther"
            ctrl.ToolTip = "Add"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:3px")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control62() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidOufootritemslno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control56(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Header of rptOtherout. Its slice runs from 19596 for 481, ending at 20077, where the
            ' panel content's first slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19596, 481, True))
            Dim outletText As HtmlInputText = __BuildControl__control57()
            parser.AddParsedSubObject(outletText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim codeHidden As HtmlInputHidden = __BuildControl__control58()
            parser.AddParsedSubObject(codeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim descHidden As HtmlInputHidden = __BuildControl__control59()
            parser.AddParsedSubObject(descHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim typeHidden As HtmlInputHidden = __BuildControl__control60()
            parser.AddParsedSubObject(typeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim addButton As ImageButton = __BuildControl__control61()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim slnoHidden As HtmlInputHidden = __BuildControl__control62()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </td>" & vbCrLf & "                                            </tr>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control64() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnitOuCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' OU_CODE is filled in when the row is data-bound.
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control64
            Return ctrl
        End Function

        Public Sub __DataBinding__control64(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Late-bound OU_CODE lookup. It fails if the column is absent, and Nothing or DBNull
            ' becomes "".
            target.Value = Convert.ToString(container.DataItem("OU_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control65() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnOuDesc"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control65
            Return ctrl
        End Function

        Public Sub __DataBinding__control65(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Reads OUC_DESC, which lblOutName also shows.
            target.Value = Convert.ToString(container.DataItem("OUC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control66() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnOuType"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control66
            Return ctrl
        End Function

        Public Sub __DataBinding__control66(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Reads OUC_TYPE, the field that only this list carries per row.
            target.Value = Convert.ToString(container.DataItem("OUC_TYPE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control67() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidOuRemoved"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control67
            Return ctrl
        End Function

        Public Sub __DataBinding__control67(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Removed column as text for the outlet row.
            target.Value = Convert.ToString(container.DataItem("Removed"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control68() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidOuSaved"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control68
            Return ctrl
        End Function

        Public Sub __DataBinding__control68(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Saved column as text for the outlet row.
            target.Value = Convert.ToString(container.DataItem("Saved"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control69() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblOutName"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control69
            Return ctrl
        End Function

        Public Sub __DataBinding__control69(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Label text for the outlet row, from OUC_DESC.
            target.Text = Convert.ToString(container.DataItem("OUC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control70() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Clear.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:1px;margin-top:1px")
            ctrl.ID = "imgCloseCirNr"
            ' The command name "DeleteOther" identifies deletes from the outlet list.
            ctrl.CommandName = "DeleteOther"
            ctrl.ToolTip = "Delete"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control70
            Return ctrl
        End Function

        Public Sub __DataBinding__control70(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' 1-based row number: the fourth row (ItemIndex 3) gives "4".
            target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control71() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hiditemslno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control71
            Return ctrl
        End Function

        Public Sub __DataBinding__control71(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same 1-based number, in this outlet row's hiditemslno.
            target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control63(ByVal __ctrl As Control)
            ' Builds one outlet row with five hidden fields (code, description, type, removed,
            ' saved) before the label, then the delete button and the row number.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td style=""width: 30%"">" & vbCrLf & "                                                "))
            Dim codeHidden As HtmlInputHidden = __BuildControl__control64()
            parser.AddParsedSubObject(codeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim descHidden As HtmlInputHidden = __BuildControl__control65()
            parser.AddParsedSubObject(descHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim typeHidden As HtmlInputHidden = __BuildControl__control66()
            parser.AddParsedSubObject(typeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim removedHidden As HtmlInputHidden = __BuildControl__control67()
            parser.AddParsedSubObject(removedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim savedHidden As HtmlInputHidden = __BuildControl__control68()
            parser.AddParsedSubObject(savedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim nameLabel As Label = __BuildControl__control69()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%; text-align: right"">" & vbCrLf & "                                                "))
            Dim deleteButton As ImageButton = __BuildControl__control70()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim slnoHidden As HtmlInputHidden = __BuildControl__control71()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control72(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Closes the outlet table after its rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptOtherout() As Repeater
            Dim ctrl As New Repeater()
            ' Kept in the inherited rptOtherout field, with the outlet header, item and footer
            ' builders.
            Me.rptOtherout = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control56))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control63))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control72))
            ctrl.ID = "rptOtherout"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivtblOtherout() As HtmlGenericControl
            ' Scrolling div for rptOtherout, held in the inherited DivtblOtherout field.
            Dim ctrl As New HtmlGenericControl("div")
            Me.DivtblOtherout = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivtblOtherout"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; overflow-y: auto;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim otherRepeater As Repeater = __BuildControlrptOtherout()
            parser.AddParsedSubObject(otherRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20077, 1049, True))
            Dim hospitalList As DropDownList = __BuildControlddlHospital()
            parser.AddParsedSubObject(hospitalList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21126, 263, True))
            Dim outletList As DropDownList = __BuildControlddlLLOutlet()
            parser.AddParsedSubObject(outletList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21389, 656, True))
            ' hdnMode sits inside the panel, so a value set on the server during an asynchronous
            ' postback reaches the browser.
            Dim modeHidden As HtmlInputHidden = __BuildControlhdnMode()
            parser.AddParsedSubObject(modeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim departmentDiv As HtmlGenericControl = __BuildControlDivRepeater()
            parser.AddParsedSubObject(departmentDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22045, 375, True))
            Dim nsDiv As HtmlGenericControl = __BuildControlDivtblNs()
            parser.AddParsedSubObject(nsDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22420, 445, True))
            Dim theatreDiv As HtmlGenericControl = __BuildControlDivtbltheat()
            parser.AddParsedSubObject(theatreDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22865, 390, True))
            Dim otherDiv As HtmlGenericControl = __BuildControlDivtblOtherout()
            parser.AddParsedSubObject(otherDiv)
            ' Closes the divs, cells and table opened by the resource slices above it in this
            ' template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    </div>" & vbCrLf & "                  </div>" & vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control74() As AsyncPostBackTrigger
            ' ControlID "btnSave" is resolved by ID when the panel sets up its triggers. btnSave
            ' is outside the panel, in the form's bottom bar, so this trigger turns its Click into
            ' an asynchronous postback that refreshes UpdatePanel1. If the button is renamed, this
            ' string has to change too.
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "btnSave"
            trigger.EventName = "Click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control73(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = __BuildControl__control74()
            ' The trigger is added to the panel's own Triggers collection, which is passed in by
            ' __BuildControlUpdatePanel1.
            __ctrl.Add(trigger)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            ' No UpdateMode is set, so the panel keeps the default Always and refreshes on every
            ' asynchronous postback, not only the one from btnSave.
            Dim ctrl As New UpdatePanel()
            Me.UpdatePanel1 = ctrl
            ' The content template is instantiated by the panel itself, so ddlHospital, the four
            ' repeaters and their divs are created inside it.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            ctrl.ID = "UpdatePanel1"
            ' Mono's UpdatePanel does not implement IAttributeAccessor; the attribute is set where it does.
            TryCast(CObj(ctrl), IAttributeAccessor)?.SetAttribute("AssociatedUpdatePanelID", "UpdParameter")
            ' Triggers are registered after the content template and ID are in place, on the same
            ' panel instance stored in UpdatePanel1.
            __BuildControl__control73(ctrl.Triggers)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSave() As Button
            ' Server Button held in the inherited btnSave field. Its ClientID is also written into
            ' the head markup by __Render__control2.
            Dim ctrl As New Button()
            Me.btnSave = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnSave"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px;height:30px; cursor: pointer;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Text = "Save [Alt+S]"
            ' AccessKey "s" matches the Alt+S hint in the text. Browsers decide which modifier
            ' keys trigger it.
            ctrl.AccessKey = "s"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnclose() As HtmlInputButton
            ' A plain HTML button of type button, so clicking it does not submit the form. Here
            ' AccessKey is a raw attribute, unlike btnSave's AccessKey property.
            Dim ctrl As New HtmlInputButton()
            Me.btnclose = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnclose"
            ctrl.Value = "Close [Alt+O]"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px;height:30px; cursor: pointer;")
            CType(ctrl, IAttributeAccessor).SetAttribute("AccessKey", "o")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDeptId() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnDeptId = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDeptId"
            ' Starts at "-1" on a fresh request. On postback, the value posted by the browser
            ' replaces it when post data is loaded. These four id fields sit outside UpdatePanel1,
            ' so server-side changes made during an asynchronous postback are not re-rendered to
            ' the browser.
            ctrl.Value = "-1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnNsId() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnNsId = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnNsId"
            ' Same "-1" start value and same position outside the panel as hdnDeptId.
            ctrl.Value = "-1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTheatId() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnTheatId = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTheatId"
            ' Same "-1" start value as the other id fields.
            ctrl.Value = "-1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnOthId() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnOthId = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnOthId"
            ' Last of the four id fields, also starting at "-1".
            ctrl.Value = "-1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            ' The form holds, in order: the ScriptManager, the SummaryDiv with UpdatePanel1, a
            ' fixed bottom bar with Save and Close, and the four id fields. On an asynchronous
            ' postback only UpdatePanel1's content is replaced.
            Dim ctrl As New HtmlForm()
            Me.form1 = ctrl
            ctrl.ID = "form1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' Added before UpdatePanel1, which cannot work without a ScriptManager placed ahead of
            ' it.
            Dim scriptManagerControl As ScriptManager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManagerControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""SummaryDiv"" style=""width: 100%; padding: 2px !important;box-sizing:border-box;margin-top:36px"">" & vbCrLf & "        "))
            Dim updatePanelControl As UpdatePanel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(updatePanelControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </div>" & vbCrLf & "    <div class=""LGBorder LGShadow"" style=""position: fixed; bottom: -4px; background-color: #f1f1f1; width: 100%; height: 48px; padding: 10px; text-align: right; box-sizing: border-box;"" >" & vbCrLf & "                        "))
            Dim saveButton As Button = __BuildControlbtnSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim closeButton As HtmlInputButton = __BuildControlbtnclose()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "               " & vbCrLf & "                "))
            Dim deptIdHidden As HtmlInputHidden = __BuildControlhdnDeptId()
            parser.AddParsedSubObject(deptIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim nsIdHidden As HtmlInputHidden = __BuildControlhdnNsId()
            parser.AddParsedSubObject(nsIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim theatIdHidden As HtmlInputHidden = __BuildControlhdnTheatId()
            parser.AddParsedSubObject(theatIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim othIdHidden As HtmlInputHidden = __BuildControlhdnOthId()
            parser.AddParsedSubObject(othIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "          " & vbCrLf & "  " & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As laundry_deptoutletmapping_aspx)
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim headControl As HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(headControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim formControl As HtmlForm = __BuildControlform1()
            parser.AddParsedSubObject(formControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must come before __BuildControlTree, because every
            ' CreateResourceBasedLiteralControl call made while building reads through this
            ' pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so form, query-string and cookie values are checked
            ' when first read. Markup typed into one of the text boxes then raises
            ' HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1669286146
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
