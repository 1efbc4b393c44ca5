Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class passessment_assessment_aspx
    Inherits Global.PAssessment_Assessment

    Private Shared __initialized As Boolean

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' Each new page instance records its own application-relative path, outside the one-time
        ' block, so every request's instance carries the path and not only the first one.
        AppRelativeVirtualPath = "~/PAssessment/Assessment.aspx"
        ' The shared flag makes the resource read and dependency lookup below run on the first
        ' construction only; later instances reuse the shared values those two lines store.
        If Not __initialized Then
            __stringResource = ReadStringResource()
            ' The dependency list names only the page's own markup file, so a change to that .aspx
            ' invalidates the compiled page.
            __fileDependencies = GetWrappedFileDependencies(New String() {"~/PAssessment/Assessment.aspx"})
            __initialized = True
        End If
    End Sub

    ''' <summary>The markup says AutoEventWireup="false": Page_Load runs through its Handles clause alone.</summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds the page title holding the fixed literal "Patient Assessment". It becomes the only
    ''' child of the head, which is why the head's render method can find it at Controls(0).
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlTitle
        Dim ctrl As New HtmlTitle()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Patient Assessment"))
        Return ctrl
    End Function

    ''' <summary>
    ''' The head holds code blocks, so its content is written by __Render__control1 and only the
    ''' title is a child control.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlHead1() As HtmlHead
        Dim ctrl As New HtmlHead("head")
        ' The new head is stored in the Head1 field before it is filled, so page code reaches the
        ' same object that gets rendered.
        Head1 = ctrl
        ctrl.ID = "Head1"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(__BuildControl__control2())
        ' With a render delegate set, the head no longer renders its children in order.
        ' __Render__control1 writes the whole head body and must render the title itself at the
        ' right spot.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        Return ctrl
    End Function

    ''' <summary>
    ''' parameterContainer is the head built in __BuildControlHead1. Output order is fixed: the meta
    ''' tag, then the title control, then the stylesheets, scripts and the inline script.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & "    <meta charset=""utf-8"" />" & vbCrLf & "    ")
        ' Index 0 is the title because it is the only child the head builder adds. Adding another
        ' child ahead of it would make this line render the wrong control and drop the title.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "    <link href=""css/style.css"" rel=""stylesheet"" type=""text/css"" />" & vbCrLf &
                  "    <link rel=""shortcut icon"" href=""../Img/favicon.ico"" />" & vbCrLf &
                  "    <link href=""../css/EMRStyle.css"" rel=""stylesheet"" type=""text/css"" />" & vbCrLf &
                  "    <link href=""../css/EMRPatientRecord.css"" rel=""Stylesheet"" type=""text/css"" />" & vbCrLf &
                  "    <link href=""../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"" rel=""stylesheet"" />" & vbCrLf & vbCrLf &
                  "    <script src=""../Scripts/jquery.min.js"" type=""text/javascript""></script>" & vbCrLf &
                  "    <script src=""Assessment.js"" type=""text/javascript""></script>" & vbCrLf & vbCrLf &
                  "    <script type=""text/javascript"">" & vbCrLf &
                  "        function OnBlurEvnt(id, evt, inp) {" & vbCrLf & vbCrLf &
                  "            if (id == 'ddlAdmittedAsCase' || id == 'ddlDiagnosisFlag' || id == 'ddlComorbidFlag' || id == 'ddlComplicationFlag' || id == 'ddlAllergyRemarks') {" & vbCrLf &
                  "                inp.style.backgroundColor = ""#FFC381"";" & vbCrLf &
                  "            }" & vbCrLf & vbCrLf &
                  "        }" & vbCrLf &
                  "        function EMRPatient() {" & vbCrLf &
                  "            debugger;" & vbCrLf & vbCrLf &
                  "            //        " & vbCrLf &
                  "            //            if ('")
        ' Request values are written into single-quoted JavaScript string literals.
        ' JavaScriptStringEncode escapes quotes and backslashes, so a PageFrom of a'b is written
        ' as a\'b and stays inside the literal.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("PageFrom")))
        __w.Write("' == 'EMRTransaction' && '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Flag")))
        __w.Write("' == 'New') {" & vbCrLf &
                  "            //                $(""#tab-2"").hide();" & vbCrLf &
                  "            //            }" & vbCrLf &
                  "        }" & vbCrLf &
                  "        $(document).ready(function () {" & vbCrLf &
                  "            if ('")
        ' The ready handler picks a url in the browser by comparing literals the server wrote in.
        ' For example, PageFrom=EMRTransaction renders 'EMRTransaction' == 'EMRTransaction', which
        ' takes the e-prescription branch. That comparison is made before the Cmodule test.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("PageFrom")))
        __w.Write("' == 'EMRTransaction') {" & vbCrLf &
                  "                url = '../MailBox/EPrescriptionMain.aspx?IpNo=' + '")
        ' Parameter names change on the way through. The request's IPNO goes out as IpNo and
        ' DoCode goes out as DoctorCode, while Cmodule keeps its name.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("IPNO")))
        __w.Write("' + '&DoctorCode=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + '&Cmodule=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
        __w.Write("';" & vbCrLf &
                  "            }" & vbCrLf &
                  "            else if ('")
        ' Cmodule equal to WE selects the confirmation URL that also carries DoCode. Any other
        ' Cmodule, including an empty one, falls to the else branch, which omits DoCode. Both URLs
        ' read the patient number from txtPatientID when the page loads.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
        __w.Write("' == ""WE"") {" & vbCrLf &
                  "                url = 'PatientConformation.aspx?Pt_No=' + $(""#txtPatientID"").val() + '&Cmodule=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
        __w.Write("' + '&DoCode=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("';" & vbCrLf &
                  "            }" & vbCrLf &
                  "            else {" & vbCrLf &
                  "                url = 'PatientConformation.aspx?Pt_No=' + $(""#txtPatientID"").val() + '&Cmodule=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
        ' Each click handler below stops the default action and fills empty text inputs and
        ' selects with '0'. The only ones skipped are those whose class string is exactly
        ' "input_type_tble5 Mandatory". Then it checks its own fields, stores a tag in
        ' hidLocationBase and clicks the hidden btPatient. That tag is the only thing that differs
        ' between the paths that end in btPatient's click. BtnAssessment stops silently when
        ' hidBillNo is empty, and btnRegister skips both the filling and the checks.
        __w.Write("';" & vbCrLf & vbCrLf &
                  "            }" & vbCrLf &
                  "            $(""#BtnPatientConf"").click(function (event) {" & vbCrLf &
                  "                event.preventDefault();" & vbCrLf &
                  "                showLoading();" & vbCrLf &
                  "                $('#form1').find(""input[type=text],select"").each(function () {" & vbCrLf &
                  "                    if ($(this).attr(""id"") != 'undefined' && $(this).attr(""class"") != ""input_type_tble5 Mandatory"" && $(this).val() == """") {" & vbCrLf &
                  "                        $(this).val('0');" & vbCrLf & vbCrLf &
                  "                    }" & vbCrLf & vbCrLf &
                  "                });" & vbCrLf & vbCrLf &
                  "                if (document.getElementById('txtPatientID').value == """") {" & vbCrLf &
                  "                    showalertSummary(""Please Enter the Patient No"", ""txtPatientID"")" & vbCrLf &
                  "                    return;" & vbCrLf &
                  "                }" & vbCrLf &
                  "                if ($(""#hidPtcType"").val() == '') {" & vbCrLf &
                  "                    document.getElementById('txtPatientID').value = """";" & vbCrLf &
                  "                    return;" & vbCrLf &
                  "                }" & vbCrLf &
                  "                document.getElementById('hidLocationBase').value = ""PatientConf"";" & vbCrLf &
                  "                $(""#btPatient"").click();" & vbCrLf & vbCrLf &
                  "            });" & vbCrLf &
                  "            $(""#btnEmrPatient"").click(function (event) {" & vbCrLf &
                  "                event.preventDefault();" & vbCrLf &
                  "                showLoading();" & vbCrLf &
                  "                $('#form1').find(""input[type=text],select"").each(function () {" & vbCrLf &
                  "                    if ($(this).attr(""id"") != 'undefined' && $(this).attr(""class"") != ""input_type_tble5 Mandatory"" && $(this).val() == """") {" & vbCrLf &
                  "                        $(this).val('0');" & vbCrLf & vbCrLf &
                  "                    }" & vbCrLf &
                  "                });" & vbCrLf & vbCrLf &
                  "                if (document.getElementById('txtPatientID').value == """") {" & vbCrLf &
                  "                    showalertSummary(""Please Enter the Patient No"", ""txtPatientID"")" & vbCrLf &
                  "                    return;" & vbCrLf &
                  "                }" & vbCrLf &
                  "                if ($(""#hidPtcType"").val() == '') {" & vbCrLf &
                  "                    document.getElementById('txtPatientID').value = """";" & vbCrLf &
                  "                    return;" & vbCrLf &
                  "                }" & vbCrLf &
                  "                document.getElementById('hidLocationBase').value = ""EMR"";" & vbCrLf &
                  "                $(""#btPatient"").click();" & vbCrLf & vbCrLf &
                  "            });" & vbCrLf &
                  "            $(""#BtnAssessment"").click(function (event) {" & vbCrLf &
                  "                event.preventDefault();" & vbCrLf &
                  "                showLoading();" & vbCrLf &
                  "                $('#form1').find(""input[type=text],select"").each(function () {" & vbCrLf &
                  "                    if ($(this).attr(""id"") != 'undefined' && $(this).attr(""class"") != ""input_type_tble5 Mandatory"" && $(this).val() == """") {" & vbCrLf &
                  "                        $(this).val('0');" & vbCrLf & vbCrLf &
                  "                    }" & vbCrLf &
                  "                });" & vbCrLf &
                  "                if ($(""#hidBillNo"").val() == '') {" & vbCrLf &
                  "                    return;" & vbCrLf &
                  "                }" & vbCrLf &
                  "                document.getElementById('hidLocationBase').value = ""Assessment"";" & vbCrLf &
                  "                $(""#btPatient"").click();" & vbCrLf & vbCrLf &
                  "            });" & vbCrLf &
                  "            $(""#btnRegister"").click(function (event) {" & vbCrLf &
                  "                event.preventDefault();" & vbCrLf &
                  "                document.getElementById('txtPatientID').value = $(""#txtPatientID"").val();" & vbCrLf &
                  "                document.getElementById('hidLocationBase').value = ""Register"";" & vbCrLf &
                  "                $(""#btPatient"").click();" & vbCrLf &
                  "                event.preventDefault();" & vbCrLf &
                  "            });" & vbCrLf & vbCrLf &
                  "        });" & vbCrLf &
                  "    </script>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        ' UpdatePanel and UpdateProgress both need a ScriptManager on the page to run partial
        ' postbacks. This one is stored in the ScriptManager1 field.
        Dim ctrl As New ScriptManager()
        ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divLoadStatus"" style=""background-color:transparent; border:none; margin-top:20%"">" & vbCrLf &
                                                     "                    <img src=""../img/ILoad.GIF"" alt="""" />" & vbCrLf & "                    </div>" & vbCrLf & "                "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlupdateProgress1() As UpdateProgress
        Dim ctrl As New UpdateProgress()
        updateProgress1 = ctrl
        ' With no associated panel set, the progress template appears during any asynchronous
        ' postback on the page, including those started through btPatient.
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
        ctrl.ID = "updateProgress1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlHidden(ByVal id As String) As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = id
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLabel(ByVal id As String, ByVal style As String) As HtmlGenericControl
        ' Builds a label element whose only child is a whitespace literal. Until page code sets
        ' its content, it renders as an empty label carrying the given id and inline style.
        Dim ctrl As New HtmlGenericControl("label")
        ctrl.TemplateControl = Me
        ctrl.ID = id
        CType(ctrl, IAttributeAccessor).SetAttribute("style", style)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlButton(ByVal id As String, ByVal toolTip As String, ByVal text As String) As Button
        ' The skin is applied before any property is set, so the values set afterwards override a
        ' theme skin. TabIndex -1 renders tabindex="-1", which takes these buttons out of keyboard
        ' tab order.
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = id
        ctrl.CssClass = "NewButton"
        ctrl.ToolTip = toolTip
        ctrl.Text = text
        ctrl.TabIndex = -1
        ctrl.Font.Size = FontUnit.Small
        Return ctrl
    End Function

    ''' <summary>The content of updPanel1: the patient box, its buttons and the patient's header.</summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control4(ByVal __ctrl As Control)
        ' Children are added in markup order. Whitespace and table markup go in as literals
        ' between the server controls, and that order is the render order. The fields assigned
        ' here get their values only when the panel instantiates this template.
        Dim parser As IParserAccessor = __ctrl
        ' One inline style string is shared by several header labels. They all show bold text in
        ' the same blue.
        Dim blue As String = "font-weight: bold; color: rgb(8, 145, 223)"
        hdnCompanyName = __BuildControlHidden("hdnCompanyName")
        hdnCompanyCode = __BuildControlHidden("hdnCompanyCode")
        hidDecimal = __BuildControlHidden("hidDecimal")
        hidRoomRate = __BuildControlHidden("hidRoomRate")
        ' The four hidden inputs are added one after another, each preceded by an indentation
        ' literal.
        For Each hidden As HtmlInputHidden In {hdnCompanyName, hdnCompanyCode, hidDecimal, hidRoomRate}
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     "))
            parser.AddParsedSubObject(hidden)
        Next
        ' btPatient is a hidden submit input that the script clicks after setting hidLocationBase.
        ' Its ServerClick is one of updPanel1's async triggers, so that click causes a partial
        ' postback and not a full page reload.
        btPatient = New HtmlInputSubmit()
        btPatient.TemplateControl = Me
        CType(btPatient, IAttributeAccessor).SetAttribute("type", "submit")
        btPatient.ID = "btPatient"
        CType(btPatient, IAttributeAccessor).SetAttribute("style", "display: none;")
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     "))
        parser.AddParsedSubObject(btPatient)
        btnBedStatus = __BuildControlButton("btnBedStatus", "Bed Status", "Bed Status")
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        parser.AddParsedSubObject(btnBedStatus)
        btnPatientBillsHistory = __BuildControlButton("btnPatientBillsHistory", "Patient Bills History", "Patient Bills")
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        parser.AddParsedSubObject(btnPatientBillsHistory)
        ' BtnPrevAproxCalculations is written as literal markup and not as a server control.
        ' Server code has no field for it, and it starts hidden through display: none.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <input type=""button"" id=""BtnPrevAproxCalculations"" class=""NewButton""   value=""Approximate Calculations""" & vbCrLf &
                                                     "                                tabindex=""-1"" style=""font-size: small; display: none;"" />" & vbCrLf & "                            "))
        ' btnViewSchedule is a server-side input button that is hidden when rendered. Its class,
        ' tabindex, style and title are all set as raw attributes.
        btnViewSchedule = New HtmlInputButton()
        btnViewSchedule.TemplateControl = Me
        CType(btnViewSchedule, IAttributeAccessor).SetAttribute("type", "button")
        btnViewSchedule.ID = "btnViewSchedule"
        CType(btnViewSchedule, IAttributeAccessor).SetAttribute("class", "NewButton")
        btnViewSchedule.Value = "Assessment History"
        CType(btnViewSchedule, IAttributeAccessor).SetAttribute("tabindex", "-1")
        CType(btnViewSchedule, IAttributeAccessor).SetAttribute("style", "font-size: small;display: none; ")
        CType(btnViewSchedule, IAttributeAccessor).SetAttribute("title", "Assessment History")
        parser.AddParsedSubObject(btnViewSchedule)
        ' The patient number box allows at most 10 characters and turns off browser autocomplete.
        ' Its class is "Mandatory" alone, which differs from the exact string the click handlers
        ' test for skipping.
        txtPatientID = New HtmlInputText()
        txtPatientID.TemplateControl = Me
        CType(txtPatientID, IAttributeAccessor).SetAttribute("type", "text")
        txtPatientID.ID = "txtPatientID"
        txtPatientID.MaxLength = 10
        CType(txtPatientID, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(txtPatientID, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(txtPatientID, IAttributeAccessor).SetAttribute("style", "width: 90px; font-weight: bold;")
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        parser.AddParsedSubObject(txtPatientID)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div style=""width: 100%; float: left; margin-left: 5%; font-weight: 100"">" & vbCrLf &
                                                     "                        <table width=""200%"">" & vbCrLf & "                            <tr style=""line-height: 25px;"">" & vbCrLf &
                                                     "                                <td>" & vbCrLf & "                                    "))
        ' The name label is clipped to 160px with an ellipsis. Its style string contains a line
        ' break and indentation, and these are carried into the rendered style attribute.
        lblName = __BuildControlLabel("lblName", "font-weight: bold; white-space: nowrap;text-overflow:ellipsis;max-width:160px;    display: inline-block;overflow: hidden;" & vbCrLf &
                                      "                                            color: rgb(8, 145, 223)")
        parser.AddParsedSubObject(lblName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
        lblAgeGender = __BuildControlLabel("lblAgeGender", blue)
        parser.AddParsedSubObject(lblAgeGender)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    <b>" & vbCrLf & "                                        "))
        lblGuardian = __BuildControlLabel("lblGuardian", blue)
        parser.AddParsedSubObject(lblGuardian)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </b>&nbsp;&nbsp;" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf &
                                                     "                                    <div>" & vbCrLf & "                                        "))
        ' lblPtTypel is a WebControls Label and not a plain element. It gets the page skin first,
        ' and its inline style goes in as a raw "Style" attribute.
        lblPtTypel = New Label()
        lblPtTypel.TemplateControl = Me
        lblPtTypel.ApplyStyleSheetSkin(Me)
        lblPtTypel.ID = "lblPtTypel"
        CType(lblPtTypel, IAttributeAccessor).SetAttribute("Style", blue)
        parser.AddParsedSubObject(lblPtTypel)
        hidPtcType = __BuildControlHidden("hidPtcType")
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(hidPtcType)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </div>" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                               "))
        ' The assessment-number div gets its own children through its own parser. Inside it,
        ' lblAssessmentNo is hidden with display:none, while lblAssessmentCode beside it is
        ' visible.
        divAssessmentNo = New HtmlGenericControl("div")
        divAssessmentNo.TemplateControl = Me
        divAssessmentNo.ID = "divAssessmentNo"
        CType(divAssessmentNo, IAttributeAccessor).SetAttribute("style", "width :80%;  margin-top: 0px;")
        Dim divParser As IParserAccessor = divAssessmentNo
        divParser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <span>Assessment No</span>" & vbCrLf & "              " & vbCrLf & "                "))
        lblAssessmentNo = __BuildControlLabel("lblAssessmentNo", "display :none ;  font-weight: bold; color: rgb(8, 145, 223)")
        divParser.AddParsedSubObject(lblAssessmentNo)
        divParser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        lblAssessmentCode = __BuildControlLabel("lblAssessmentCode", " font-weight: bold; color: rgb(8, 145, 223)")
        divParser.AddParsedSubObject(lblAssessmentCode)
        divParser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        ' The div is added to the panel only after its children are in place, so it renders as a
        ' whole between the surrounding table cells.
        parser.AddParsedSubObject(divAssessmentNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf &
                                                     "                                    <div style=""width: 100%; float: right;"">" & vbCrLf & "                                        <span>IP#</span>" & vbCrLf & "                                        "))
        ' lblIpNo follows the "IP#" caption and uses the same skin-then-style order as lblPtTypel.
        lblIpNo = New Label()
        lblIpNo.TemplateControl = Me
        lblIpNo.ApplyStyleSheetSkin(Me)
        lblIpNo.ID = "lblIpNo"
        CType(lblIpNo, IAttributeAccessor).SetAttribute("Style", blue)
        parser.AddParsedSubObject(lblIpNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </div>" & vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf &
                                                     "                        </table>" & vbCrLf & "                    </div>" & vbCrLf & "                        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlupdPanel1() As UpdatePanel
        ' Conditional mode refreshes this panel only on its own triggers, on postbacks from
        ' controls inside it (children act as triggers by default), or on an explicit Update call.
        Dim ctrl As New UpdatePanel()
        updPanel1 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4))
        ctrl.ID = "updPanel1"
        ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
        ' A ServerClick trigger is added for each of btPatient and btnTempSave. A click on either
        ' one refreshes this panel asynchronously.
        For Each controlId As String In {"btPatient", "btnTempSave"}
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = controlId
            trigger.EventName = "ServerClick"
            ctrl.Triggers.Add(trigger)
        Next
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRoomCategory() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtRoomCategory = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtRoomCategory"
        ' The data-name attribute starts empty. It is written as an attribute, so script can read
        ' and set it next to the field's value.
        CType(ctrl, IAttributeAccessor).SetAttribute("data-name", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 300px")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_type_tble5 Mandatory")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlHidden2() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Hidden2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "Hidden2"
        Return ctrl
    End Function

End Class
End Namespace
