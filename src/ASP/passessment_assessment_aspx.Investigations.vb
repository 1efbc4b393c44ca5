Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class passessment_assessment_aspx
    Inherits Global.PAssessment_Assessment

    ''' <summary>
    ''' Builds the implant cost box. MaxLength 13 renders a maxlength attribute that the browser
    ''' enforces, so typing stops at 13 characters while the server still receives whatever is
    ''' posted.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtCostImplants() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtCostImplants = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtCostImplants"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 15%; text-align: right;")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        ' numOnly's return value decides whether each keypress is accepted, as in the estimate
        ' boxes.
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        ctrl.MaxLength = 13
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble2 lblDecimal")
        Return ctrl
    End Function

    ''' <summary>
    ''' Free-text disposables description. Unlike the cost boxes it has no numOnly filter, and it
    ''' allows up to 2000 characters.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtSpecDisposable() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtSpecDisposable = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtSpecDisposable"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:80%;")
        ctrl.MaxLength = 2000
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble1")
        Return ctrl
    End Function

    ''' <summary>
    ''' The disposable cost box is built exactly like txtCostImplants, with the same 13-character
    ''' limit and class.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDisposableCost() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtDisposableCost = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtDisposableCost"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 15%; text-align: right;")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        ctrl.MaxLength = 13
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble2 lblDecimal")
        Return ctrl
    End Function

    ''' <summary>
    ''' Ventilator checkbox; it has no attributes beyond type and ID.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlchkVentilator() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        chkVentilator = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkVentilator"
        Return ctrl
    End Function

    ''' <summary>
    ''' Blood transfusion box: numeric keypresses only, at most 6 characters, right-aligned.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtbloodtrans() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtbloodtrans = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtbloodtrans"
        ctrl.MaxLength = 6
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 15%;" & vbCrLf & "                                text-align: right;")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble3")
        Return ctrl
    End Function

    ''' <summary>
    ''' Investigation checkbox; it has no attributes beyond ID and type.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlchkInvestigation() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        chkInvestigation = ctrl
        ctrl.ID = "chkInvestigation"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        Return ctrl
    End Function

    ''' <summary>
    ''' Header template for rptInvestigation: one block of static markup from the page's string
    ''' resource.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control61(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(75114, 1026, True))
    End Sub

    ''' <summary>
    ''' Builds the literal that opens each investigation row. With two static strings and one bound
    ''' slot it renders static 0, then bound string 0, then static 1. The serial number therefore
    ''' sits inside the first td, and the second td is opened for the description label.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control63() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""text-align:left"" class=""clsSIAdjust"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:left"" class=""clsInvgstAdjust"">" & vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control63
        Return ctrl
    End Function

    ''' <summary>
    ''' Runs on DataBinding of each item's row-start literal. ItemIndex is zero-based, so adding one
    ''' gives a 1-based serial: the first row shows 1 and the fourth shows 4.
    ''' </summary>
    Public Sub __DataBind__control63(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        ' The cast works because this literal is placed only in rptInvestigation's item template;
        ' CType throws InvalidCastException if the binding container is not a RepeaterItem.
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Two static strings wrap one bound slot for the investigation description.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control65() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.SetStaticString(0, vbCrLf & "                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control65
        Return ctrl
    End Function

    ''' <summary>
    ''' Reads InvestigationDesc from the item's data. This file does not turn on Option Strict, so
    ''' DataItem is indexed late-bound and works for any data item with a default indexer by column
    ''' name. A missing column fails at run time, and Convert.ToString turns DBNull or Nothing into
    ''' an empty string.
    ''' </summary>
    Public Sub __DataBind__control65(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(container.DataItem("InvestigationDesc"), Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Label holding the description literal. The ID lblInvestigation repeats in every row, which
    ''' works because each RepeaterItem is its own naming container, so FindControl on an item
    ''' returns that row's label.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control64() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        ctrl.TemplateControl = Me
        ctrl.ID = "lblInvestigation"
        Dim literal As DataBoundLiteralControl = __BuildControl__control65()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(literal)
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field that carries the row's InvestigationCode, so each listed row's code posts back
    ''' with the form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control66() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidInvestigation"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble12")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control66
        Return ctrl
    End Function

    ''' <summary>
    ''' Value is set only when the repeater is data-bound; on later postbacks it comes back from the
    ''' posted form.
    ''' </summary>
    Public Sub __DataBinding__control66(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("InvestigationCode"), Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Same two-static, one-bound shape, used for the row's TotalAmount.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control68() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.SetStaticString(0, vbCrLf & "                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control68
        Return ctrl
    End Function

    ''' <summary>
    ''' TotalAmount is written with the current culture. A value of 1500.5 shows as "1500.5" under
    ''' en-US but "1500,5" under de-DE, so anything parsing this text must allow for both.
    ''' </summary>
    Public Sub __DataBind__control68(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(container.DataItem("TotalAmount"), Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Rate label; the lblDecimal class and right padding apply to the displayed amount.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control67() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        ctrl.TemplateControl = Me
        ctrl.ID = "lblRate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "lblDecimal")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-right: 10px;")
        Dim literal As DataBoundLiteralControl = __BuildControl__control68()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(literal)
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden copy of the same TotalAmount. The amount posts back with the form, while the label's
    ''' text does not.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control69() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnRate"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control69
        Return ctrl
    End Function

    ''' <summary>
    ''' Uses the same culture-dependent formatting as the visible label, so both hold the same
    ''' string.
    ''' </summary>
    Public Sub __DataBinding__control69(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("TotalAmount"), Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Per-row delete button. Clicking it bubbles a command with CommandName DeleteRow and the
    ''' row's InvestigationCode as argument up to rptInvestigation's ItemCommand, which UpdatePanel4
    ''' lists as an async trigger.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control70() As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgDelete"
        ' TabIndex -1 takes the image out of the keyboard tab order.
        ctrl.TabIndex = -1
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px")
        ctrl.CssClass = "NewButton"
        ctrl.ImageUrl = "../Img/boxclose.png"
        ctrl.ToolTip = "Delete Row"
        ctrl.CommandName = "DeleteRow"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control70
        Return ctrl
    End Function

    ''' <summary>
    ''' CommandArgument is set during data binding and kept in view state, so the command carries
    ''' the row's code without any lookup of the row.
    ''' </summary>
    Public Sub __DataBinding__control70(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As ImageButton = CType(sender, ImageButton)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.CommandArgument = Convert.ToString(container.DataItem("InvestigationCode"), Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template for each investigation row. It holds a numbered first cell, the description
    ''' label with its hidden code, and the rate label with its hidden rate in a clsHideRates cell,
    ''' then the delete button. The literals between them close and open the table cells.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control62(ByVal __ctrl As Control)
        Dim rowStart As DataBoundLiteralControl = __BuildControl__control63()
        Dim lblInvestigation As HtmlGenericControl
        Dim hidInvestigation As HtmlInputHidden
        Dim lblRate As HtmlGenericControl
        Dim hdnRate As HtmlInputHidden
        Dim imgDelete As ImageButton
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowStart)
        lblInvestigation = __BuildControl__control64()
        parser.AddParsedSubObject(lblInvestigation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidInvestigation = __BuildControl__control66()
        parser.AddParsedSubObject(hidInvestigation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:right"" class=""clsHideRates"">" & vbCrLf & "                                        "))
        lblRate = __BuildControl__control67()
        parser.AddParsedSubObject(lblRate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                       "))
        hdnRate = __BuildControl__control69()
        parser.AddParsedSubObject(hdnRate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:center"">" & vbCrLf & "                                        "))
        imgDelete = __BuildControl__control70()
        parser.AddParsedSubObject(imgDelete)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Footer entry box for a new investigation; its class includes Mandatory and data-name starts
    ''' empty.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control72() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        ctrl.ID = "txtInvestigation"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble12 Mandatory")
        Return ctrl
    End Function

    ''' <summary>
    ''' This footer hidden field shares the ID hidInvestigation with the item rows. The footer is a
    ''' separate RepeaterItem, so the IDs do not clash.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control73() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidInvestigation"
        Return ctrl
    End Function

    ''' <summary>
    ''' Footer rate box. The readonly attribute stops editing in the browser, but unlike disabled it
    ''' still lets the value post back.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control74() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right;width:30%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        ctrl.ID = "txtRate"
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble12 clsHideRates lblDecimal")
        Return ctrl
    End Function

    ''' <summary>
    ''' Add button in the footer. Its AddRow command bubbles to rptInvestigation's ItemCommand with
    ''' an empty CommandArgument, so CommandName alone tells it apart from DeleteRow.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control75() As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/OK.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px")
        ctrl.CommandName = "AddRow"
        ctrl.CssClass = "NewButton"
        ctrl.ID = "imgAdd"
        ctrl.ToolTip = "Add Item"
        Return ctrl
    End Function

    ''' <summary>
    ''' Footer template: resource markup first, then the entry box, hidden code, rate box and add
    ''' button, each in its own cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control71(ByVal __ctrl As Control)
        Dim txtInvestigation As HtmlInputText
        Dim hidInvestigation As HtmlInputHidden
        Dim txtRate As HtmlInputText
        Dim imgAdd As ImageButton
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(76140, 276, True))
        txtInvestigation = __BuildControl__control72()
        parser.AddParsedSubObject(txtInvestigation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidInvestigation = __BuildControl__control73()
        parser.AddParsedSubObject(hidInvestigation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:right"" class=""clsAlignRateField"">" & vbCrLf & "                                        "))
        txtRate = __BuildControl__control74()
        parser.AddParsedSubObject(txtRate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:center"">" & vbCrLf & "                                        "))
        imgAdd = __BuildControl__control75()
        parser.AddParsedSubObject(imgAdd)
        ' The closing tbody and table tags here must stay matched with the opening tags emitted
        ' before the items.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Builds rptInvestigation with header, item and footer templates; the item template is
    ''' instantiated once per data row on binding. When the repeater is bound to an empty source,
    ''' the header and footer still render, so the add row stays available even with no
    ''' investigations listed.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrptInvestigation() As Repeater
        Dim ctrl As Repeater = New Repeater()
        rptInvestigation = ctrl
        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control61))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control62))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control71))
        ctrl.ID = "rptInvestigation"
        Return ctrl
    End Function

    ''' <summary>
    ''' Content template for UpdatePanel2, wrapping the repeater in whitespace literals.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control60(ByVal __ctrl As Control)
        Dim repeaterCtrl As Repeater
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        repeaterCtrl = __BuildControlrptInvestigation()
        parser.AddParsedSubObject(repeaterCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
    End Sub

    ''' <summary>
    ''' Trigger on btRoomDet's ServerClick. The same control also triggers UpdatePanel4, so one
    ''' click refreshes both panels.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control77() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "btRoomDet"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    ''' <summary>
    ''' btnReClculate likewise refreshes both UpdatePanel2 and UpdatePanel4.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control78() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "btnReClculate"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    ''' <summary>
    ''' btnRoomCalc appears in this panel's triggers but not in UpdatePanel4's.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control79() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "btnRoomCalc"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    ''' <summary>
    ''' Adds the three button triggers to UpdatePanel2. As with UpdatePanel4, each ID must resolve
    ''' to a real control, or the panel throws at run time.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control76(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim roomDetTrigger As AsyncPostBackTrigger = __BuildControl__control77()
        __ctrl.Add(roomDetTrigger)
        Dim recalculateTrigger As AsyncPostBackTrigger = __BuildControl__control78()
        __ctrl.Add(recalculateTrigger)
        Dim roomCalcTrigger As AsyncPostBackTrigger = __BuildControl__control79()
        __ctrl.Add(roomCalcTrigger)
    End Sub

    ''' <summary>
    ''' UpdatePanel2 uses Conditional mode. The investigation list re-renders only for its three
    ''' triggers, for postbacks from its own children such as the repeater's image buttons, or on an
    ''' explicit Update().
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel2() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        UpdatePanel2 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control60))
        ctrl.ID = "UpdatePanel2"
        ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
        __BuildControl__control76(ctrl.Triggers)
        Return ctrl
    End Function

    ''' <summary>
    ''' Room box: numeric keypresses only, at most 5 characters, right-aligned at 10% width.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRoom() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtRoom = ctrl
        ctrl.ID = "txtRoom"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%; text-align: right;")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        ctrl.MaxLength = 5
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble4")
        Return ctrl
    End Function

    ''' <summary>
    ''' ICU box, built like txtRoom with the same 5-character limit and class.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtICU() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtICU = ctrl
        ctrl.ID = "txtICU"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%; text-align: right;")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        ctrl.MaxLength = 5
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble4")
        Return ctrl
    End Function

    ''' <summary>
    ''' Cashless checkbox with a small bottom margin.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlchkMediCashless() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        chkMediCashless = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkMediCashless"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-bottom: 5px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Text box that sits with hidTPA and hidTPAType. data-name starts empty, and autocomplete is
    ''' off so the browser's own suggestions do not appear.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtTPA() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtTPA = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        ctrl.ID = "txtTPA"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field posted with the form alongside txtTPA; its value is not set here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidTPA() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidTPA = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTPA"
        Return ctrl
    End Function

    ''' <summary>
    ''' Second hidden field next to hidTPA; it is also not set here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidTPAType() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidTPAType = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTPAType"
        Return ctrl
    End Function
End Class
End Namespace
