Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class passessment_assessment_aspx
    Inherits Global.PAssessment_Assessment

    ''' <summary>
    ''' Builds the estimate amount box and stores it in the page field txtEstimatedAmt before any
    ''' attribute is set, so code-behind reaches it through that field. The field stays Nothing
    ''' until UpdatePanel4 instantiates its content template, which is where
    ''' __BuildControl__control102 calls this method.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControltxtEstimatedAmt() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtEstimatedAmt = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtEstimatedAmt"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "16")
        ' The keypress handler returns whatever the client-side numOnly function returns. A false
        ' return cancels the keystroke in the browser, so filtering happens only on the client and
        ' the posted Value can still hold any text.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        ' Unlike txtPatientAdvance, this box also carries the Mandatory class. Otherwise the two
        ' differ only in tabindex (16 versus 17) and ID.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble1 Mandatory lblDecimal")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the patient advance box the same way as txtEstimatedAmt and assigns the
    ''' txtPatientAdvance field. Tabindex 17 puts it directly after the estimate box in keyboard
    ''' order.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControltxtPatientAdvance() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtPatientAdvance = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
        ctrl.ID = "txtPatientAdvance"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble1 lblDecimal")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds an empty label element for the previous estimate figure. Its only child is a
    ''' whitespace literal, so any figure it shows must be written through the lblPevEstimate field.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControllblPevEstimate() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblPevEstimate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblPevEstimate"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As IParserAccessor = ctrl
        ' Setting InnerText or InnerHtml on an HtmlGenericControl replaces its child controls, so
        ' this whitespace literal is dropped once a value is written.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Same shape as lblPevEstimate, for the collected advance figure; both use the TotalFigure and
    ''' lblDecimal classes.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControllblCollectedAdv() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblCollectedAdv = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblCollectedAdv"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "TotalFigure lblDecimal")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the multi-line remarks box and assigns txtRemarks; its inline style caps the box at
    ''' 405px wide and 83px tall.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControltxtRemarks() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtRemarks = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "message"
        ctrl.ID = "txtRemarks"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "18")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "max-width: 405px;" & vbCrLf & "                                            max-height: 83px; margin: 0px; height: 37px; margin-right: 21px;")
        ' maxlength is rendered as a plain attribute for the browser to enforce. Nothing here
        ' limits the length of the text that comes back on postback.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "multy")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the final-assessment checkbox. Its Checked state is read from the posted form, where
    ''' an unchecked box sends no value at all.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlChkFinalAssessment() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        ChkFinalAssessment = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "19")
        ctrl.ID = "ChkFinalAssessment"
        Return ctrl
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlchkAssesmentCompleted() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkAssesmentCompleted = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ' This box and ChkFinalAssessment both use tabindex 19, so browsers order them by position
        ' in the markup. ChkFinalAssessment is added first in __BuildControl__control102.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "19")
        ctrl.ID = "chkAssesmentCompleted"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills UpdatePanel4's content template. Static markup from the page's string resource
    ''' alternates with each control, and the order of the AddParsedSubObject calls is the render
    ''' order, so moving a call moves that control elsewhere in the markup. Every builder called
    ''' here also sets its page field as a side effect.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control102(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' The final True argument tells CreateResourceBasedLiteralControl that the resource text
        ' is ASCII-only.
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(80907, 825, True))
        Dim implantLabel As HtmlGenericControl = __BuildControllblImplant()
        parser.AddParsedSubObject(implantLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(81732, 364, True))
        Dim disposablesLabel As HtmlGenericControl = __BuildControllblDisposables()
        parser.AddParsedSubObject(disposablesLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(82096, 721, True))
        Dim anesthesiaLabel As HtmlGenericControl = __BuildControlLblAnesthesiaAmount()
        parser.AddParsedSubObject(anesthesiaLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(82817, 455, True))
        Dim theatreLabel As HtmlGenericControl = __BuildControllblThatreCharge()
        parser.AddParsedSubObject(theatreLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(83272, 455, True))
        Dim surgeryChargeLabel As HtmlGenericControl = __BuildControllblSurgeryCharge()
        parser.AddParsedSubObject(surgeryChargeLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(83727, 549, True))
        Dim surgeryLabel As HtmlGenericControl = __BuildControllblSurgery()
        parser.AddParsedSubObject(surgeryLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(84276, 366, True))
        Dim investigationLabel As HtmlGenericControl = __BuildControllblInvestigation()
        parser.AddParsedSubObject(investigationLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(84642, 349, True))
        Dim roomLabel As HtmlGenericControl = __BuildControllblRoom()
        parser.AddParsedSubObject(roomLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(84991, 358, True))
        Dim investigationChargesText As HtmlInputText = __BuildControltxtInvestigationCharges()
        parser.AddParsedSubObject(investigationChargesText)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(85349, 372, True))
        Dim medicationChargesText As HtmlInputText = __BuildControltxtMedicationAndOtherCharges()
        parser.AddParsedSubObject(medicationChargesText)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(85721, 675, True))
        Dim totalLabel As HtmlGenericControl = __BuildControllblTotal()
        parser.AddParsedSubObject(totalLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(86396, 408, True))
        ' Each resource literal sits between two controls and holds the markup that closes one
        ' table cell and opens the next. Inserting a new control means splitting that markup so
        ' the cells still pair up.
        Dim estimatedAmtText As HtmlInputText = __BuildControltxtEstimatedAmt()
        parser.AddParsedSubObject(estimatedAmtText)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(86804, 381, True))
        Dim patientAdvanceText As HtmlInputText = __BuildControltxtPatientAdvance()
        parser.AddParsedSubObject(patientAdvanceText)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(87185, 982, True))
        Dim prevEstimateLabel As HtmlGenericControl = __BuildControllblPevEstimate()
        parser.AddParsedSubObject(prevEstimateLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(88167, 375, True))
        Dim collectedAdvLabel As HtmlGenericControl = __BuildControllblCollectedAdv()
        parser.AddParsedSubObject(collectedAdvLabel)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(88542, 351, True))
        Dim remarksText As HtmlTextArea = __BuildControltxtRemarks()
        parser.AddParsedSubObject(remarksText)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(88893, 681, True))
        Dim finalAssessmentCheck As HtmlInputCheckBox = __BuildControlChkFinalAssessment()
        parser.AddParsedSubObject(finalAssessmentCheck)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(89574, 417, True))
        Dim assessmentCompletedCheck As HtmlInputCheckBox = __BuildControlchkAssesmentCompleted()
        parser.AddParsedSubObject(assessmentCompletedCheck)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(89991, 326, True))
    End Sub

    ''' <summary>
    ''' Each of these small builders creates one AsyncPostBackTrigger. It names a control by ID and
    ''' the event that should refresh the panel asynchronously.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control104() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "rptSurgery"
        trigger.EventName = "ItemCommand"
        Return trigger
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control105() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        ' ItemCommand is the event a Repeater raises when a button inside one of its items bubbles
        ' a command. Examples are the DeleteRow and AddRow image buttons in rptInvestigation.
        trigger.ControlID = "rptInvestigation"
        trigger.EventName = "ItemCommand"
        Return trigger
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control106() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "rptRoomDet"
        trigger.EventName = "ItemCommand"
        Return trigger
    End Function

    ''' <summary>
    ''' For HtmlInputButton controls the trigger event is ServerClick, which is raised when the
    ''' button posts back.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control107() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btRoomDet"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control108() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btnReClculate"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control109() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btTotal"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control110() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btRoomTotal"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    ''' <summary>
    ''' Adds seven triggers to UpdatePanel4: the ItemCommand events of three repeaters and the
    ''' ServerClick events of four buttons. The UpdatePanel resolves each ControlID at run time and
    ''' throws if no control with that ID is found, so renaming any of these controls also requires
    ''' changing the string here.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control103(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim surgeryTrigger As AsyncPostBackTrigger = __BuildControl__control104()
        __ctrl.Add(surgeryTrigger)
        Dim investigationTrigger As AsyncPostBackTrigger = __BuildControl__control105()
        __ctrl.Add(investigationTrigger)
        Dim roomDetTrigger As AsyncPostBackTrigger = __BuildControl__control106()
        __ctrl.Add(roomDetTrigger)
        Dim roomDetButtonTrigger As AsyncPostBackTrigger = __BuildControl__control107()
        __ctrl.Add(roomDetButtonTrigger)
        Dim recalculateTrigger As AsyncPostBackTrigger = __BuildControl__control108()
        __ctrl.Add(recalculateTrigger)
        Dim totalTrigger As AsyncPostBackTrigger = __BuildControl__control109()
        __ctrl.Add(totalTrigger)
        Dim roomTotalTrigger As AsyncPostBackTrigger = __BuildControl__control110()
        __ctrl.Add(roomTotalTrigger)
    End Sub

    ''' <summary>
    ''' Creates UpdatePanel4, assigns its field and sets the content template as a delegate to
    ''' __BuildControl__control102. The template's controls, including txtEstimatedAmt and the other
    ''' fields set there, exist only once the panel instantiates that template.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlUpdatePanel4() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        UpdatePanel4 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control102))
        ctrl.ID = "UpdatePanel4"
        ' In Conditional mode this panel re-renders on an async postback only when one of its
        ' triggers fired, a child control posted back, or Update() is called on it. Other async
        ' postbacks leave its HTML in the browser as it was.
        ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
        ' The triggers go into the panel's own collection before the panel is returned into the
        ' page tree.
        __BuildControl__control103(ctrl.Triggers)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a plain button hidden with display:none. Here its only role is as a ServerClick
    ''' trigger for UpdatePanel4, so a postback raised for it refreshes that panel.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtTotal() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btTotal = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btTotal"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Same pattern as btTotal; it is also listed among UpdatePanel4's triggers.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtRoomTotal() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btRoomTotal = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btRoomTotal"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Content template of updPre: a single whitespace literal.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control111(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
    End Sub

    ''' <summary>
    ''' updPre keeps the default UpdateMode of Always, so it re-renders on every async postback on
    ''' the page, whichever control caused it.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlupdPre() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        updPre = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control111))
        ctrl.ID = "updPre"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the button that recalculates across all room categories; it sits in the first cell of
    ''' UpdatePanel5's button row.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnCalculateAll() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnCalculateAll = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnCalculateAll"
        ' Disabled renders the disabled attribute, so the button cannot be clicked until server
        ' code or client script clears it.
        ctrl.Disabled = True
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.Value = "Recalculate in all room category"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "click here to recalculate assessment with all room category")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: small; height: 30px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' The print-with-all-rates checkbox sits inside Divprintall and follows that div's visibility.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlchkPrintWithAllRate() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkPrintWithAllRate = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkPrintWithAllRate"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "Check to print with all room category")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the div that holds chkPrintWithAllRate and its label.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlDivprintall() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        Divprintall = ctrl
        ctrl.TemplateControl = Me
        ' With Visible set to False, neither the div nor its checkbox is rendered. The checkbox
        ' therefore posts no value and reads as unchecked until server code sets
        ' Divprintall.Visible to True.
        ctrl.Visible = False
        ctrl.ID = "Divprintall"
        Dim printAllCheck As HtmlInputCheckBox
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        printAllCheck = __BuildControlchkPrintWithAllRate()
        parser.AddParsedSubObject(printAllCheck)
        ' The label's for attribute is fixed text matching the checkbox ID. Clicking the label
        ' toggles the box only while the checkbox's rendered client id equals that ID.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <label for=""chkPrintWithAllRate"">" & vbCrLf & "                                Print with all room category</label>" & vbCrLf & "                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the server-side Save button inside UpdatePanel5. A click on it posts back
    ''' asynchronously, because the panel's children act as triggers by default.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnSave() As Button
        Dim ctrl As New Button()
        btnSave = ctrl
        ctrl.TemplateControl = Me
        ' The stylesheet skin is applied first, so the properties set after it override the skin's
        ' values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnSave"
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Save[Alt+S]"
        ' AccessKey S matches the "[Alt+S]" hint in Text, so the two should be changed together.
        ctrl.AccessKey = "S"
        ctrl.ToolTip = "click here to save Assessment"
        ctrl.Font.Bold = True
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px; height: 30px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' A submit button hidden with display:none. Any postback it causes is asynchronous, because it
    ''' sits inside UpdatePanel5's template, where child controls act as triggers by default.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnTempSave() As HtmlInputSubmit
        Dim ctrl As New HtmlInputSubmit()
        btnTempSave = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnTempSave"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "submit")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 100px;display :none ")
        Return ctrl
    End Function

    ''' <summary>
    ''' The View button is also inside UpdatePanel5, so its click posts back asynchronously and
    ''' refreshes that panel.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnView() As Button
        Dim ctrl As New Button()
        btnView = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnView"
        ctrl.CssClass = "NewButton"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "click here to view pending Assessment List")
        ctrl.Text = "View"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px; height: 30px;")
        ctrl.Font.Size = FontUnit.Small
        Return ctrl
    End Function

    ''' <summary>
    ''' The Print button is a plain type=button input, so clicking it does not submit the form by
    ''' itself. Its accesskey P matches the "[Alt+P]" caption.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnPrint() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnPrint = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnPrint"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.Value = "Print[Alt+P]"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("accesskey", "P")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "click here to print Assessment")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: small; width: 100px; height: 30px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills UpdatePanel5's content template with one row of table cells. In order, they hold the
    ''' recalculate-all button, the print-all div, Save with the hidden temp save, View, and Print.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control112(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(90317, 831, True))
        Dim calculateAllButton As HtmlInputButton = __BuildControlbtnCalculateAll()
        parser.AddParsedSubObject(calculateAllButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                     <td style=""width: 13%;"">" & vbCrLf & "                        "))
        Dim printAllDiv As HtmlGenericControl = __BuildControlDivprintall()
        parser.AddParsedSubObject(printAllDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""width: 9%;"">" & vbCrLf & "                        "))
        Dim saveButton As Button = __BuildControlbtnSave()
        parser.AddParsedSubObject(saveButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          "))
        Dim tempSaveButton As HtmlInputSubmit = __BuildControlbtnTempSave()
        parser.AddParsedSubObject(tempSaveButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""width: 9%;"">" & vbCrLf & "                        "))
        Dim viewButton As Button = __BuildControlbtnView()
        parser.AddParsedSubObject(viewButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""width: 11%;"">" & vbCrLf & "                        "))
        Dim printButton As HtmlInputButton = __BuildControlbtnPrint()
        parser.AddParsedSubObject(printButton)
        ' These closing tags end the row, table and div opened in the resource markup at the start
        ' of this template, so they must stay paired with it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                   " & vbCrLf & "                  " & vbCrLf & "                   " & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "        </div>" & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' UpdatePanel5 has no explicit triggers. In Conditional mode it re-renders only when one of
    ''' its own child controls posts back or Update() is called on it.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlUpdatePanel5() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        UpdatePanel5 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control112))
        ctrl.ID = "UpdatePanel5"
        ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the Add New Insurance button as a type=button input; no server event is wired to it
    ''' here.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnAddInsu() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnAddInsu = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "Add New Insurance"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.ID = "btnAddInsu"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the scrolling display div; its only content is a whitespace literal.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControldivDIsplay() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divDIsplay = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divDIsplay"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "")
        ' The style sets both height 195px and max-height 155px. CSS lets max-height win, so the
        ' box is at most 155px tall and scrolls beyond that because overflow is auto.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "max-height: 155px;  width: auto;" & vbCrLf & "                                                margin-top: 1%; color: Black; overflow: auto;" & vbCrLf & "                                                height: 195px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Content template for UpdDiplay: just divDIsplay between whitespace literals.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control113(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        Dim displayDiv As HtmlGenericControl = __BuildControldivDIsplay()
        parser.AddParsedSubObject(displayDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
    End Sub

    ''' <summary>
    ''' UpdDiplay uses the default Always mode, so it re-renders on every async postback on the
    ''' page.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlUpdDiplay() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        UpdDiplay = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control113))
        ctrl.ID = "UpdDiplay"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds an iframe element hidden with display:none and stores it in CallingPageDiv; no src is
    ''' set here.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlCallingPageDiv() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("iframe")
        CallingPageDiv = ctrl
        ctrl.ID = "CallingPageDiv"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "max-width: 100%; display: none;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' A second hidden iframe, identical to CallingPageDiv apart from its ID and field.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlCallingPageDiv2() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("iframe")
        CallingPageDiv2 = ctrl
        ctrl.ID = "CallingPageDiv2"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "max-width: 100%; display: none;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' A hidden input whose Value travels through the form on each postback.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlhidMode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidMode = ctrl
        ctrl.ID = "hidMode"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function
End Class
End Namespace
