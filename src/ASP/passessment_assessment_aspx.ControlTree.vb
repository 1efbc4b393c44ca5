Option Strict On
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class passessment_assessment_aspx
    Inherits Global.PAssessment_Assessment

    ''' <summary>
    ''' Builds the page's control tree when the page initializes: FrameworkInitialize points the
    ''' page at its shared string resource, then __BuildControlTree writes the doctype, head and
    ''' body and asks __BuildControlform1 for the form. The form method creates each child through
    ''' its own builder method and adds it between literal markup, so the rendered order is exactly
    ''' the call order. Most static markup between controls comes from consecutive slices of the
    ''' string resource rather than inline strings, so the resource pointer must be set before any
    ''' builder runs. The inputs cover doctor, admission, implant and disposable costs, room and ICU
    ''' days, TPA, relative and organisation details, and corporate, insurance and cash payment.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Shared by all instances of the page; FrameworkInitialize hands it to
    ''' AddWrappedFileDependencies after the tree is built, so every request registers the same
    ''' dependency object.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Creates the form with ID "form1", stores it in the page's form1 field, and fills it with the
    ''' page's server controls in markup order; it returns the same instance it stored.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim result As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        ' The field is set before any child is built, so builder methods that run later can
        ' already reach the form through form1.
        form1 = ctrl
        ctrl.ID = "form1"
        ' Each local receives one child from its own builder method and only carries it to
        ' AddParsedSubObject; the kind of control does not follow the name prefix, for example
        ' hidAdmDoctor is a HiddenField while most hidden values here are HtmlInputHidden.
        Dim ctlScriptManager1 As ScriptManager
        Dim ctlHidDoctorCode As HtmlInputHidden
        Dim ctlUpdReason As UpdatePanel
        Dim ctlTxtAdmissionDate As HtmlInputText
        Dim ctlChkAdmnResQ As CheckBox
        Dim ctlTxtAdmDoctor As HtmlInputText
        Dim ctlHidAdmDoctor, ctlHidAdmnSlno As HiddenField
        Dim ctlDivprevRoomCat As HtmlGenericControl
        Dim ctlTxtAdissionReason As HtmlInputText
        Dim ctlHidAdmissReasonCode As HtmlInputHidden
        Dim ctlUpdateProgress1 As UpdateProgress
        Dim ctlUpdatePanel3 As UpdatePanel
        Dim ctlTxtSpecImplants, ctlTxtCostImplants, ctlTxtSpecDisposable, ctlTxtDisposableCost As HtmlInputText
        Dim ctlChkVentilator As HtmlInputCheckBox
        Dim ctlTxtbloodtrans As HtmlInputText
        Dim ctlChkInvestigation As HtmlInputCheckBox
        Dim ctlUpdatePanel2 As UpdatePanel
        Dim ctlTxtRoom As HtmlInputText
        Dim ctlUpdPanel1 As UpdatePanel
        Dim ctlTxtICU As HtmlInputText
        Dim ctlChkMediCashless As HtmlInputCheckBox
        Dim ctlTxtTPA As HtmlInputText
        Dim ctlHidTPA, ctlHidTPAType As HtmlInputHidden
        Dim ctlTxtDoctorsRemark As HtmlTextArea
        Dim ctlLblAssmentDate As HtmlGenericControl
        Dim ctlTxtPatientType As HtmlInputText
        Dim ctlHidPatientType As HtmlInputHidden
        Dim ctlTxtRelative, ctlTxtRoomCategory, ctlTxtRelation, ctlTxtRelativeOccupation As HtmlInputText
        Dim ctlHidOccupationCode As HtmlInputHidden
        Dim ctlTxtOrganisation, ctlTxtRelativeOrg As HtmlInputText
        Dim ctlHidOrganizationCode As HtmlInputHidden
        Dim ctlChkCorporate As HtmlInputCheckBox
        Dim ctlTxtCompanyName As HtmlInputText
        Dim ctlHidCompanyCode As HtmlInputHidden
        Dim ctlTxtAppDays As HtmlInputText
        Dim ctlHidden2 As HtmlInputHidden
        Dim ctlTxtAppAmount, ctlTxtLetterNo As HtmlInputText
        Dim ctlChkInsurance As HtmlInputCheckBox
        Dim ctlBtnInsurence As HtmlGenericControl
        Dim ctlUpdIns As UpdatePanel
        Dim ctlChkCash As HtmlInputCheckBox
        Dim ctlUpdatePanel1, ctlUpdatePanel4 As UpdatePanel
        Dim ctlBtTotal, ctlBtRoomTotal As HtmlInputButton
        Dim ctlHidRooCatCode As HtmlInputHidden
        Dim ctlUpdPre, ctlUpdatePanel5 As UpdatePanel
        Dim ctlBtnAddInsu As HtmlInputButton
        Dim ctlUpdDiplay As UpdatePanel
        Dim ctlCallingPageDiv, ctlCallingPageDiv2 As HtmlGenericControl
        Dim ctlHidMode As HtmlInputHidden
        Dim ctlBtRoomDet, ctlBtnReClculate As HtmlInputButton
        Dim ctlTxtDoctor As HtmlInputText
        ' AddParsedSubObject through IParserAccessor appends each object to the form's children in
        ' call order, so moving a call moves that control in the rendered HTML.
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ' The ScriptManager is added first because the UpdatePanel and UpdateProgress controls
        ' that follow need a ScriptManager earlier on the page; moving any of them above this line
        ' breaks that requirement.
        ctlScriptManager1 = __BuildControlScriptManager1()
        parser.AddParsedSubObject(ctlScriptManager1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "   " & vbCrLf & "         "))
        ctlUpdateProgress1 = __BuildControlupdateProgress1()
        parser.AddParsedSubObject(ctlUpdateProgress1)
        ' Reads size characters of the page's string resource starting at the offset, here 715
        ' characters from 91148; the next slice starts at 91148 + 715 = 91863, and every later
        ' pair keeps the same rule up to 102310 + 436, so the slices are contiguous and changing
        ' one offset or length shifts all that follow. The True flag marks the slice as
        ' ASCII-only.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(91148, 715, True))
        ctlUpdPanel1 = __BuildControlupdPanel1()
        parser.AddParsedSubObject(ctlUpdPanel1)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(91863, 402, True))
        ' The visible room category input is followed by two hidden inputs and two buttons, all
        ' rendered inside the markup between the slices at 91863 and 92265.
        ctlTxtRoomCategory = __BuildControltxtRoomCategory()
        parser.AddParsedSubObject(ctlTxtRoomCategory)
        parser.AddParsedSubObject(New LiteralControl("           " & vbCrLf & "            "))
        ctlHidden2 = __BuildControlHidden2()
        parser.AddParsedSubObject(ctlHidden2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        ctlHidRooCatCode = __BuildControlhidRooCatCode()
        parser.AddParsedSubObject(ctlHidRooCatCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        ctlBtRoomDet = __BuildControlbtRoomDet()
        parser.AddParsedSubObject(ctlBtRoomDet)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "          " & vbCrLf & "            "))
        ctlBtnReClculate = __BuildControlbtnReClculate()
        parser.AddParsedSubObject(ctlBtnReClculate)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(92265, 621, True))
        ctlTxtDoctor = __BuildControltxtDoctor()
        parser.AddParsedSubObject(ctlTxtDoctor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlHidDoctorCode = __BuildControlhidDoctorCode()
        parser.AddParsedSubObject(ctlHidDoctorCode)
        ' Table markup and the "Assessment Reason" caption are inline here, and updReason is the
        ' next child, so that panel renders inside the 28% wide cell this literal opens.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                        <td width=""11%"">" & vbCrLf & "                            Assessment Reason   " & vbCrLf & "                        </td>" & vbCrLf & "                        <td width=""28%"">" & vbCrLf & "                            "))
        ctlUpdReason = __BuildControlupdReason()
        parser.AddParsedSubObject(ctlUpdReason)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(92886, 292, True))
        ctlTxtAdmissionDate = __BuildControltxtAdmissionDate()
        parser.AddParsedSubObject(ctlTxtAdmissionDate)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(93178, 382, True))
        ' chkAdmnResQ is a WebControls CheckBox, which renders its own input and optional label,
        ' unlike the HtmlInputCheckBox controls used for ventilator, investigation, cashless,
        ' corporate, insurance and cash.
        ctlChkAdmnResQ = __BuildControlchkAdmnResQ()
        parser.AddParsedSubObject(ctlChkAdmnResQ)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(93560, 401, True))
        ctlTxtAdmDoctor = __BuildControltxtAdmDoctor()
        parser.AddParsedSubObject(ctlTxtAdmDoctor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ' Two HiddenField web controls follow the admitting doctor input; unlike HtmlInputHidden
        ' they expose Value together with a ValueChanged event raised on postback.
        ctlHidAdmDoctor = __BuildControlhidAdmDoctor()
        parser.AddParsedSubObject(ctlHidAdmDoctor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHidAdmnSlno = __BuildControlhidAdmnSlno()
        parser.AddParsedSubObject(ctlHidAdmnSlno)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(93961, 259, True))
        ctlDivprevRoomCat = __BuildControlDivprevRoomCat()
        parser.AddParsedSubObject(ctlDivprevRoomCat)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(94220, 256, True))
        ctlTxtAdissionReason = __BuildControltxtAdissionReason()
        parser.AddParsedSubObject(ctlTxtAdissionReason)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlHidAdmissReasonCode = __BuildControlhidAdmissReasonCode()
        parser.AddParsedSubObject(ctlHidAdmissReasonCode)
        ' This literal closes the admission table and its div, so UpdatePanel3 and the implant and
        ' disposable fields after it fall outside that table.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "                     </div>" & vbCrLf & "                "))
        ctlUpdatePanel3 = __BuildControlUpdatePanel3()
        parser.AddParsedSubObject(ctlUpdatePanel3)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(94476, 367, True))
        ctlTxtSpecImplants = __BuildControltxtSpecImplants()
        parser.AddParsedSubObject(ctlTxtSpecImplants)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(94843, 273, True))
        ctlTxtCostImplants = __BuildControltxtCostImplants()
        parser.AddParsedSubObject(ctlTxtCostImplants)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(95116, 274, True))
        ctlTxtSpecDisposable = __BuildControltxtSpecDisposable()
        parser.AddParsedSubObject(ctlTxtSpecDisposable)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(95390, 284, True))
        ctlTxtDisposableCost = __BuildControltxtDisposableCost()
        parser.AddParsedSubObject(ctlTxtDisposableCost)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(95674, 342, True))
        ctlChkVentilator = __BuildControlchkVentilator()
        parser.AddParsedSubObject(ctlChkVentilator)
        ' The caption ends with no separator, so txtbloodtrans renders directly after the text
        ' "Blood Transfusion".
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            Blood Transfusion"))
        ctlTxtbloodtrans = __BuildControltxtbloodtrans()
        parser.AddParsedSubObject(ctlTxtbloodtrans)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(96016, 403, True))
        ctlChkInvestigation = __BuildControlchkInvestigation()
        parser.AddParsedSubObject(ctlChkInvestigation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "                "))
        ctlUpdatePanel2 = __BuildControlUpdatePanel2()
        parser.AddParsedSubObject(ctlUpdatePanel2)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(96419, 362, True))
        ctlTxtRoom = __BuildControltxtRoom()
        parser.AddParsedSubObject(ctlTxtRoom)
        ' "Days" follows txtRoom in the same cell and the next cell is opened for the ICU input,
        ' so txtRoom and txtICU sit side by side in one row.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            Days" & vbCrLf & "                        </td>" & vbCrLf & "                        <td width=""38%"">" & vbCrLf & "                            ICU Semi ICUP. Op." & vbCrLf & "                            "))
        ctlTxtICU = __BuildControltxtICU()
        parser.AddParsedSubObject(ctlTxtICU)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(96781, 332, True))
        ctlChkMediCashless = __BuildControlchkMediCashless()
        parser.AddParsedSubObject(ctlChkMediCashless)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(97113, 298, True))
        ctlTxtTPA = __BuildControltxtTPA()
        parser.AddParsedSubObject(ctlTxtTPA)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ' The TPA text box is followed by two hidden inputs, hidTPA and hidTPAType, in the same
        ' cell.
        ctlHidTPA = __BuildControlhidTPA()
        parser.AddParsedSubObject(ctlHidTPA)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlHidTPAType = __BuildControlhidTPAType()
        parser.AddParsedSubObject(ctlHidTPAType)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(97411, 328, True))
        ctlTxtDoctorsRemark = __BuildControltxtDoctorsRemark()
        parser.AddParsedSubObject(ctlTxtDoctorsRemark)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(97739, 543, True))
        ' lblAssmentDate is an HtmlGenericControl, so server code can set its inner content as a
        ' plain element rather than an input.
        ctlLblAssmentDate = __BuildControllblAssmentDate()
        parser.AddParsedSubObject(ctlLblAssmentDate)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(98282, 273, True))
        ctlTxtPatientType = __BuildControltxtPatientType()
        parser.AddParsedSubObject(ctlTxtPatientType)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlHidPatientType = __BuildControlhidPatientType()
        parser.AddParsedSubObject(ctlHidPatientType)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(98555, 264, True))
        ctlTxtRelative = __BuildControltxtRelative()
        parser.AddParsedSubObject(ctlTxtRelative)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            Relation" & vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            "))
        ctlTxtRelation = __BuildControltxtRelation()
        parser.AddParsedSubObject(ctlTxtRelation)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(98819, 269, True))
        ctlTxtRelativeOccupation = __BuildControltxtRelativeOccupation()
        parser.AddParsedSubObject(ctlTxtRelativeOccupation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlHidOccupationCode = __BuildControlhidOccupationCode()
        parser.AddParsedSubObject(ctlHidOccupationCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            Organisation" & vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            "))
        ctlTxtOrganisation = __BuildControltxtOrganisation()
        parser.AddParsedSubObject(ctlTxtOrganisation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            " & vbCrLf & vbCrLf & "                            "))
        ' Two text inputs, txtOrganisation and txtRelativeOrg, share the Organisation cell
        ' separated only by whitespace, and the single hidOrganizationCode follows both.
        ctlTxtRelativeOrg = __BuildControltxtRelativeOrg()
        parser.AddParsedSubObject(ctlTxtRelativeOrg)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlHidOrganizationCode = __BuildControlhidOrganizationCode()
        parser.AddParsedSubObject(ctlHidOrganizationCode)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(99088, 704, True))
        ctlChkCorporate = __BuildControlchkCorporate()
        parser.AddParsedSubObject(ctlChkCorporate)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(99792, 481, True))
        ctlTxtCompanyName = __BuildControltxtCompanyName()
        parser.AddParsedSubObject(ctlTxtCompanyName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        ctlHidCompanyCode = __BuildControlhidCompanyCode()
        parser.AddParsedSubObject(ctlHidCompanyCode)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(100273, 478, True))
        ctlTxtAppDays = __BuildControltxtAppDays()
        parser.AddParsedSubObject(ctlTxtAppDays)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(100751, 427, True))
        ctlTxtAppAmount = __BuildControltxtAppAmount()
        parser.AddParsedSubObject(ctlTxtAppAmount)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(101178, 371, True))
        ctlTxtLetterNo = __BuildControltxtLetterNo()
        parser.AddParsedSubObject(ctlTxtLetterNo)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(101549, 293, True))
        ctlChkInsurance = __BuildControlchkInsurance()
        parser.AddParsedSubObject(ctlChkInsurance)
        ' The label's for attribute names the id chkInsurance, so clicking it toggles the checkbox
        ' only while that control renders with that exact id.
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkInsurance"">Insurance</label>" & vbCrLf & "                                "))
        ctlBtnInsurence = __BuildControlbtnInsurence()
        parser.AddParsedSubObject(ctlBtnInsurence)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(101842, 468, True))
        ctlUpdIns = __BuildControlupdIns()
        parser.AddParsedSubObject(ctlUpdIns)
        ' This literal ends with an open label for chkCash, so the checkbox added next is placed
        ' inside that label element.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td>" & vbCrLf & "                            <label for=""chkCash"">" & vbCrLf & "                                "))
        ctlChkCash = __BuildControlchkCash()
        parser.AddParsedSubObject(ctlChkCash)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(102310, 436, True))
        ctlUpdatePanel1 = __BuildControlUpdatePanel1()
        parser.AddParsedSubObject(ctlUpdatePanel1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlUpdatePanel4 = __BuildControlUpdatePanel4()
        parser.AddParsedSubObject(ctlUpdatePanel4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ' btTotal and btRoomTotal are added straight to the form after UpdatePanel4, outside every
        ' update panel.
        ctlBtTotal = __BuildControlbtTotal()
        parser.AddParsedSubObject(ctlBtTotal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlBtRoomTotal = __BuildControlbtRoomTotal()
        parser.AddParsedSubObject(ctlBtRoomTotal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <!--table_div_left-->" & vbCrLf & "                "))
        ctlUpdPre = __BuildControlupdPre()
        parser.AddParsedSubObject(ctlUpdPre)
        ' This literal closes the div marked as the second tab, so UpdatePanel5 renders after that
        ' tab rather than inside it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""clear"">" & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "            <!--tab-2-->" & vbCrLf & "     " & vbCrLf & "        <div class=""clear""> " & vbCrLf & "        </div>" & vbCrLf & "              "))
        ctlUpdatePanel5 = __BuildControlUpdatePanel5()
        parser.AddParsedSubObject(ctlUpdatePanel5)
        ' The dialog div is hidden by its inline display: none, so btnAddInsu and UpdDiplay, which
        ' render inside it, are not visible on load until that style changes.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "       <div id=""dialog"" style=""width: 100%; margin-top: 2px; background-color: rgb(255, 255, 255);" & vbCrLf & "                                height: 100%; display: none;"">" & vbCrLf & "                               " & vbCrLf & "                                    "))
        ctlBtnAddInsu = __BuildControlbtnAddInsu()
        parser.AddParsedSubObject(ctlBtnAddInsu)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                   " & vbCrLf & "                                    "))
        ctlUpdDiplay = __BuildControlUpdDiplay()
        parser.AddParsedSubObject(ctlUpdDiplay)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              " & vbCrLf & "                            </div>" & vbCrLf & "        </div>" & vbCrLf & "    "))
        ' CallingPageDiv, CallingPageDiv2 and hidMode come last, after the dialog div and its
        ' container are closed, so they render outside the dialog.
        ctlCallingPageDiv = __BuildControlCallingPageDiv()
        parser.AddParsedSubObject(ctlCallingPageDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ctlCallingPageDiv2 = __BuildControlCallingPageDiv2()
        parser.AddParsedSubObject(ctlCallingPageDiv2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ctlHidMode = __BuildControlhidMode()
        parser.AddParsedSubObject(ctlHidMode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ' ctrl is the same object already stored in form1, so the caller and the field refer to
        ' one form.
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the page itself with the doctype, html, head, body and form, in that order, with
    ''' literal text between them; the only caller, FrameworkInitialize, passes Me.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As passessment_assessment_aspx)
        __ctrl.EnableEventValidation = False
        ' InitializeCulture runs before any control or literal is created, so culture settings it
        ' applies are in effect while the tree is built.
        InitializeCulture()
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        ' The doctype and the html and body tags are plain literals; at this level only the head
        ' and the form are server controls.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf))
        head = __BuildControlHead1()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "     " & vbCrLf & "    "))
        ' The form and all its children are fully built before it is added, so the page receives
        ' the complete subtree in one call.
        form = __BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' Order matters here: base initialization first, then the string resource pointer, then the
    ''' tree, then file dependencies; the resource-based literals inside the form read through that
    ''' pointer, so it must be set before the tree is built.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must run before __BuildControlTree, since every CreateResourceBasedLiteralControl call
        ' in the form reads from the resource set here.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the shared dependency object only after the tree exists; every instance passes
        ' the same object.
        AddWrappedFileDependencies(__fileDependencies)
    End Sub

    ''' <summary>
    ''' Returns the same literal constant for every instance and request; it does not depend on page
    ''' state, so it changes only if this value is edited.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Dim hashCode As Integer = -1248761489
        Return hashCode
    End Function

    ''' <summary>
    ''' Adds nothing to request handling; all processing happens in the base implementation.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
