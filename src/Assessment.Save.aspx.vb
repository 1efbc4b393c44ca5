' Checks the assessment form, builds a PAssessmentDto from the page's controls and its surgery,
' investigation and room repeaters, and passes it to PAssessmentBLL.Save. Each check, taken in
' order, stops at its first failure: it queues a client-side warning through RunScript, usually
' focuses the offending field, and returns False. Before each repeater's rows are read, any row
' still being typed in the repeater's last item is added by calling that repeater's ItemCommand
' handler directly. After the save, the returned DTO drives the page: it either redirects,
' depending on the NewAss and Cmodule query values, or refills the form through
' LoadPatientAssessment. Any exception is logged and reported as a generic save failure.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Public Class PAssessment_Assessment
    Inherits System.Web.UI.Page

#Region "Function"

    ''' <summary>
    ''' Returns True only after a successful save. Warnings are queued as client script, so the user
    ''' sees the message on the next render and not as a server error.
    ''' </summary>
    Public Function Save() As Boolean

        Dim obj As New PAssessmentBLL
        Dim Assessmentdto As New PAssessmentDto
        Dim arrSurgery As New List(Of AssessmentSurgeryDto)
        Dim arrInvestigation As New List(Of AssessmentInvestigationDto)
        Dim arrRoom As New List(Of AssessmentRoomsDto)
        ' Rdate is the output target of every ConvertToDate call. A value is copied into the DTO
        ' only when that call returns True, so an unparsable date leaves the DTO property at its
        ' default.
        Dim Rdate As Date
        Dim gen As New GenFunction
        ' dt is reused in turn for the surgery, investigation and room tables, each replacing the
        ' previous one.
        Dim dt As New DataTable

        Try
            ' The session must hold HoCode; a missing value is logged and reported by the handler
            ' below.
            Dim hoCode As String = Session("HoCode").ToString().Trim()

            ' The two hidden scheme values must match. When they differ, the save stops, the tab
            ' is switched and the recalculate button gets focus, so totals are not stored against
            ' a changed scheme.
            If hidSchemeCode.Value.Trim() <> hidSchCode.Value.Trim() Then
                RunScript("ShowError('Warning','Changes in scheme ! please recalculate.');", True)
                RunScript("ClickTab();", False)
                RunScript("$('#btnRecalculate').focus();", False)
                Return False
            End If

            If txtPatientID.Value.Trim() <> "" Then
                Assessmentdto.Pt_No = txtPatientID.Value.Trim()
            Else
                RunScript("ShowError('Warning','Enter patient id.');", True)

                txtPatientID.Focus()
                Return False
            End If


            ' An empty name label means the patient id did not resolve to a patient, so an id that
            ' was typed but never looked up is rejected here.
            If lblName.InnerText = "" Then

                RunScript("ShowError('Warning','Patient id. is not valid');", True)

                txtPatientID.Focus()
                Return False
            End If

            ' The admission date is mandatory only when the assessment reason is "AD". For other
            ' reasons it may be blank, and the parse below then simply fails.
            If dpAssessmentReason1.SelectedValue = "AD" Then
                If txtAdmissionDate.Value.Trim().Length <= 0 Then
                    RunScript("ShowError('Warning','Expected admission date cannot be blank ');", True)

                    txtAdmissionDate.Attributes.Add("class", "Mandatory")
                    txtAdmissionDate.Focus()
                    Return False
                End If
            End If

            ' The parse expects day first ("dd/MM/yyyy"). The same text box feeds EXADMDATE again
            ' further down.
            If gen.ConvertToDate(txtAdmissionDate.Value, Rdate, "dd/MM/yyyy") Then
                Assessmentdto.ADDDATE = Rdate
            End If

            ' Only the hidden code is checked, so typed room-category text without a selected code
            ' is rejected.
            If Not hidRooCatCode.Value = "" Then
                Assessmentdto.ROOMCATCODE = hidRooCatCode.Value.Trim()
            Else
                txtRoomCategory.Focus()
                RunScript("ShowError('Warning','Enter room category.');", True)
                txtRoomCategory.Focus()
                Return False
            End If

            If Not hidDoctorCode.Value = "" Then
                Assessmentdto.DOCODE = hidDoctorCode.Value
            Else
                RunScript("ShowError('Warning','Enter doctor.');", True)

                txtDoctor.Focus()
                Return False
            End If

            If hidAdmissReasonCode.Value <> "" Then
                Assessmentdto.ADMREASONCODE = hidAdmissReasonCode.Value.Trim()
            Else
                RunScript("ShowError('Warning','Enter admission reason.');", True)

                txtAdissionReason.Focus()

                Return False
            End If

            ' The assessment date comes from a label, not an input, so it is whatever the page
            ' last rendered there.
            If gen.ConvertToDate(lblAssmentDate.InnerText.Trim(), Rdate, "dd/MM/yyyy") Then
                Assessmentdto.ASMTDATE = Rdate
            End If

            ' With Flag=New the jump to SkipEstimateChecks skips both estimate checks, so a new assessment can be
            ' saved with no estimate or one below the total.
            If Not IsNothing(Request("Flag")) Then
                If Request("Flag") = "New" Then
                    GoTo SkipEstimateChecks
                End If
            End If

            ' Val reads leading digits and returns 0 for empty or non-numeric text. For example,
            ' "" or "abc" fails this check, while "1500abc" passes as 1500.
            If Val(txtEstimatedAmt.Value) > 0 Then

            Else
                RunScript("ShowError('Warning','Must enter an estimate amount ');", True)

                RunScript("ClickTab();", False)
                txtEstimatedAmt.Focus()

                Return False
            End If

            ' Convert.ToDecimal throws on an empty or non-numeric value, which lands in the Catch
            ' block as a generic failure. With total 5000 and estimate 4000 the save is refused;
            ' equal values pass.
            If Convert.ToDecimal(lblTotal.InnerText.Trim()) > Convert.ToDecimal(txtEstimatedAmt.Value.Trim()) Then
                RunScript("ShowError('Warning','Estimated amount must be greater than total amount ');", True)

                RunScript("ClickTab();", False)
                txtEstimatedAmt.Focus()

                Return False
            End If

SkipEstimateChecks:

            ' An empty or non-numeric assessment-number label yields 0 through Val.
            Assessmentdto.AssessmentCode = Val(lblAssessmentNo.InnerText.Trim())
            Assessmentdto.ASSREASONCODE = dpAssessmentReason1.SelectedValue
            Assessmentdto.SPECIALIMPLANTS = txtSpecImplants.Value.Trim()
            Assessmentdto.BLOODTRANSUNITS = Val(txtbloodtrans.Value.Trim())
            Assessmentdto.DOCTORREMARKS = txtDoctorsRemark.Value.Trim()
            Assessmentdto.ESTAMOUNT = Val(txtEstimatedAmt.Value.Trim())
            Assessmentdto.ESTDISPOSABLESCOST = Val(txtDisposableCost.Value.Trim())
            Assessmentdto.ESTIMPLANTSCOST = Val(txtCostImplants.Value.Trim())
            If gen.ConvertToDate(txtAdmissionDate.Value, Rdate, "dd/MM/yyyy") Then
                Assessmentdto.EXADMDATE = Rdate
            End If
            Assessmentdto.ICUROOMDAYS = Val(txtICU.Value.Trim())
            Assessmentdto.IMPLANT_AMT = Val(lblImplant.InnerText.Trim())

            ' Ip_No precedence: the IpNo query value is taken first, then hidIpNo overrides it
            ' when non-blank. If neither supplies a value, Ip_No becomes "" rather than Nothing.
            If Not IsNothing(Request("IpNo")) Then
                If Request("IpNo").Trim().Length > 0 Then
                    Assessmentdto.Ip_No = Request("IpNo")
                End If
            End If
            If hidIpNo.Value.Trim().Length > 0 Then
                Assessmentdto.Ip_No = hidIpNo.Value.Trim()
            ElseIf IsNothing(Assessmentdto.Ip_No) Then
                Assessmentdto.Ip_No = ""
            End If

            ' Cashless flag: TPA code and type are copied only when it is ticked, otherwise they
            ' stay at the DTO defaults.
            If chkMediCashless.Checked = True Then
                Assessmentdto.MEDICASHLESS = "Y"
                Assessmentdto.TPAINSCODE = hidTPA.Value.Trim()
                Assessmentdto.INSTYPE = hidTPAType.Value.Trim()
            Else
                Assessmentdto.MEDICASHLESS = "N"
            End If

            Assessmentdto.PATIENTTYPEDESC = txtPatientType.Value.Trim()
            Assessmentdto.PATIENTTYPE = hidPatientType.Value
            If chkCash.Checked = True Then
                Assessmentdto.PAYCASH = "Y"
            Else
                Assessmentdto.PAYCASH = "N"
            End If
            If Me.chkCorporate.Checked = True Then
                Assessmentdto.PAYCORPCR = "Y"
                Assessmentdto.PAYCOMPANY = hidCompanyCode.Value.Trim()
            Else
                Assessmentdto.PAYCORPCR = "N"
            End If
            If chkInsurance.Checked = True Then
                Assessmentdto.PAYINSURANCE = "Y"
                Assessmentdto.ASSTPAINSCODE = hidInsCompany.Value.Trim()
                ' A blank insurance-company type is stored as "N" rather than an empty string.
                If hidInsCompanyType.Value.Trim() = "" Then
                    Assessmentdto.ASSINSTYPE = "N"
                Else
                    Assessmentdto.ASSINSTYPE = hidInsCompanyType.Value.Trim()
                End If

            Else
                Assessmentdto.PAYINSURANCE = "N"
            End If

            If chkInvestigation.Checked = True Then
                Assessmentdto.SPECIALINVESTIGATION = "Y"
            Else
                Assessmentdto.SPECIALINVESTIGATION = "N"
            End If


            Assessmentdto.PROCCUPATIONCODE = hidOccupationCode.Value.Trim()

            Assessmentdto.PNROOMDAYS = Val(txtRoom.Value.Trim())
            Assessmentdto.PREVADVCOLLECTED = Val(lblCollectedAdv.InnerText.Trim())
            Assessmentdto.PREVESTAMOUNT = Val(lblPevEstimate.InnerText.Trim())
            ' When GetAssessmentOrganisationAsText returns False, the typed organisation text is
            ' stored; otherwise only the hidden organisation code is stored. The other property is
            ' left unset in each case.
            If GetAssessmentOrganisationAsText() = False Then
                Assessmentdto.Organisation = txtOrganisation.Value.Trim()
            Else
                Assessmentdto.PRORGANISATIONCODE = hidOrganizationCode.Value.Trim()
            End If
            Assessmentdto.RELATION = txtRelation.Value.Trim()
            Assessmentdto.REMARKS = txtRemarks.Value.Trim()
            Assessmentdto.RINAME = txtRelative.Value.Trim()
            Assessmentdto.ROOM_AMT = Val(lblRoom.InnerText.Trim())
            Assessmentdto.ROOMCATEGORY = txtRoomCategory.Value.Trim()
            Assessmentdto.SPECIALDISPOSABLES = txtSpecDisposable.Value.Trim()
            Assessmentdto.SPECIALDISPOSABLES_AMT = Val(lblDisposables.InnerText.Trim())
            Assessmentdto.SPECIALINVESTIGATION_AMT = Val(lblInvestigation.InnerText.Trim())
            Assessmentdto.SURGERY_AMT = Val(lblSurgery.InnerText.Trim())
            Assessmentdto.TOBEADVCOLLECTED = Val(txtPatientAdvance.Value.Trim())
            Assessmentdto.InvestigationCost = Val(txtInvestigationCharges.Value.Trim())
            Assessmentdto.MedicationAndOtherCharges = Val(txtMedicationAndOtherCharges.Value.Trim())
            Assessmentdto.TOTAL_AMT = Val(lblTotal.InnerText.Trim())
            ' UserCode is taken straight from session, without the trimming or ToString applied to
            ' HoCode.
            Assessmentdto.UserCode = Session("UserCode")
            Assessmentdto.LetterNo = txtLetterNo.Value.Trim()


            If Me.chkVentilator.Checked = True Then
                Assessmentdto.VENTILATOR = "Y"
            Else
                Assessmentdto.VENTILATOR = "N"
            End If

            ' Only ticking the box changes ASSESSMENTPENDING; unticked leaves the DTO default
            ' untouched.
            If chkAssesmentCompleted.Checked = True Then
                Assessmentdto.ASSESSMENTPENDING = "N"
            End If

            '====================================Surgery save=====================
            If rptSurgery.Controls.Count > 0 Then
                ' FindControl is run on the first child control of the last repeater item, so the
                ' entry-row controls must sit under that child.
                Dim ctl As Control = rptSurgery.Controls(rptSurgery.Controls.Count - 1).Controls(0)
                Dim txtHidSurgery As HtmlControls.HtmlInputHidden = ctl.FindControl("hidSurgery")

                If txtHidSurgery.Value <> "" Then

                    Dim txtExpectedDate As HtmlControls.HtmlInputText = CType(ctl.FindControl("txtExpDate"), HtmlControls.HtmlInputText)

                    ' An expected date is required only for the pending entry row; rows already in
                    ' the table are not re-checked.
                    If txtExpectedDate.Value.Trim() = "" Then
                        RunScript("ShowError('Warning','Enter expected date.');", True)
                        Return False
                    End If

                    Dim btnAdd As ImageButton = CType(ctl.FindControl("imgAdd"), ImageButton)
                    Dim cmd As New CommandEventArgs(btnAdd.CommandName, btnAdd.CommandArgument)
                    Dim ev As New RepeaterCommandEventArgs(CType(rptSurgery.Controls(rptSurgery.Controls.Count - 1), RepeaterItem), btnAdd, cmd)
                    rptSurgery_ItemCommand(btnAdd, ev)

                End If
                ctl = Nothing
                dt = GetSurgeryrpt()

                For intRowCount As Integer = 0 To dt.Rows.Count - 1
                    Dim asmtSurgery As New AssessmentSurgeryDto
                    asmtSurgery.AssessmentCode = Assessmentdto.AssessmentCode
                    ' IsDate guards the copy, so a missing or non-date cell leaves
                    ' AssSurgeryExptDate at its default instead of throwing.
                    If IsDate((dt.Rows(intRowCount)("AssSurgeryExptDate"))) Then
                        asmtSurgery.AssSurgeryExptDate = (dt.Rows(intRowCount)("AssSurgeryExptDate"))
                    End If
                    asmtSurgery.SurgeryCode = (dt.Rows(intRowCount)("SurgeryCode"))
                    asmtSurgery.AnathesiaType = (dt.Rows(intRowCount)("AnathesiaCode"))
                    ' Money columns go through Val, so DBNull or text cells become 0. Code columns
                    ' are assigned as-is and rely on implicit conversion.
                    asmtSurgery.TotalAmount = Val((dt.Rows(intRowCount)("TotalAmount")))
                    asmtSurgery.RoomCatCode = (dt.Rows(intRowCount)("SurRmCode"))
                    asmtSurgery.SurgenCode = (dt.Rows(intRowCount)("DoCode"))
                    asmtSurgery.SurgeryBalenceAmount = Val((dt.Rows(intRowCount)("BalenceAmount")))
                    asmtSurgery.TheatreCharge = Val((dt.Rows(intRowCount)("TheatAMount")))
                    asmtSurgery.AnesthesiaCharge = Val((dt.Rows(intRowCount)("AnesthAmount")))
                    arrSurgery.Add(asmtSurgery)
                Next
                Assessmentdto.AssSurgeryDtoList = arrSurgery
            Else
                ' With no repeater items, an empty list is still attached, so the DTO never
                ' carries a null surgery list from this method.
                Assessmentdto.AssSurgeryDtoList = arrSurgery
            End If
            '=======investigation====================='
            If rptInvestigation.Controls.Count > 0 Then
                Dim ctl As Control = rptInvestigation.Controls(rptInvestigation.Controls.Count - 1).Controls(0)
                Dim txtHidInvestigation As HtmlControls.HtmlInputHidden = ctl.FindControl("hidInvestigation")

                If txtHidInvestigation.Value <> "" Then
                    Dim btnAdd As ImageButton = CType(ctl.FindControl("imgAdd"), ImageButton)
                    Dim cmd As New CommandEventArgs(btnAdd.CommandName, btnAdd.CommandArgument)
                    Dim ev As New RepeaterCommandEventArgs(CType(rptInvestigation.Controls(rptInvestigation.Controls.Count - 1), RepeaterItem), btnAdd, cmd)
                    rptInvestigation_ItemCommand(btnAdd, ev)
                End If

                ctl = Nothing
                dt = GetInvestigation()

                ' Each investigation row carries only its code and amount, plus the assessment
                ' code read earlier from the label.
                For intRowCount As Integer = 0 To dt.Rows.Count - 1
                    Dim asmtInvestigation As New AssessmentInvestigationDto
                    asmtInvestigation.AssessmentCode = Assessmentdto.AssessmentCode
                    asmtInvestigation.InvestigationCode = (dt.Rows(intRowCount)("InvestigationCode"))
                    asmtInvestigation.TotalAmount = Val((dt.Rows(intRowCount)("TotalAmount")))
                    arrInvestigation.Add(asmtInvestigation)
                Next

                Assessmentdto.AssInvestDtoList = arrInvestigation
            Else
                Assessmentdto.AssInvestDtoList = arrInvestigation
            End If
            ' Room details follow the same pattern: commit the pending entry row, then copy days,
            ' rate, total and room code for every table row.
            If rptRoomDet.Controls.Count > 0 Then
                Dim ctl As Control = rptRoomDet.Controls(rptRoomDet.Controls.Count - 1).Controls(0)
                Dim txtHidRoomDet As HtmlControls.HtmlInputHidden = ctl.FindControl("hidRoomDet")

                If txtHidRoomDet.Value <> "" Then
                    Dim btnAdd As ImageButton = CType(ctl.FindControl("imgAdd"), ImageButton)
                    Dim cmd As New CommandEventArgs(btnAdd.CommandName, btnAdd.CommandArgument)
                    Dim ev As New RepeaterCommandEventArgs(CType(rptRoomDet.Controls(rptRoomDet.Controls.Count - 1), RepeaterItem), btnAdd, cmd)
                    rptRoomDet_ItemCommand(btnAdd, ev)
                End If
                ctl = Nothing
                dt = GetRoomDet()

                For intRowCount As Integer = 0 To dt.Rows.Count - 1
                    Dim asmtRoom As New AssessmentRoomsDto
                    asmtRoom.AssessmentCode = Assessmentdto.AssessmentCode
                    asmtRoom.AssessmentRoomDays = Val((dt.Rows(intRowCount)("AssessmentRoomDays")))
                    asmtRoom.AssessmentRoomRate = Val((dt.Rows(intRowCount)("AssessmentRoomRate")))
                    asmtRoom.TotalAmount = Val((dt.Rows(intRowCount)("TotalAmount")))
                    asmtRoom.AssessmentRoomCode = (dt.Rows(intRowCount)("AssessmentRoomCode"))
                    arrRoom.Add(asmtRoom)
                Next

                Assessmentdto.AssRoomDtoList = arrRoom
            Else
                Assessmentdto.AssRoomDtoList = arrRoom
            End If


            ' An admission request needs a selected doctor code. On failure the typed doctor name
            ' is cleared and the request panel is reopened so the user can pick again.
            If chkAdmnResQ.Checked = True Then

                If hidAdmDoctor.Value = "" Then
                    txtAdmDoctor.Value = ""
                    RunScript("$('#divAdmnReq').show();$('#txtAdmDoctor').focus();ShowError('Error','Please select admittied doctor ');", False)
                    Return False
                End If

                Assessmentdto.ADMNSLNO = hidAdmnSlno.Value.Trim()
                Assessmentdto.ADMNREMARKS = "Admission Request From Assessment"
                Assessmentdto.REQDOCODE = hidAdmDoctor.Value.Trim()
                Assessmentdto.REQDOCNAME = txtAdmDoctor.Value
                Assessmentdto.ADMN = True
            Else
                Assessmentdto.ADMN = False
            End If

            ' MH_CODE uses the HoCode read at the start of the Try block, so a missing session
            ' value has already failed before this point.
            Assessmentdto.MH_CODE = hoCode

            ' INS_SLNO is forced to "" without insurance, so a stale hidden code is not sent.
            If chkInsurance.Checked = True Then
                Assessmentdto.INS_SLNO = hidInsCode.Value.Trim()
            Else
                Assessmentdto.INS_SLNO = ""
            End If
            Assessmentdto.SC_CODE = hidSchemeCode.Value.Trim()

            ' FINAL_ASSESSMENT is set only to "Y" here and is never cleared when unticked.
            If ChkFinalAssessment.Checked = True Then
                Assessmentdto.FINAL_ASSESSMENT = "Y"
            End If

            ' For NewAss values "N" and "L" the header code is set to 0 just before saving. These
            ' same two values pick the redirect targets after the save.
            If Not IsNothing(Request("NewAss")) AndAlso (Request("NewAss") = "N" Or Request("NewAss") = "L") Then
                Assessmentdto.AssessmentCode = 0
            End If

            ' Approved days and amount are assigned only when text is present, so blank boxes
            ' leave the DTO defaults rather than 0.
            If txtAppDays.Value.Trim().Length > 0 Then
                Assessmentdto.APPR_DAY = Val(txtAppDays.Value.Trim())
            End If

            If txtAppAmount.Value.Trim().Length > 0 Then
                Assessmentdto.APPR_AMT = Val(txtAppAmount.Value.Trim())
            End If

            ' The DTO returned by the business layer replaces the local one. Everything below
            ' reads the saved values, such as the assessment code and admission serial, from it.
            Assessmentdto = obj.Save(Assessmentdto)

            ' ShowSuccess is queued first, then "N" and "L" redirect to their list pages. Any
            ' other NewAss value falls through to the normal refresh.
            If Not IsNothing(Request("NewAss")) Then
                RunScript("ShowSuccess();", True)
                If Request("NewAss") = "N" Then
                    Response.Redirect("AssessmentStayIncreaseList.aspx?FrmPage=ASS")
                    Return True
                ElseIf Request("NewAss") = "L" Then
                    Response.Redirect("AssessmentRateIncreaseList.aspx?FrmPage=ASS")
                    Return True
                End If

            End If

            ' Shows the code returned by the save, which may differ from the number on the page
            ' before saving.
            lblAssessmentNo.InnerText = Assessmentdto.AssessmentCode

            ' In VB a Nothing string compares equal to "", so a null ADMNSLNO also takes the Else
            ' branch and unticks the request box.
            If Assessmentdto.ADMNSLNO <> "" Then
                txtAdmDoctor.Value = Assessmentdto.REQDOCNAME.Trim()
                hidAdmDoctor.Value = Assessmentdto.REQDOCODE.Trim()
                chkAdmnResQ.Checked = True
                gen.RunScript(Me, "$('#divAdmnReq').show();", False)
                hidAdmnSlno.Value = Assessmentdto.ADMNSLNO.Trim()
            Else
                chkAdmnResQ.Checked = False
            End If

            ' Edit mode is set only when no DoCode is in the query string; otherwise hidMode keeps
            ' its current value.
            If IsNothing(Request("DoCode")) Then
                hidMode.Value = "E"
            End If
            ' Reloads the assessment so the form shows what was stored, including rows added by
            ' the replayed repeater commands.
            LoadPatientAssessment("")

            Dim gen1 As New GenFunction
            gen1.RunScript(Me, "ShowError('Info','Data saved successfully ');", True)
            btnPrint.Visible = True
            btnCalculateAll.Disabled = False


            ' For Cmodule "WE", the page moves on to the doctor assessment page with every passed
            ' value URL-encoded. Passing True ends the current response.
            If Request("Cmodule") = "WE" Then
                Response.Redirect("DoctorAssessment.aspx?pt_no=" & HttpUtility.UrlEncode(txtPatientID.Value.Trim()) & "&Cmodule=" & HttpUtility.UrlEncode(Request("Cmodule")) & "&IpNo=&DoCode=" & HttpUtility.UrlEncode(Request("DoCode")) & "&AdmitDate=&DataMode=SaveProcess", True)
            End If


            Return True

        Catch ex As Exception

            ' The log entry records the method name, the exception message and the raw request
            ' URL, so the failing page and query can be traced.
            Dim gen1 As New GenFunction
            gen1.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

            RunScript("ShowError('Warning','Failed to save patient assessment.');", False)
            Return False
        End Try
    End Function

#End Region

End Class
