Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class passessment_assessment_aspx
    Inherits Global.PAssessment_Assessment

    ''' <summary>
    ''' Builds the remarks text area. The debugger attribute makes debuggers step over this builder
    ''' and every builder below. The control is stored in the page field before any property is set,
    ''' so page code that reads txtDoctorsRemark sees the same instance that is returned and later
    ''' added to the tree.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDoctorsRemark() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        ' Each call makes a new instance and overwrites the field, so the field refers to the most
        ' recently built text area.
        txtDoctorsRemark = ctrl
        ctrl.ID = "txtDoctorsRemark"
        ' The form field is posted under the name "message" rather than under the ID, so code that
        ' reads the raw posted form by that key gets this box's text.
        ctrl.Name = "message"
        ' IAttributeAccessor writes straight into the control's attribute collection, so these
        ' values render verbatim. The style string keeps a line break and indentation, which
        ' browsers treat as whitespace inside the CSS.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "max-width: 90%;" & vbCrLf & "                                max-height: 100px;")
        ' The maxlength attribute of 2000 is a limit the browser applies to the textarea; nothing
        ' in this builder checks the length on the server.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "multy")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds an empty label element that serves as a container. Its only child is a whitespace
    ''' literal, so it shows nothing until page code replaces its contents.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblAssmentDate() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblAssmentDate = ctrl
        ctrl.ID = "lblAssmentDate"
        ' An empty style attribute still renders on the tag as style="".
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "")
        Dim parser As IParserAccessor = ctrl
        ' Setting InnerText or InnerHtml on this control later clears this whitespace child and
        ' replaces it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the first field in keyboard order, at tabindex 1. The data-name attribute renders
    ''' empty, and autocomplete is off so the browser does not offer saved values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientType() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtPatientType = ctrl
        ctrl.ID = "txtPatientType"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a hidden input. HtmlInputHidden already renders as type hidden, so the explicit
    ''' attribute only restates that type. Its value round-trips through each postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidPatientType() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidPatientType = ctrl
        ctrl.ID = "hidPatientType"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the second tab stop. MaxLength 250 renders as the maxlength attribute, so the browser
    ''' stops accepting typed characters at 250. The order in which the ID and attributes are
    ''' assigned has no effect on the output.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtRelative() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtRelative = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "2")
        ctrl.ID = "txtRelative"
        ctrl.MaxLength = 250
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the third tab stop, limited to 100 characters, with autocomplete off.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtRelation() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtRelation = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtRelation"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "3")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        ctrl.MaxLength = 100
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds tab stop 4, capped at 30 characters and drawn at 60% width through the inline style.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtRelativeOccupation() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtRelativeOccupation = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "4")
        ctrl.ID = "txtRelativeOccupation"
        ctrl.MaxLength = 30
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidOccupationCode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidOccupationCode = ctrl
        ctrl.ID = "hidOccupationCode"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' txtOrganisation and txtRelativeOrg both carry tabindex 5. Browsers visit elements with equal
    ''' tabindex in document order, so their positions in the markup decide which one gets focus
    ''' first.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtOrganisation() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtOrganisation = ctrl
        ctrl.ID = "txtOrganisation"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Apart from its ID, this builder sets the same attributes as txtOrganisation, so the two
    ''' boxes render identically.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtRelativeOrg() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtRelativeOrg = ctrl
        ctrl.ID = "txtRelativeOrg"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidOrganizationCode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidOrganizationCode = ctrl
        ctrl.ID = "hidOrganizationCode"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the checkbox at tab stop 6. Browsers post a checkbox only when it is ticked, so
    ''' Checked reads true on postback only in that case.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkCorporate() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkCorporate = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "6")
        ctrl.ID = "chkCorporate"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Uses the class input_type instead of the input_type_tble5 class used by the nearby text
    ''' fields, and sets a 50% width inline.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtCompanyName() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtCompanyName = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width:50%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "7")
        ctrl.ID = "txtCompanyName"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type")
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidCompanyCode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidCompanyCode = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCompanyCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a numeric entry box with no tabindex, so in keyboard order it comes after every
    ''' element that has a positive tabindex.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtAppDays() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtAppDays = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtAppDays"
        ctrl.MaxLength = 11
        ' The keypress handler returns whatever numOnly returns, and a false return cancels the
        ' keystroke, so this filtering happens in the browser. MaxLength 11 caps the text at 11
        ' characters, for example 12345678901.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "text-align:right;  width:50%;margin-left: 18px;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble4")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Applies the same numeric keypress filter as txtAppDays but allows up to 14 characters, such
    ''' as 12345678901234. The box is right-aligned at half width.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtAppAmount() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtAppAmount = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtAppAmount"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 50%;text-align:right;")
        ctrl.MaxLength = 14
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble4")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Free-text field capped at 50 characters, with no keypress filter.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtLetterNo() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtLetterNo = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtLetterNo"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 50%;")
        ctrl.MaxLength = 50
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble4")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the checkbox at tab stop 8.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkInsurance() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkInsurance = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkInsurance"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "8")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a div that acts as a clickable button. The tabindex of 9 lets it take keyboard focus,
    ''' which a div cannot do by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnInsurence() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        btnInsurence = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "9")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.ID = "btnInsurence"
        ' The negative right margin of 107px pulls the 133px-wide div 107px past the right edge of
        ' its container.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 133px; float: right;margin-right:-107px;")
        Dim parser As IParserAccessor = ctrl
        ' The child literal renders an image and caption text inside the div. The image path is
        ' relative to the page and points one folder up.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <img style=""float: right"" id=""Img1"" title=""View Insurance Details"" src=""../img/Insurance.png"">" & vbCrLf & "                                    Select Insurance" & vbCrLf & "                                "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a server Button that renders but is hidden by display: none. It remains part of the
    ''' form, so a script click on it would post back through it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnLoadInsTemp() As Button
        Dim result As Button
        Dim ctrl As New Button()
        btnLoadInsTemp = ctrl
        ctrl.TemplateControl = Me
        ' ApplyStyleSheetSkin applies any matching stylesheet-theme skin from the page at this
        ' point, so the ID and style set afterwards take precedence over that skin.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnLoadInsTemp"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none;")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a plain HTML button. Type button keeps it from submitting the form, so it acts only
    ''' when script handles it, and it is also hidden.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnBindInsurance() As HtmlInputButton
        Dim result As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnBindInsurance = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnBindInsurance"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Unlike the HtmlInputHidden fields, this is a WebForms HiddenField. Its Value is kept in view
    ''' state, and it raises ValueChanged on postback when the posted value differs from that stored
    ''' value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidInsCode() As HiddenField
        Dim result As HiddenField
        Dim ctrl As New HiddenField()
        hidInsCode = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hidInsCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a read-only display box. Disabled renders the disabled attribute, and browsers do not
    ''' post disabled inputs, so the server never receives this box's value on postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtTPAINs() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtTPAINs = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Disabled = True
        ctrl.ID = "txtTPAINs"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Its name pairs it with txtTPAINs, but no code here links the two. As an enabled hidden
    ''' input, its value is posted, unlike the disabled text box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidTPACode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidTPACode = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTPACode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Disabled like txtTPAINs, so it shows a value but is left out of the posted form data.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtInsCompany() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtInsCompany = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Disabled = True
        ctrl.ID = "txtInsCompany"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' hidInsCompany and hidInsCompanyType are both enabled hidden inputs that post their values,
    ''' so they can carry data back that the disabled boxes cannot.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidInsCompany() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidInsCompany = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidInsCompany"
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidInsCompanyType() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidInsCompanyType = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidInsCompanyType"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds another disabled display box that differs from txtPolicyNo only in its ID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtpolicy() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtpolicy = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Disabled = True
        ctrl.ID = "txtpolicy"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtPolicyNo() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtPolicyNo = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Disabled = True
        ctrl.ID = "txtPolicyNo"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a checkbox that starts ticked. Because Checked is set here, a fresh page load shows
    ''' it ticked until the user or page code clears it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkSchem() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkSchem = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Checked = True
        ctrl.ID = "chkSchem"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds tab stop 10. The inline display: block puts the box on its own line.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtScheme() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtScheme = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "10")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: block")
        ctrl.ID = "txtScheme"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5")
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSchemeCode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidSchemeCode = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSchemeCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' hidSchCode is a separate hidden input from hidSchemeCode and is placed further down in the
    ''' template markup.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSchCode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidSchCode = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSchCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the container that is passed in with the insurance block's contents. The order of the
    ''' AddParsedSubObject calls is the render order, so static markup and controls interleave
    ''' exactly as they are added. Each builder call also stores its page field, so once the
    ''' template is instantiated those fields point at these instances.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control80(ByVal __ctrl As Control)
        Dim loadInsTempButton As Button
        Dim policyNoText As HtmlInputText
        Dim schemeCheck As HtmlInputCheckBox
        Dim schemeText As HtmlInputText
        Dim schemeCodeHidden, schCodeHidden As HtmlInputHidden
        Dim bindInsuranceButton As HtmlInputButton
        Dim insCodeField As HiddenField
        Dim tpaInsText As HtmlInputText
        Dim tpaCodeHidden As HtmlInputHidden
        Dim insCompanyText As HtmlInputText
        Dim insCompanyHidden, insCompanyTypeHidden As HtmlInputHidden
        Dim policyText As HtmlInputText
        Dim parser As IParserAccessor = __ctrl
        ' Opens the table and the first cell; the closing tags come later from the resource-based
        ' literals.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <table style=""width: 100%"">" & vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td colspan=""2"">" & vbCrLf & "                                                "))
        loadInsTempButton = __BuildControlbtnLoadInsTemp()
        parser.AddParsedSubObject(loadInsTempButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        bindInsuranceButton = __BuildControlbtnBindInsurance()
        parser.AddParsedSubObject(bindInsuranceButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        insCodeField = __BuildControlhidInsCode()
        parser.AddParsedSubObject(insCodeField)
        ' CreateResourceBasedLiteralControl takes a block of static markup from the page's string
        ' resource instead of an inline string. Reordering these calls would move that markup to
        ' different positions around the controls.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(76416, 422, True))
        tpaInsText = __BuildControltxtTPAINs()
        parser.AddParsedSubObject(tpaInsText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        tpaCodeHidden = __BuildControlhidTPACode()
        parser.AddParsedSubObject(tpaCodeHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(76838, 433, True))
        insCompanyText = __BuildControltxtInsCompany()
        parser.AddParsedSubObject(insCompanyText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        insCompanyHidden = __BuildControlhidInsCompany()
        parser.AddParsedSubObject(insCompanyHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        insCompanyTypeHidden = __BuildControlhidInsCompanyType()
        parser.AddParsedSubObject(insCompanyTypeHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(77271, 425, True))
        policyText = __BuildControltxtpolicy()
        parser.AddParsedSubObject(policyText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(77696, 433, True))
        policyNoText = __BuildControltxtPolicyNo()
        parser.AddParsedSubObject(policyNoText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(78129, 256, True))
        schemeCheck = __BuildControlchkSchem()
        parser.AddParsedSubObject(schemeCheck)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(78385, 303, True))
        schemeText = __BuildControltxtScheme()
        parser.AddParsedSubObject(schemeText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        schemeCodeHidden = __BuildControlhidSchemeCode()
        parser.AddParsedSubObject(schemeCodeHidden)
        ' Each resource literal sits between two controls, so together these literals supply the
        ' markup that separates the insurance fields.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(78688, 711, True))
        schCodeHidden = __BuildControlhidSchCode()
        parser.AddParsedSubObject(schCodeHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(79399, 268, True))
    End Sub

    ''' <summary>
    ''' Builds the update panel. Its ContentTemplate wraps __BuildControl__control80, which runs
    ''' when the panel instantiates its template, so the insurance controls exist only after that
    ''' point and re-render together on partial postbacks.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlupdIns() As UpdatePanel
        Dim result As UpdatePanel
        Dim ctrl As New UpdatePanel()
        updIns = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control80))
        ctrl.ID = "updIns"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the checkbox at tab stop 12. The ID is set before the type attribute, and this order
    ''' does not affect the output.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkCash() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkCash = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "12")
        ctrl.ID = "chkCash"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a template whose whole content is one static resource literal, with no server
    ''' controls inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control82(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(79667, 1240, True))
    End Sub

    ''' <summary>
    ''' Builds a literal that mixes static text with one data-bound slot: the arguments 2 and 1 give
    ''' two static strings and one dynamic value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control84() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' Renders static string 0, then the bound value, then static string 1. For a bound value
        ' of 42, the output is the row opening and first cell, then 42, then the close of that
        ' cell and the start of the second.
        ctrl.SetStaticString(0, vbCrLf & "                                    <tr>" & vbCrLf & "                                        <td style=""text-align:left;"">" & vbCrLf & "                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""text-align:left;"">" & vbCrLf & "                                            ")
        ' The DataBinding handler supplies the dynamic text when DataBind runs; before binding,
        ' the slot renders empty.
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control84
        result = ctrl
        Return result
    End Function
End Class
End Namespace
