Option Explicit On


Namespace ASP
Partial Public Class passessment_assessment_aspx
    Inherits Global.PAssessment_Assessment

    ''' <summary>
    ''' Builds the room-charges grid and the totals block of an assessment page. A Repeater with
    ''' header, item and footer templates writes table rows inside a scrollable div, and that div
    ''' sits inside an UpdatePanel that refreshes only on its own triggers. The item template
    ''' creates one row per data item, and its DataBinding handlers fill the row from the
    ''' RepeaterItem's DataItem: row number, room detail text, room code, days and rate. The footer
    ''' template adds an empty entry row, and its image button raises "AddRow" through the
    ''' repeater's ItemCommand; each row's delete button does the same with "DeleteRow". The total
    ''' labels and charge inputs are stored in page fields and start with fixed zero text, which
    ''' page code can later overwrite.
    ''' </summary>
    Public Sub __DataBind__control84(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim literal As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        ' BindingContainer is the RepeaterItem holding this literal, so ItemIndex and DataItem
        ' come from the row being bound.
        container = CType(literal.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' ItemIndex is zero-based, so adding 1 gives a one-based row number: the item at index 0
        ' shows "1" and the item at index 4 shows "5".
        literal.SetDataBoundString(0, System.Convert.ToString(container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control86() As System.Web.UI.DataBoundLiteralControl
        Dim built As System.Web.UI.DataBoundLiteralControl
        ' Two static slots and one data-bound slot render as static 0, bound 0, then static 1, so
        ' the room detail text sits between the two whitespace runs set below.
        Dim literal As New System.Web.UI.DataBoundLiteralControl(2, 1)
        literal.SetStaticString(0, vbCrLf & "                                                ")
        literal.SetStaticString(1, vbCrLf & "                                            ")
        ' The bound slot stays empty until DataBinding fires, which happens when the repeater or
        ' page runs DataBind.
        AddHandler literal.DataBinding, AddressOf __DataBind__control86
        built = literal
        Return built
    End Function

    Public Sub __DataBind__control86(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim literal As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(literal.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' DataItem is typed Object, so the ("AssessmentRoomDet") lookup is resolved by late
        ' binding at run time. The bound item must expose a string-keyed indexer, such as a
        ' DataRowView, or the call fails. Convert.ToString turns a DBNull field into an empty
        ' string.
        literal.SetDataBoundString(0, System.Convert.ToString(container.DataItem("AssessmentRoomDet"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control85() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        label.TemplateControl = Me
        ' Every row gets the ID "lblRoomDet". This does not clash because RepeaterItem is a naming
        ' container, so each row's client ID is prefixed differently.
        label.ID = "lblRoomDet"
        Dim literal As System.Web.UI.DataBoundLiteralControl = __BuildControl__control86()
        Dim parser As System.Web.UI.IParserAccessor = label
        ' Adding the literal as a parsed child makes it render between the label's opening and
        ' closing tags.
        parser.AddParsedSubObject(literal)
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control87() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim built As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' The footer's entry row uses the same ID. The footer item is its own naming container, so
        ' the two do not collide.
        hidden.ID = "hidRoomDet"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control87
        built = hidden
        Return built
    End Function

    Public Sub __DataBinding__control87(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The room code goes into a hidden field so it posts back with the row. The delete button
        ' gets the same code as its CommandArgument.
        hidden.Value = System.Convert.ToString(container.DataItem("AssessmentRoomCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control88() As System.Web.UI.HtmlControls.HtmlInputText
        Dim built As System.Web.UI.HtmlControls.HtmlInputText
        Dim input As New System.Web.UI.HtmlControls.HtmlInputText()
        input.TemplateControl = Me
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtDays"
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding-right: 10px; text-align: right;")
        ' MaxLength 3 stops the browser from accepting more than three characters, so the largest
        ' number that fits is 999.
        input.MaxLength = 3
        AddHandler input.DataBinding, AddressOf __DataBinding__control88
        built = input
        Return built
    End Function

    Public Sub __DataBinding__control88(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim input As System.Web.UI.HtmlControls.HtmlInputText = CType(sender, System.Web.UI.HtmlControls.HtmlInputText)
        container = CType(input.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The days value is formatted with the current culture, so a number field renders using
        ' that culture's digit and separator rules.
        input.Value = System.Convert.ToString(container.DataItem("AssessmentRoomDays"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control90() As System.Web.UI.DataBoundLiteralControl
        Dim built As System.Web.UI.DataBoundLiteralControl
        ' One static slot and one bound slot: the whitespace renders first, then the rate.
        Dim literal As New System.Web.UI.DataBoundLiteralControl(1, 1)
        literal.SetStaticString(0, vbCrLf & "                                                ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control90
        built = literal
        Return built
    End Function

    Public Sub __DataBind__control90(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim literal As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(literal.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The rate is formatted with CurrentCulture. For example, a decimal 1500.5 renders as
        ' "1500.5" where the decimal separator is a period, and as "1500,5" where it is a comma.
        literal.SetDataBoundString(0, System.Convert.ToString(container.DataItem("AssessmentRoomRate"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control89() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        label.TemplateControl = Me
        label.ID = "lblRate"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "lblDecimal")
        ' The right padding keeps the rate figure off the cell edge and matches the padding on the
        ' days input.
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding-right: 10px;")
        Dim literal As System.Web.UI.DataBoundLiteralControl = __BuildControl__control90()
        Dim parser As System.Web.UI.IParserAccessor = label
        parser.AddParsedSubObject(literal)
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control91() As System.Web.UI.WebControls.ImageButton
        Dim built As System.Web.UI.WebControls.ImageButton
        Dim button As New System.Web.UI.WebControls.ImageButton()
        button.TemplateControl = Me
        ' The theme skin is applied before the properties below are set, so the explicit values
        ' here win over any skin values for the same properties.
        button.ApplyStyleSheetSkin(Me)
        button.ID = "imgDelete"
        ' A TabIndex of -1 takes the delete button out of keyboard tab order, so tabbing moves
        ' through the inputs without landing on every row's delete icon.
        button.TabIndex = -1
        CType(button, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 0px")
        button.CssClass = "NewButton"
        button.ImageUrl = "../Img/boxclose.png"
        button.ToolTip = "Delete Row"
        ' The command bubbles up to the repeater as ItemCommand. That event is registered below as
        ' an async trigger, so deleting a row refreshes only the panel.
        button.CommandName = "DeleteRow"
        AddHandler button.DataBinding, AddressOf __DataBinding__control91
        built = button
        Return built
    End Function

    Public Sub __DataBinding__control91(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim button As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)
        container = CType(button.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The room code becomes the CommandArgument, so an ItemCommand handler can tell which
        ' row's delete was clicked without relying on the row index.
        button.CommandArgument = System.Convert.ToString(container.DataItem("AssessmentRoomCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control83(ByVal __ctrl As System.Web.UI.Control)
        Dim rowNumber As System.Web.UI.DataBoundLiteralControl = __BuildControl__control84()
        Dim roomLabel As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim roomHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim daysInput As System.Web.UI.HtmlControls.HtmlInputText
        Dim rateLabel As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim deleteButton As System.Web.UI.WebControls.ImageButton
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' The row-number literal is added first, so its text leads the row ahead of the room
        ' label.
        parser.AddParsedSubObject(rowNumber)
        roomLabel = __BuildControl__control85()
        parser.AddParsedSubObject(roomLabel)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
        roomHidden = __BuildControl__control87()
        parser.AddParsedSubObject(roomHidden)
        ' Closes the room cell and opens a right-aligned cell for the days input.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""text-align:right;"">" & vbCrLf & "                                            "))
        daysInput = __BuildControl__control88()
        parser.AddParsedSubObject(daysInput)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""text-align:right;"">" & vbCrLf & "                                            "))
        rateLabel = __BuildControl__control89()
        parser.AddParsedSubObject(rateLabel)
        ' The last cell is centered to hold the delete button.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                      <td style=""text-align:center;"">" & vbCrLf & "                                            "))
        deleteButton = __BuildControl__control91()
        parser.AddParsedSubObject(deleteButton)
        ' Ends the row so the next item or the footer starts its own tr.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control93() As System.Web.UI.HtmlControls.HtmlInputText
        Dim built As System.Web.UI.HtmlControls.HtmlInputText
        Dim input As New System.Web.UI.HtmlControls.HtmlInputText()
        ' None of the footer inputs attach DataBinding handlers, so they render empty (or with
        ' their fixed values) each time the footer is created.
        input.TemplateControl = Me
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' The tabindex values 13 and 14 here, and the button's TabIndex of 15, keep keyboard order
        ' as room, then days, then add. The rate input sets no tabindex.
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "13")
        input.ID = "txtRoomDet"
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("data-name", "")
        ' autocomplete "off" asks the browser not to offer remembered values in this field.
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 95%;")
        ' The "Mandatory" class marks the room field for styling or client checks keyed on that
        ' class.
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
        built = input
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control94() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim built As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidRoomDet"
        built = hidden
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control95() As System.Web.UI.HtmlControls.HtmlInputText
        Dim built As System.Web.UI.HtmlControls.HtmlInputText
        Dim input As New System.Web.UI.HtmlControls.HtmlInputText()
        input.TemplateControl = Me
        input.ID = "txtDays"
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "14")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' Returning the result of numOnly(event) from onkeypress cancels the keystroke whenever
        ' that script function returns false.
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", " return numOnly(event) ")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right; padding-right: 10px;")
        built = input
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control96() As System.Web.UI.HtmlControls.HtmlInputText
        Dim built As System.Web.UI.HtmlControls.HtmlInputText
        Dim input As New System.Web.UI.HtmlControls.HtmlInputText()
        input.TemplateControl = Me
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtRate"
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        ' The rate entry has no MaxLength, unlike the days column in item rows.
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right;")
        built = input
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control97() As System.Web.UI.WebControls.ImageButton
        Dim built As System.Web.UI.WebControls.ImageButton
        Dim button As New System.Web.UI.WebControls.ImageButton()
        button.TemplateControl = Me
        ' As with the delete button, the skin is applied first so the explicit settings below
        ' override it.
        button.ApplyStyleSheetSkin(Me)
        button.TabIndex = 15
        button.ImageUrl = "../Img/OK.png"
        CType(button, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 2px")
        ' "AddRow" bubbles from the footer item as the repeater's ItemCommand, the same event used
        ' for "DeleteRow". The handler must therefore branch on CommandName.
        button.CommandName = "AddRow"
        button.CssClass = "NewButton"
        button.ID = "imgAdd"
        button.ToolTip = "Add Item"
        built = button
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control92(ByVal __ctrl As System.Web.UI.Control)
        Dim roomInput As System.Web.UI.HtmlControls.HtmlInputText
        Dim roomHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim daysInput, rateInput As System.Web.UI.HtmlControls.HtmlInputText
        Dim addButton As System.Web.UI.WebControls.ImageButton
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' The first cell is left empty so the entry row lines up under the row-number column of
        ' the item rows.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    <tr>" & vbCrLf & "                                        <td>" & vbCrLf & "                                        </td>" & vbCrLf & "                                    <td style=""text-align:left;"">" & vbCrLf & "                                            "))
        roomInput = __BuildControl__control93()
        parser.AddParsedSubObject(roomInput)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
        roomHidden = __BuildControl__control94()
        parser.AddParsedSubObject(roomHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                     <td style=""text-align:right;"">" & vbCrLf & "                                            "))
        daysInput = __BuildControl__control95()
        parser.AddParsedSubObject(daysInput)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                      <td style=""text-align:right;"">" & vbCrLf & "                                            "))
        rateInput = __BuildControl__control96()
        parser.AddParsedSubObject(rateInput)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""text-align:center;"">" & vbCrLf & "                                            "))
        addButton = __BuildControl__control97()
        parser.AddParsedSubObject(addButton)
        ' Closing the table here means any markup after the repeater falls outside the grid.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                    </tbody> </table>" & vbCrLf & "                                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlrptRoomDet() As System.Web.UI.WebControls.Repeater
        Dim built As System.Web.UI.WebControls.Repeater
        Dim repeater As New System.Web.UI.WebControls.Repeater()
        ' The repeater is stored in the page field before its templates are set, so page code can
        ' bind it and handle its ItemCommand.
        rptRoomDet = repeater
        repeater.TemplateControl = Me
        repeater.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control82))
        ' No AlternatingItemTemplate is set. A Repeater then uses ItemTemplate for every data row,
        ' so all rows look alike.
        repeater.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control83))
        repeater.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control92))
        repeater.ID = "rptRoomDet"
        built = repeater
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control81(ByVal __ctrl As System.Web.UI.Control)
        Dim repeater As System.Web.UI.WebControls.Repeater
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' The div caps the grid at 300px high and scrolls when there are more rows, so a long room
        ' list does not push the totals down the page.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        <div style=""overflow: auto; max-height: 300px;"">" & vbCrLf & "                            "))
        repeater = __BuildControlrptRoomDet()
        parser.AddParsedSubObject(repeater)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control99() As System.Web.UI.AsyncPostBackTrigger
        Dim built As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As New System.Web.UI.AsyncPostBackTrigger()
        ' A trigger's ControlID is looked up by ID when the panel sets up its triggers. If it
        ' matches no control, the UpdatePanel raises an error, so renaming the control means
        ' updating this string. "ServerClick" must be an event the named control actually exposes.
        trigger.ControlID = "btRoomDet"
        trigger.EventName = "ServerClick"
        built = trigger
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control100() As System.Web.UI.AsyncPostBackTrigger
        Dim built As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As New System.Web.UI.AsyncPostBackTrigger()
        trigger.ControlID = "rptRoomDet"
        ' Any command bubbling out of the repeater, whether AddRow from the footer or DeleteRow
        ' from a row, posts back asynchronously and refreshes this panel.
        trigger.EventName = "ItemCommand"
        built = trigger
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control101() As System.Web.UI.AsyncPostBackTrigger
        Dim built As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As New System.Web.UI.AsyncPostBackTrigger()
        trigger.ControlID = "btnReClculate"
        ' This click is registered as a trigger so it refreshes the grid as well.
        trigger.EventName = "ServerClick"
        built = trigger
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control98(ByVal __ctrl As System.Web.UI.UpdatePanelTriggerCollection)
        Dim roomTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control99()
        ' The three triggers are added to the panel's collection in sequence; their order does not
        ' change which events refresh the panel.
        __ctrl.Add(roomTrigger)
        Dim repeaterTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control100()
        __ctrl.Add(repeaterTrigger)
        Dim recalculateTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control101()
        __ctrl.Add(recalculateTrigger)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As System.Web.UI.UpdatePanel
        Dim built As System.Web.UI.UpdatePanel
        Dim panel As New System.Web.UI.UpdatePanel()
        ' The panel is stored in the page field so page code can call Update on it.
        UpdatePanel1 = panel
        ' The content template holds the scrolling div and the repeater, built when the panel
        ' instantiates its content.
        panel.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control81))
        panel.ID = "UpdatePanel1"
        ' With Conditional mode the panel re-renders on an async postback only when one of its
        ' triggers fires, a child control posts back, or Update is called. Other async postbacks
        ' leave its contents unchanged in the browser.
        panel.UpdateMode = System.Web.UI.UpdatePanelUpdateMode.Conditional
        ' Triggers are added to the panel's own collection here.
        __BuildControl__control98(panel.Triggers)
        built = panel
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblImplant() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        ' The label is stored in its page field so code can replace the total at run time.
        lblImplant = label
        label.TemplateControl = Me
        label.ID = "lblImplant"
        ' "TotalFigure lblDecimal" is set on every total label in this block, so these figures
        ' share one style.
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        ' The initial text is "0" padded with whitespace. Code that sets InnerText or InnerHtml
        ' replaces this child literal rather than adding to it.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        0" & vbCrLf & "                                        "))
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblDisposables() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        lblDisposables = label
        label.TemplateControl = Me
        label.ID = "lblDisposables"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        ' Starts at "0" followed by a trailing space.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                            0 "))
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLblAnesthesiaAmount() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        LblAnesthesiaAmount = label
        label.TemplateControl = Me
        label.ID = "LblAnesthesiaAmount"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        ' Starts at "0" with leading whitespace, like the other plain zero totals.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                   0"))
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblThatreCharge() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        lblThatreCharge = label
        label.TemplateControl = Me
        label.ID = "lblThatreCharge"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                   0"))
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblSurgeryCharge() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        lblSurgeryCharge = label
        label.TemplateControl = Me
        label.ID = "lblSurgeryCharge"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        ' Starts at "0", with slightly different leading whitespace from its neighbours.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                  0"))
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblSurgery() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        lblSurgery = label
        label.TemplateControl = Me
        label.ID = "lblSurgery"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        ' This label, like lblInvestigation and lblRoom, starts with "0.00" instead of a bare "0",
        ' so the initial format differs across the totals until code sets them.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("0.00" & vbCrLf & "                                        "))
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblInvestigation() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        lblInvestigation = label
        label.TemplateControl = Me
        label.ID = "lblInvestigation"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        ' Starts at "0.00", matching lblSurgery and lblRoom.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("0.00" & vbCrLf & "                                        "))
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblRoom() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        lblRoom = label
        label.TemplateControl = Me
        label.ID = "lblRoom"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        ' Starts at "0.00", matching lblSurgery and lblInvestigation.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("0.00" & vbCrLf & "                                        "))
        built = label
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtInvestigationCharges() As System.Web.UI.HtmlControls.HtmlInputText
        Dim built As System.Web.UI.HtmlControls.HtmlInputText
        Dim input As New System.Web.UI.HtmlControls.HtmlInputText()
        ' Unlike the labels, this is an editable input whose Value posts back, so the page can
        ' read a typed charge from it.
        txtInvestigationCharges = input
        input.TemplateControl = Me
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("class", "lblDecimal")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right;")
        ' Value "0.00" is the starting amount until the user types or code replaces it. The
        ' numOnly keypress filter applies to typing only, not to pasted text.
        input.Value = "0.00"
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        input.ID = "txtInvestigationCharges"
        built = input
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtMedicationAndOtherCharges() As System.Web.UI.HtmlControls.HtmlInputText
        Dim built As System.Web.UI.HtmlControls.HtmlInputText
        Dim input As New System.Web.UI.HtmlControls.HtmlInputText()
        txtMedicationAndOtherCharges = input
        input.TemplateControl = Me
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right;")
        ' Starts at "0.00" with the same numOnly keypress filter as txtInvestigationCharges.
        input.Value = "0.00"
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("class", "lblDecimal")
        CType(input, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        input.ID = "txtMedicationAndOtherCharges"
        built = input
        Return built
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblTotal() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim built As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim label As New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        ' lblTotal gets the same TotalFigure styling and starts at "0", so it shows zero until
        ' code writes a computed total.
        lblTotal = label
        label.TemplateControl = Me
        label.ID = "lblTotal"
        CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As System.Web.UI.IParserAccessor = label
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            0" & vbCrLf & "                                            "))
        built = label
        Return built
    End Function
End Class
End Namespace
