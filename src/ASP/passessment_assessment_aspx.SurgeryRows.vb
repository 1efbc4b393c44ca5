' Builds the surgery-charges part of the assessment page. An UpdatePanel's content holds a hidden
' surgery-code field, a Repeater of surgery rows and a hidden button, and a separate implants text
' box is built alongside. Each data row comes from the item-template builder, which chains
' per-cell builders. The hidden fields and total label among those cells copy columns of the bound
' row through DataBinding handlers, and the delete button carries the row's SurgeryCode. The
' footer template builds an unbound entry row ending with an add button, so its values arrive only
' from the browser on post back. Children are added in markup order, and the literals between them
' open and close table cells, so the build calls must stay in sequence.
Imports System.Web.Services
Imports CylazaFx40.Sysatro.CAS.Domain
Imports CylazaFx40.Sysatro.CAS.Core
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Class passessment_assessment_aspx
    Inherits Global.PAssessment_Assessment

    ''' <summary>
    ''' Creates the per-row hidden field hidThaterCharge. The same ID appears in every row and in
    ''' the footer without clashing, because each RepeaterItem is its own naming container and
    ''' prefixes the client ID. The value is not set here; it is filled when the item is data-bound,
    ''' through the handler wired below.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidThaterCharge"
        ' Because the value comes from this handler, it is filled only when DataBind reaches the
        ' control inside a repeater item. A control built outside a RepeaterItem would fail the
        ' cast in the handler.
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control35
        Return ctrl
    End Function

    ''' <summary>
    ''' Reads the TheatAMount column of the row bound to the enclosing item. BindingContainer is the
    ''' RepeaterItem created for the current data row, so the cast holds only while this control
    ''' sits in the item template. The column lookup on DataItem is late-bound and is resolved at
    ''' run time against whatever row object the data source supplies.
    ''' </summary>
    Public Sub __DataBinding__control35(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Convert.ToString turns a null or DBNull cell into an empty string, so a missing amount
        ' posts back as empty rather than zero. Numbers follow the current culture, so 1500.5
        ' becomes "1500,5" under a culture with a comma decimal separator.
        target.Value = Convert.ToString(container.DataItem("TheatAMount"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Same pattern as hidThaterCharge, applied to the BalenceAmount column; the same empty-string
    ''' and culture rules hold for its value.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBalenceAmount"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control36
        Return ctrl
    End Function

    Public Sub __DataBinding__control36(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("BalenceAmount"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the text inside the total label. A DataBoundLiteralControl with one static and one
    ''' bound slot renders static slot 0 and then bound slot 0. For a TotalAmount of 2500, the label
    ''' shows a line break and indentation followed by 2500.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(1, 1)
        ctrl.SetStaticString(0, vbCrLf & "                                            ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control38
        Return ctrl
    End Function

    Public Sub __DataBind__control38(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Fills the bound slot from TotalAmount. A null cell leaves the label showing only the
        ' static whitespace.
        target.SetDataBoundString(0, Convert.ToString(container.DataItem("TotalAmount"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds a server-side label element whose only child is the bound literal above. The total is
    ''' therefore rendered as element text rather than as an input value, so it is not part of the
    ''' posted form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        ctrl.TemplateControl = Me
        ctrl.ID = "lblTotalAmt"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "lblDecimal")
        Dim literal As DataBoundLiteralControl = __BuildControl__control38()
        Dim parser As IParserAccessor = ctrl
        ' Adding through IParserAccessor puts the literal into the label's Controls collection,
        ' the same path the page parser uses for markup children.
        parser.AddParsedSubObject(literal)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the per-row delete button. CommandName DeleteRow and the bound CommandArgument bubble
    ''' up to the repeater's ItemCommand event, where the pair tells a handler which surgery row was
    ''' clicked.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As ImageButton
        Dim ctrl As New ImageButton()
        ctrl.TemplateControl = Me
        ' The page's style sheet skin is applied before the explicit properties below, so those
        ' assignments override any skin values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgDelete"
        ' A TabIndex of -1 renders tabindex="-1", which takes the icon out of the keyboard tab
        ' order so tabbing moves between fields without stopping on delete buttons.
        ctrl.TabIndex = CShort(-1)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px")
        ctrl.CssClass = "NewButton"
        ctrl.ImageUrl = "../Img/boxclose.png"
        ctrl.ToolTip = "Delete Row"
        ctrl.CommandName = "DeleteRow"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control39
        Return ctrl
    End Function

    Public Sub __DataBinding__control39(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As ImageButton = CType(sender, ImageButton)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' SurgeryCode becomes the command argument. If two rows share a code, their buttons carry
        ' identical arguments, and the argument alone cannot tell them apart.
        target.CommandArgument = Convert.ToString(container.DataItem("SurgeryCode"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item-template builder, called once per data row with that row's new RepeaterItem as __ctrl.
    ''' It appends one table row's controls in render order. Each LiteralControl closes the previous
    ''' cell and opens the next, so reordering or dropping a call moves content into the wrong
    ''' column or unbalances the table.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control19(ByVal __ctrl As Control)
        ' The row's opening markup and first cell come from these two builders. Everything after
        ' them fills the remaining cells.
        Dim rowStart As DataBoundLiteralControl = __BuildControl__control20()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowStart)
        Dim firstCell As HtmlGenericControl = __BuildControl__control21()
        parser.AddParsedSubObject(firstCell)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:left;"">" & vbCrLf & "                                        "))
        Dim surgeryLabel As HtmlGenericControl = __BuildControl__control23()
        parser.AddParsedSubObject(surgeryLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim surgeryHidden As HtmlInputHidden = __BuildControl__control25()
        parser.AddParsedSubObject(surgeryHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim surgeryAmtHidden As HtmlInputHidden = __BuildControl__control26()
        parser.AddParsedSubObject(surgeryAmtHidden)
        ' The second cell holds the surgery label plus two hidden fields, which carry that row's
        ' surgery values back on post back.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:left;"">" & vbCrLf & "                                        "))
        Dim doctorLabel As HtmlGenericControl = __BuildControl__control27()
        parser.AddParsedSubObject(doctorLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim doctorNameHidden As HtmlInputHidden = __BuildControl__control29()
        parser.AddParsedSubObject(doctorNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim doctorCodeHidden As HtmlInputHidden = __BuildControl__control30()
        parser.AddParsedSubObject(doctorCodeHidden)
        ' This cell groups the anesthesiaLabel control with four hidden fields. The
        ' hidThaterCharge and hidBalenceAmount values are not displayed anywhere in the row and
        ' travel only as hidden inputs.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:left;"">" & vbCrLf & "                                        "))
        Dim anesthesiaLabel As HtmlGenericControl = __BuildControl__control31()
        parser.AddParsedSubObject(anesthesiaLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim anesthesiaHidden As HtmlInputHidden = __BuildControl__control33()
        parser.AddParsedSubObject(anesthesiaHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim anesthesiaAmtHidden As HtmlInputHidden = __BuildControl__control34()
        parser.AddParsedSubObject(anesthesiaAmtHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim theaterChargeHidden As HtmlInputHidden = __BuildControl__control35()
        parser.AddParsedSubObject(theaterChargeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim balanceHidden As HtmlInputHidden = __BuildControl__control36()
        parser.AddParsedSubObject(balanceHidden)
        ' This cell carries class clsHideRates, as do the footer's total cell and total box, so
        ' any style or script aimed at that class affects the amount column of every row at once.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:right;"" class=""clsHideRates"">" & vbCrLf & "                                        "))
        Dim totalLabel As HtmlGenericControl = __BuildControl__control37()
        parser.AddParsedSubObject(totalLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:center;"">" & vbCrLf & "                                        "))
        ' The last cell holds only the delete button, and the closing literal after it ends the
        ' row.
        Dim deleteButton As ImageButton = __BuildControl__control39()
        parser.AddParsedSubObject(deleteButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Builds the footer's read-only date box. The readonly attribute stops typing, but browsers
    ''' still submit readonly fields, so whatever client code places there reaches the server.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        ctrl.ID = "txtExpDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble12 Mandatory ")
        Return ctrl
    End Function

    ''' <summary>
    ''' Surgery entry box for the footer, with browser autocomplete off. It has no DataBinding
    ''' handler, so its value comes only from what the browser posts.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtSurgery"
        CType(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble12 Mandatory")
        Return ctrl
    End Function

    ''' <summary>
    ''' The footer's hidden fields reuse IDs from the item rows. The footer is a separate
    ''' RepeaterItem, so FindControl on the footer item returns these controls and never a data
    ''' row's.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control43() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSurgery"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSurgeryAmt"
        Return ctrl
    End Function

    ''' <summary>
    ''' hiRoomCatCode exists only in the footer; the data rows have no field with this ID.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiRoomCatCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Doctor-name entry box. It pairs with the HidDocName and HidDocCode hidden fields built next,
    ''' mirroring the data rows' doctor cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control46() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtDocName"
        CType(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble12 Mandatory")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control47() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidDocName"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidDocCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Unlike the surgery and doctor boxes, this box lacks the Mandatory class, so anything that
    ''' selects required fields by that class skips it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtAnesthesia"
        CType(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble12")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAnesthesia"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control51() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAnesthesiaAmt"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control52() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidThaterCharge"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control53() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBalenceAmount"
        Return ctrl
    End Function

    ''' <summary>
    ''' HIDTotalAmountWithOutAnesth appears only in the footer row; no data row has a matching
    ''' field.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control54() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HIDTotalAmountWithOutAnesth"
        Return ctrl
    End Function

    ''' <summary>
    ''' Right-aligned total box built as read-only. The class clsHideRates groups it with the rows'
    ''' total cells.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control55() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtTotalAmt"
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right;")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble12 clsHideRates")
        Return ctrl
    End Function

    ''' <summary>
    ''' Add button with no CommandArgument. An ItemCommand handler can identify it only by
    ''' CommandName AddRow and by e.Item being the footer item, whose controls hold the entered
    ''' values. Its skin is applied before the properties below, as with the delete button.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control56() As ImageButton
        Dim ctrl As New ImageButton()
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
    ''' Footer-template builder, run when the repeater creates its footer item. It lays out the
    ''' entry row: an empty first cell, then date, surgery, doctor, anesthesia, total and add cells.
    ''' It also emits the markup that closes the table body and table.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control40(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' The footer row opens with an empty cell before the date cell.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <tr>" & vbCrLf & "                                    <td>" & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 100px;text-align:left;"">" & vbCrLf & "                                        "))
        Dim expDateText As HtmlInputText = __BuildControl__control41()
        parser.AddParsedSubObject(expDateText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                      <td style=""text-align:left;"">" & vbCrLf & "                                        "))
        Dim surgeryText As HtmlInputText = __BuildControl__control42()
        parser.AddParsedSubObject(surgeryText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim surgeryHidden As HtmlInputHidden = __BuildControl__control43()
        parser.AddParsedSubObject(surgeryHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim surgeryAmtHidden As HtmlInputHidden = __BuildControl__control44()
        parser.AddParsedSubObject(surgeryAmtHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim roomCatHidden As HtmlInputHidden = __BuildControl__control45()
        parser.AddParsedSubObject(roomCatHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                      <td style=""text-align:left;"">" & vbCrLf & "                                        "))
        Dim docNameText As HtmlInputText = __BuildControl__control46()
        parser.AddParsedSubObject(docNameText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim docNameHidden As HtmlInputHidden = __BuildControl__control47()
        parser.AddParsedSubObject(docNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim docCodeHidden As HtmlInputHidden = __BuildControl__control48()
        parser.AddParsedSubObject(docCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                       <td style=""text-align:left;"">" & vbCrLf & "                                        "))
        Dim anesthesiaText As HtmlInputText = __BuildControl__control49()
        parser.AddParsedSubObject(anesthesiaText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim anesthesiaHidden As HtmlInputHidden = __BuildControl__control50()
        parser.AddParsedSubObject(anesthesiaHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim anesthesiaAmtHidden As HtmlInputHidden = __BuildControl__control51()
        parser.AddParsedSubObject(anesthesiaAmtHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim theaterChargeHidden As HtmlInputHidden = __BuildControl__control52()
        parser.AddParsedSubObject(theaterChargeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim balanceHidden As HtmlInputHidden = __BuildControl__control53()
        parser.AddParsedSubObject(balanceHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:right;"" class=""clsHideRates"">" & vbCrLf & "                                        "))
        Dim totalWithoutAnesthHidden As HtmlInputHidden = __BuildControl__control54()
        parser.AddParsedSubObject(totalWithoutAnesthHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim totalText As HtmlInputText = __BuildControl__control55()
        parser.AddParsedSubObject(totalText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                      <td style=""text-align:center;"">" & vbCrLf & "                                        "))
        Dim addButton As ImageButton = __BuildControl__control56()
        parser.AddParsedSubObject(addButton)
        ' This literal ends both the row and the surrounding table, so the table markup is closed
        ' by the footer rather than by the data rows.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Sets the rptSurgery field before the other properties so page code refers to this instance.
    ''' The templates are stored as builders and run only when the repeater creates items, once per
    ''' row for the item template. The DataBinding handlers above fire only during a DataBind call,
    ''' not when items are rebuilt on a post back.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrptSurgery() As Repeater
        Dim ctrl As New Repeater()
        rptSurgery = ctrl
        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control16))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control19))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control40))
        ctrl.ID = "rptSurgery"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds an input of type button that does not submit the form by default. The inline
    ''' display:none keeps it out of view until something changes that style.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRoomCalc() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnRoomCalc = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnRoomCalc"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", " float:right; display:none;")
        ctrl.Value = "Rent Calc"
        Return ctrl
    End Function

    ''' <summary>
    ''' Content of UpdatePanel3: hidSurgeryCode, the surgery repeater and the hidden button, in that
    ''' order. All of it is re-rendered together whenever the panel updates.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control15(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim surgeryCodeHidden As HtmlInputHidden = __BuildControlhidSurgeryCode()
        parser.AddParsedSubObject(surgeryCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim surgeryRepeater As Repeater = __BuildControlrptSurgery()
        parser.AddParsedSubObject(surgeryRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           " & vbCrLf & "                        "))
        Dim roomCalcButton As HtmlInputButton = __BuildControlbtnRoomCalc()
        parser.AddParsedSubObject(roomCalcButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
    End Sub

    ''' <summary>
    ''' An asynchronous post back from btRoomDet's ServerClick refreshes the panel. The control is
    ''' located by this ID string, so renaming that control without changing the string breaks the
    ''' trigger.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control58() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btRoomDet"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    ''' <summary>
    ''' Same as the previous trigger, for btnReClculate's ServerClick.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control59() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btnReClculate"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    ''' <summary>
    ''' Registers both triggers on the panel. With Conditional mode, these triggers are among the
    ''' few things that cause it to refresh.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control57(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim roomDetTrigger As AsyncPostBackTrigger = __BuildControl__control58()
        __ctrl.Add(roomDetTrigger)
        Dim recalculateTrigger As AsyncPostBackTrigger = __BuildControl__control59()
        __ctrl.Add(recalculateTrigger)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel3() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        ' The page field UpdatePanel3 is set first, so page code can call Update on this instance.
        UpdatePanel3 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control15))
        ctrl.ID = "UpdatePanel3"
        ' In Conditional mode, the panel re-renders only for its triggers, for post backs from its
        ' own children or on an explicit Update call. It does not re-render on every asynchronous
        ' post back of the page.
        ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
        __BuildControl__control57(ctrl.Triggers)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the specific-implants text box. MaxLength 2000 renders a maxlength attribute, so the
    ''' browser stops typing at 2000 characters.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtSpecImplants() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtSpecImplants = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtSpecImplants"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:80%;")
        ctrl.MaxLength = 2000
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble1")
        Return ctrl
    End Function

End Class
End Namespace
