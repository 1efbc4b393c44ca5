' Builds part of the assessment page's control tree: admission and doctor inputs with their hidden
' code fields, a reason drop-down inside an UpdatePanel, an "All Surgery" check box in a second
' panel, and the per-row pieces of a surgery repeater. Each function creates one control, sets its
' ID and rendered attributes, stores it in the page field of the same name where one exists, and
' returns it so a parent can append it with AddParsedSubObject. The Subs that take a Control fill
' a container in a fixed child order, and two of them run only when an UpdatePanel instantiates
' its content template. Repeater-row controls are kept in no page field. Their DataBinding
' handlers copy columns from the enclosing RepeaterItem's DataItem when the rows bind.
Namespace ASP
Partial Class passessment_assessment_aspx
    Inherits Global.PAssessment_Assessment

    ''' <summary>
    ''' Creates the hidden input for the room category code and returns it. Setting type="hidden"
    ''' through IAttributeAccessor writes that attribute straight into the rendered tag.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidRooCatCode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        ' The field is assigned before the attributes are set, so the page field and the control
        ' handed back to the parent are one object; page code reading hidRooCatCode sees the
        ' rendered, posted instance.
        Me.hidRooCatCode = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidRooCatCode"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' btRoomDet is a plain HTML button: type="button", so a click does not submit the form by
    ''' itself. display:none keeps it invisible until that inline style is changed; float:right
    ''' places it at the right edge once shown.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtRoomDet() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btRoomDet = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btRoomDet"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none; float: right;")
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' btnReClculate gets the same hidden, right-floated button setup as btRoomDet. The ID stays
    ''' spelled as it is, because rendered markup and any lookup by ID use exactly this string.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnReClculate() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btnReClculate = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnReClculate"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none; float: right;")
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Doctor name text box. Its class list carries Mandatory next to the layout class, its width
    ''' is fixed at 56%, and autocomplete="off" stops the browser from offering its own stored
    ''' entries over the field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDoctor() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.txtDoctor = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' data-name is written with an empty value, so the attribute is present in the markup from
        ' the first render.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("data-name", "")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_type_tble5 Mandatory")
        __ctrl.ID = "txtDoctor"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 56%;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Hidden input kept in hidDoctorCode. No Value is set here, so it renders empty until server
    ''' code sets it or a postback loads the posted value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidDoctorCode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidDoctorCode = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidDoctorCode"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Reason drop-down, built inside the updReason template through control14, so it is tied to
    ''' this page as its TemplateControl and the page's theme skin is applied at build time. No
    ''' ListItems are added here, so it renders with no choices unless items are added or bound
    ''' later.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldpAssessmentReason1() As Global.System.Web.UI.WebControls.DropDownList
        Dim __result As Global.System.Web.UI.WebControls.DropDownList
        Dim __ctrl As Global.System.Web.UI.WebControls.DropDownList = New Global.System.Web.UI.WebControls.DropDownList()
        Me.dpAssessmentReason1 = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "dpAssessmentReason1"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_type_tble5 Mandatory")
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' hidIpNo is assigned only when this function runs, and in this file that happens only from
    ''' control14, that is, once updReason's template has been instantiated.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidIpNo() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidIpNo = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidIpNo"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Fills an UpdatePanel content container with a whitespace literal, the reason drop-down,
    ''' whitespace, the IpNo hidden field and a closing whitespace literal. AddParsedSubObject
    ''' appends in call order, so this order is both the render order and the children's index
    ''' order.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control14(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __reasonList As Global.System.Web.UI.WebControls.DropDownList
        Dim __ipNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                    "))
        ' Each call builds a fresh drop-down and reassigns dpAssessmentReason1, so the field
        ' always refers to the copy from the most recent instantiation.
        __reasonList = Me.__BuildControldpAssessmentReason1()
        __parser.AddParsedSubObject(__reasonList)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                    "))
        __ipNo = Me.__BuildControlhidIpNo()
        __parser.AddParsedSubObject(__ipNo)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                "))
    End Sub

    ''' <summary>
    ''' Builds the updReason UpdatePanel and stores it in updReason. UpdateMode is left at its
    ''' default, Always, so unlike updSurCheck its content is refreshed on every asynchronous
    ''' postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlupdReason() As Global.System.Web.UI.UpdatePanel
        Dim __result As Global.System.Web.UI.UpdatePanel
        Dim __ctrl As Global.System.Web.UI.UpdatePanel = New Global.System.Web.UI.UpdatePanel()
        Me.updReason = __ctrl
        ' Only a delegate is stored here. control14 runs, and dpAssessmentReason1 and hidIpNo are
        ' assigned, when the panel instantiates its content template, not when this function
        ' returns.
        __ctrl.ContentTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control14))
        __ctrl.ID = "updReason"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Admission date box with a bare readonly attribute: the user cannot type into it, so its text
    ''' has to be set by server code or script. A readonly input still posts its value with the
    ''' form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtAdmissionDate() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.txtAdmissionDate = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtAdmissionDate"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_type_tble13")
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Server CheckBox with the page skin applied. No Text is set, and AutoPostBack stays off, so
    ''' it renders without a label and toggling it posts nothing by itself.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkAdmnResQ() As Global.System.Web.UI.WebControls.CheckBox
        Dim __result As Global.System.Web.UI.WebControls.CheckBox
        Dim __ctrl As Global.System.Web.UI.WebControls.CheckBox = New Global.System.Web.UI.WebControls.CheckBox()
        Me.chkAdmnResQ = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "chkAdmnResQ"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Admission doctor text box. Unlike txtDoctor it gets no class, style or autocomplete
    ''' attribute, so it renders with browser defaults.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtAdmDoctor() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.txtAdmDoctor = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtAdmDoctor"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' hidAdmDoctor is a WebControls.HiddenField rather than an HtmlInputHidden like the other code
    ''' fields. Page code reads it through Value and can handle its ValueChanged event; in both
    ''' cases the rendered tag is a hidden input.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidAdmDoctor() As Global.System.Web.UI.WebControls.HiddenField
        Dim __result As Global.System.Web.UI.WebControls.HiddenField
        Dim __ctrl As Global.System.Web.UI.WebControls.HiddenField = New Global.System.Web.UI.WebControls.HiddenField()
        Me.hidAdmDoctor = __ctrl
        __ctrl.ID = "hidAdmDoctor"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Hidden field kept in hidAdmnSlno, of the same HiddenField type as hidAdmDoctor and empty
    ''' until set.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidAdmnSlno() As Global.System.Web.UI.WebControls.HiddenField
        Dim __result As Global.System.Web.UI.WebControls.HiddenField
        Dim __ctrl As Global.System.Web.UI.WebControls.HiddenField = New Global.System.Web.UI.WebControls.HiddenField()
        Me.hidAdmnSlno = __ctrl
        __ctrl.ID = "hidAdmnSlno"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Creates an empty div stored in DivprevRoomCat. Server code can add children to it, set its
    ''' attributes or toggle Visible; as built here it has no content.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDivprevRoomCat() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.DivprevRoomCat = __ctrl
        __ctrl.ID = "DivprevRoomCat"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Admission reason text box with the same class, 56% width, empty data-name and
    ''' autocomplete="off" as txtDoctor. The attributes are set in a different order, but the
    ''' rendered set is the same.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtAdissionReason() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.txtAdissionReason = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_type_tble5 Mandatory")
        __ctrl.ID = "txtAdissionReason"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("data-name", "")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 56%;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Hidden input for the admission reason code, stored in hidAdmissReasonCode and empty until
    ''' set.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidAdmissReasonCode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidAdmissReasonCode = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidAdmissReasonCode"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Hidden surgery code field stored in hidSurgery Code's page field hidSurgeryCode.
    ''' TemplateControl is set to the page, as for the controls built inside templates.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSurgeryCode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidSurgeryCode = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSurgeryCode"
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Right-floated "All Surgery" check box with a tooltip. It is built from control18, so
    ''' chkAllSur is assigned only when updSurCheck instantiates its template.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkAllSur() As Global.System.Web.UI.WebControls.CheckBox
        Dim __result As Global.System.Web.UI.WebControls.CheckBox
        Dim __ctrl As Global.System.Web.UI.WebControls.CheckBox = New Global.System.Web.UI.WebControls.CheckBox()
        Me.chkAllSur = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ToolTip = "Check This To Get All Surgery"
        __ctrl.ID = "chkAllSur"
        __ctrl.Text = "All Surgery"
        ' The key is "Style" with a capital letter. HTML attribute names are case-insensitive, so
        ' browsers apply it as the element's inline style.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "float: right;margin-top:-12px;padding-right:4px;")
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Template body for updSurCheck: a whitespace literal, chkAllSur and a whitespace literal,
    ''' appended in render order.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control18(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __allSurgery As Global.System.Web.UI.WebControls.CheckBox
        Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
        __allSurgery = Me.__BuildControlchkAllSur()
        __parser.AddParsedSubObject(__allSurgery)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
    End Sub

    ''' <summary>
    ''' Builds the updSurCheck UpdatePanel. No page field is assigned, so only the returned
    ''' reference and the ID identify it. In Conditional mode it refreshes only when a trigger fires
    ''' or Update is called, not on every asynchronous postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As Global.System.Web.UI.UpdatePanel
        Dim __result As Global.System.Web.UI.UpdatePanel
        Dim __ctrl As Global.System.Web.UI.UpdatePanel = New Global.System.Web.UI.UpdatePanel()
        __ctrl.TemplateControl = Me
        ' As with updReason, only the template delegate is stored. control18 runs when this panel
        ' instantiates its content.
        __ctrl.ContentTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control18))
        __ctrl.ID = "updSurCheck"
        ' Conditional, it is rendered with UpdatePanel3 around it: Mono also sends an Always panel
        ' on its own, which the browser cannot place while the repeater's header is new.
        __ctrl.UpdateMode = Global.System.Web.UI.UpdatePanelUpdateMode.Conditional
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Fills a container with a literal taken from the page's string resource, the updSurCheck
    ''' panel, and a second resource literal. The panel's position between the two literals is fixed
    ''' by this call order.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control16(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __surCheckPanel As Global.System.Web.UI.UpdatePanel
        Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(73442, 804, True))
        __surCheckPanel = Me.__BuildControl__control17()
        __parser.AddParsedSubObject(__surCheckPanel)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(74246, 868, True))
    End Sub

    ''' <summary>
    ''' First literal of each repeater row. Rendering alternates static and bound strings, so the
    ''' output is static string 0 (opens the tr and a left-aligned td), then the row number, then
    ''' static string 1 (closes that td and opens a 100px-wide second td).
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __result As Global.System.Web.UI.DataBoundLiteralControl
        ' The constructor arguments size the control for two static strings and one bound string.
        ' The SetStaticString indices 0 and 1 and the SetDataBoundString index 0 must stay within
        ' those counts.
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl = New Global.System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""text-align:left;"">" & vbCrLf & "                                        ")
        __ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 100px;text-align:left"" >" & vbCrLf & "                                        ")
        ' The handler is attached to DataBinding, so the row number is filled each time the
        ' repeater item binds, not at build time.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control20
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Fills the literal's single bound slot with a one-based row number. It reads no column, so
    ''' the numbering follows item order, not data values.
    ''' </summary>
    Public Sub __DataBind__control20(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        ' BindingContainer is the RepeaterItem this literal was instantiated into. The CType fails
        ' if the literal is placed in any other kind of binding container.
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' ItemIndex is zero-based: the first item (index 0) shows 1, and the fourth (index 3)
        ' shows 4.
        target.SetDataBoundString(0, Global.System.Convert.ToString(Container.ItemIndex + 1, Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Literal with one static piece of leading whitespace and one bound slot. It becomes the only
    ''' child of the lblExpDate label built by control21.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __result As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl = New Global.System.Web.UI.DataBoundLiteralControl(1, 1)
        __ctrl.SetStaticString(0, vbCrLf & "                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control22
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Formats AssSurgeryExptDate as a two-digit day, a two-digit month and a four-digit year
    ''' separated by slashes. For example, day 5 of month 3 starts "05/03/". CDate turns the
    ''' DataItem value into a Date first. InvariantCulture makes "/" render as a slash whatever the
    ''' server culture, and the outer Convert.ToString returns that string unchanged.
    ''' </summary>
    Public Sub __DataBind__control22(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, Global.System.Convert.ToString(CDate(Container.DataItem("AssSurgeryExptDate")).ToString("dd/MM/yyyy", Global.System.Globalization.CultureInfo.InvariantCulture), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' A server-side label element for the expiry date. It is created once per repeater item, and
    ''' RepeaterItem is a naming container, so the ID lblExpDate is unique only within each item.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblExpDate"
        ' The literal is added as the label's only child, so the bound text renders between the
        ' label's opening and closing tags.
        Dim __literal As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control22()
        Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(__literal)
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' The same single-slot literal layout, here for the surgery description inside lblSurgery.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __result As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl = New Global.System.Web.UI.DataBoundLiteralControl(1, 1)
        __ctrl.SetStaticString(0, vbCrLf & "                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control24
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Writes the SurgeryDesc column as visible text. Convert.ToString turns a null or DBNull value
    ''' into an empty string, so such a row shows an empty label.
    ''' </summary>
    Public Sub __DataBind__control24(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, Global.System.Convert.ToString(Container.DataItem("SurgeryDesc"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Label lblSurgery holding the description literal; its ID is unique only within each repeater
    ''' item.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblSurgery"
        Dim __literal As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control24()
        Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(__literal)
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Hidden hidSurgery input, one per repeater row. Its value is set on DataBinding rather than
    ''' at build time, because the row's data item exists only while the repeater binds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSurgery"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control25
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Runs only when the row binds. Without a rebind, Value is whatever the control already holds,
    ''' for example from posted form data.
    ''' </summary>
    Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString gives an empty string for a null or DBNull SurgeryCode, so the hidden
        ' Value ends up empty rather than the bind failing.
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Container.DataItem("SurgeryCode"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden hidSurRomCatCode per row, bound from the SurRmCode column. The ID and the column name
    ''' differ, so a search by one string will not find the other.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSurRomCatCode"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control26
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Same steps as for hidSurgery: cast the sender, reach the RepeaterItem through
    ''' BindingContainer, and copy the column as a string.
    ''' </summary>
    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Container.DataItem("SurRmCode"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Literal for the DocName column, shown inside Label1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __result As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl = New Global.System.Web.UI.DataBoundLiteralControl(1, 1)
        __ctrl.SetStaticString(0, vbCrLf & "                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control28
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Writes DocName as visible text. HidDocName is bound from the same column, so the label and
    ''' the hidden value always start from one source.
    ''' </summary>
    Public Sub __DataBind__control28(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, Global.System.Convert.ToString(Container.DataItem("DocName"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Label1 wraps the DocName literal. The ID stays as is, because code that finds it within a
    ''' repeater item looks it up by this exact string.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
        __ctrl.TemplateControl = Me
        __ctrl.ID = "Label1"
        Dim __literal As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control28()
        Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(__literal)
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Hidden HidDocName per row, bound from DocName. Label text is not form data, so this hidden
    ''' value is how the row's DocName posts back with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "HidDocName"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control29
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Copies DocName into Value using the current culture; for a string column the culture has no
    ''' effect on the result.
    ''' </summary>
    Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Container.DataItem("DocName"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden HidDocCode per row, bound from the DoCode column. The ID spells Doc while the column
    ''' is DoCode, and both must stay as written.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "HidDocCode"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control30
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Copies DoCode into Value; a null column gives an empty Value.
    ''' </summary>
    Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Container.DataItem("DoCode"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Literal for the AnathesiaType column shown in lblAnesthesia. The column name must match the
    ''' data source exactly, even though the label ID is spelled differently.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __result As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl = New Global.System.Web.UI.DataBoundLiteralControl(1, 1)
        __ctrl.SetStaticString(0, vbCrLf & "                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control32
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' DataItem is indexed by name through late binding, so a misspelled or missing column fails
    ''' only when a row binds, not when the controls are built.
    ''' </summary>
    Public Sub __DataBind__control32(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, Global.System.Convert.ToString(Container.DataItem("AnathesiaType"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Label lblAnesthesia holding the AnathesiaType literal; its ID is unique only within each
    ''' repeater item.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblAnesthesia"
        Dim __literal As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control32()
        Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(__literal)
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Hidden hidAnesthesia per row, bound from the AnathesiaCode column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidAnesthesia"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control33
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Copies AnathesiaCode into Value with the same null-to-empty conversion as the other hidden
    ''' row fields.
    ''' </summary>
    Public Sub __DataBinding__control33(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Container.DataItem("AnathesiaCode"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden hidAnesthesiaAmt per row, bound from the AnesthAmount column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __result As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidAnesthesiaAmt"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control34
        __result = __ctrl
        Return __result
    End Function

    ''' <summary>
    ''' Converts AnesthAmount with CurrentCulture, so a numeric value is written with the server
    ''' culture's decimal separator: 1234.5 becomes "1234,5" under a comma-decimal culture. Code
    ''' that parses this Value back must use the same culture.
    ''' </summary>
    Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Container.DataItem("AnesthAmount"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
