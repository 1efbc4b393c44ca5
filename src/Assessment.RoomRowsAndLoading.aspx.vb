' Handles the room-detail grid of a patient assessment page, starts a temporary save, restricts
' the assessment-reason list, and fills the form from a stored assessment. Adding or removing a
' room rebuilds a DataTable from the repeater's posted controls, changes the running room amount
' in lblRoom, calls total() and rebinds the repeater. LoadPatientAssessment reads the assessment
' whose number is in lblAssessmentNo. It calls SearchPatentStatus to fill the reason list before
' selecting the saved reason, then applies the payment flags in a fixed order and finally calls
' LoadRepeater. Errors are logged through GenFunction and shown to the user as a warning script
' instead of being rethrown.
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Data
Imports System
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web

Partial Class PAssessment_Assessment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs for the repeater's AddRow and DeleteRow commands. Either branch leaves dtInfo holding
    ''' the full set of rows, and that set is rebound at the end. For any other command name dtInfo
    ''' stays an empty table without columns, so the rebind clears the repeater.
    ''' </summary>
    Protected Sub rptRoomDet_ItemCommand(source As Object, e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptRoomDet.ItemCommand
        Dim dtInfo As New DataTable, drInfo As DataRow
        Dim hidRoomDet As HtmlInputHidden
        Dim i As Integer
        Try

            _genfun.CheckSession()

            ' Cleared on every command and set to "Y" only after a successful add, so a rejected
            ' add or a delete leaves it empty.
            ViewState("Added") = ""
            Select Case e.CommandName

                Case "AddRow"

                    ' Copies the rows already shown, so the new row is appended to them. If
                    ' GetRoomDet returns Nothing, the Select below throws, and the Catch logs the
                    ' error and shows the warning.
                    dtInfo = GetRoomDet()

                    ' The entry fields are read from the repeater's last child control rather than
                    ' from Items, because Items lists only the bound rows that GetRoomDet copies.
                    Dim clientcontrol As Control = rptRoomDet.Controls(rptRoomDet.Controls.Count - 1).Controls(0)
                    hidRoomDet = CType(clientcontrol.FindControl("hidRoomDet"), HtmlInputHidden)

                    ' Single quotes are doubled so that a code such as O'Neil stays a valid
                    ' DataTable filter literal. The row is added only when the code is not blank
                    ' and not already in the table, which keeps room codes unique across rows.
                    If dtInfo.Select("AssessmentRoomCode='" & hidRoomDet.Value.Trim.Replace("'", "''") & "'").Count = 0 And hidRoomDet.Value <> "" Then

                        drInfo = dtInfo.NewRow

                        drInfo("AssessmentRoomDet") = CType(clientcontrol.FindControl("txtRoomDet"), HtmlInputText).Value
                        drInfo("AssessmentRoomCode") = CType(clientcontrol.FindControl("hidRoomDet"), HtmlInputHidden).Value

                        drInfo("AssessmentRoomDays") = CType(clientcontrol.FindControl("txtDays"), HtmlInputText).Value.Trim
                        drInfo("AssessmentRoomRate") = CType(clientcontrol.FindControl("txtRate"), HtmlInputText).Value.Trim

                        ' TotalAmount takes the rate text here, not rate times days. It is then
                        ' normalised to two decimals, and Val turns non-numeric text into 0.00.
                        drInfo("TotalAmount") = CType(clientcontrol.FindControl("txtRate"), HtmlInputText).Value.Trim

                        drInfo("TotalAmount") = Format(Val(drInfo("TotalAmount")), "0.00")
                        dtInfo.Rows.Add(drInfo)
                        ' Keeps a running room amount by adding rate × days. For example, lblRoom
                        ' "100.00" with rate 250 and days 3 gives 100 + 750 = 850, shown as
                        ' "850.00" by the next line.
                        lblRoom.InnerText = Val(lblRoom.InnerText.Trim()) + (Val(CType(clientcontrol.FindControl("txtRate"), HtmlInputText).Value.Trim()) * Val(CType(clientcontrol.FindControl("txtDays"), HtmlInputText).Value.Trim()))

                        lblRoom.InnerText = Format(Val(lblRoom.InnerText.Trim()), "0.00")

                        ' Recomputes the page totals now that lblRoom has changed.
                        total()

                    Else
                        ' A blank code means no room was chosen from the entry field; otherwise
                        ' the code is a duplicate. In both cases focus goes back to the entry box.
                        CType(clientcontrol.FindControl("txtRoomDet"), HtmlInputText).Focus()
                        If hidRoomDet.Value = "" Then
                            RunScript("ShowError('Warning','Enter room detail.');", True)

                            CType(clientcontrol.FindControl("txtRoomDet"), HtmlInputText).Focus()
                        Else
                            RunScript("ShowError('Warning','Room detail already added');", True)
                            CType(clientcontrol.FindControl("txtRoomDet"), HtmlInputText).Focus()
                        End If
                        ' Returns before the rebind, so the repeater keeps its current rows and
                        ' the running amount is not changed.
                        Exit Sub

                    End If
                    clientcontrol = Nothing
                    ViewState("Added") = "Y"
                    dtInfo.AcceptChanges()
                Case "DeleteRow"

                    ' Builds a table with the same five columns as GetRoomDet and copies every
                    ' item except the deleted one. Unlike GetRoomDet, it keeps the rate and total
                    ' text unformatted.
                    dtInfo.Columns.Add("AssessmentRoomDet")
                    dtInfo.Columns.Add("AssessmentRoomCode")
                    dtInfo.Columns.Add("AssessmentRoomDays")
                    dtInfo.Columns.Add("AssessmentRoomRate")

                    dtInfo.Columns.Add("TotalAmount")
                    With rptRoomDet
                        For i = 0 To rptRoomDet.Items.Count - 1
                            ' The row to delete is matched by comparing the command argument with
                            ' each row's hidden room code. Any item with a matching code is left
                            ' out of the new table.
                            If e.CommandArgument <> CType(.Items(i).FindControl("hidRoomDet"), HtmlInputHidden).Value Then
                                drInfo = dtInfo.NewRow
                                drInfo("AssessmentRoomDet") = CType(.Items(i).FindControl("lblRoomDet"), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText.Trim
                                drInfo("AssessmentRoomCode") = CType(.Items(i).FindControl("hidRoomDet"), HtmlInputHidden).Value
                                drInfo("AssessmentRoomDays") = CType(.Items(i).FindControl("txtDays"), HtmlInputText).Value.Trim
                                drInfo("AssessmentRoomRate") = CType(.Items(i).FindControl("lblRate"), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText.Trim
                                drInfo("TotalAmount") = CType(.Items(i).FindControl("lblRate"), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText.Trim
                                dtInfo.Rows.Add(drInfo)
                            Else

                                ' Reverses the amount the add contributed, using the row's current
                                ' rate and days. For example, 850 − 250 × 3 = 100, which becomes
                                ' "100.00". If the days box was edited after the row was added,
                                ' the amount subtracted differs from the amount that was added.
                                lblRoom.InnerText = Val(lblRoom.InnerText.Trim()) - (Val(CType(.Items(i).FindControl("lblRate"), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText.Trim()) * Val(CType(.Items(i).FindControl("txtDays"), HtmlInputText).Value.Trim()))
                                lblRoom.InnerText = Format(Val(lblRoom.InnerText.Trim()), "0.00")
                                total()

                            End If
                        Next
                    End With

                    dtInfo.AcceptChanges()
            End Select

            ' Rebinding replaces every repeater item with the rows in dtInfo, so the grid reflects
            ' the add or the delete.
            rptRoomDet.DataSource = dtInfo
            rptRoomDet.DataBind()
            RunScript("$('#rptRoomDet_txtRoomDet').focus();", False)
        Catch ex As Exception
            Dim _logGenFun As New GenFunction
            ' Records the method name, the message and the requested URL, then shows a generic
            ' warning instead of letting the postback fail.
            _logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to add/remove details.');", False)
        End Try
    End Sub
    ''' <summary>
    ''' Reads each bound repeater item back into a five-column text table, so rows survive a rebind.
    ''' The rate and total are reformatted to two decimals through Val, so "250" becomes "250.00"
    ''' and blank or non-numeric text becomes "0.00". Days keep their trimmed text. Any exception
    ''' makes the function return Nothing, which callers must handle.
    ''' </summary>
    Function GetRoomDet() As DataTable
        Dim dtRoomDet As New DataTable
        Dim drRoomDet As DataRow
        Dim i As Integer
        Try

            dtRoomDet.Columns.Add("AssessmentRoomDet")
            dtRoomDet.Columns.Add("AssessmentRoomCode")
            dtRoomDet.Columns.Add("AssessmentRoomDays")
            dtRoomDet.Columns.Add("AssessmentRoomRate")

            dtRoomDet.Columns.Add("TotalAmount")
            With rptRoomDet
                For i = 0 To rptRoomDet.Items.Count - 1

                    drRoomDet = dtRoomDet.NewRow
                    drRoomDet("AssessmentRoomDet") = CType(.Items(i).FindControl("lblRoomDet"), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText.Trim
                    drRoomDet("AssessmentRoomCode") = CType(.Items(i).FindControl("hidRoomDet"), HtmlInputHidden).Value

                    drRoomDet("AssessmentRoomDays") = CType(.Items(i).FindControl("txtDays"), HtmlInputText).Value.Trim
                    drRoomDet("AssessmentRoomRate") = CType(.Items(i).FindControl("lblRate"), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText.Trim
                    ' Total is taken from the rate label, the same source as the rate column.
                    drRoomDet("TotalAmount") = CType(.Items(i).FindControl("lblRate"), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText.Trim

                    drRoomDet("AssessmentRoomRate") = Format(Val(drRoomDet("AssessmentRoomRate")), "0.00")
                    drRoomDet("TotalAmount") = Format(Val(drRoomDet("TotalAmount")), "0.00")
                    dtRoomDet.Rows.Add(drRoomDet)
                Next
            End With
            Return dtRoomDet
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The session is checked first. Save runs only when CheckBlockPatient returns True for the
    ''' entered patient ID.
    ''' </summary>
    Protected Sub btnTempSave_Click(sender As Object, e As System.EventArgs) Handles btnTempSave.ServerClick
        _genfun.CheckSession()
        If CheckBlockPatient(txtPatientID.Value) = False Then Exit Sub
        Save()
    End Sub
    ''' <summary>
    ''' Sets the choices in dpAssessmentReason1. When Reason is given, the list is cut to that one
    ''' reason and locked. An unrecognised code leaves the list as it was but still disables it.
    ''' Without a reason, the choices depend on whether the patient has an IP number: with one, the
    ''' patient is offered Room Change, Limit Increased, Stay Increased and Surgery Requisition;
    ''' without one, Admission and Surgery Requisition.
    ''' </summary>
    Private Sub SearchPatentStatus(patno As String, Optional ByVal Reason As String = "")
        Dim IpNo As String = ""

        Dim _pa As New PAssessmentBLL
        Dim foundIpNo As String
        Try
            If Reason.Trim.Length > 0 Then

                Select Case Reason.Trim
                    Case "AD"
                        dpAssessmentReason1.Items.Clear()
                        dpAssessmentReason1.Items.Add(New ListItem("Admission", "AD"))
                    Case "RC"
                        dpAssessmentReason1.Items.Clear()
                        dpAssessmentReason1.Items.Add(New ListItem("Room Change", "RC"))
                    Case "LI"
                        dpAssessmentReason1.Items.Clear()

                        dpAssessmentReason1.Items.Add(New ListItem("Limit Increased", "LI"))
                    Case "SI"
                        dpAssessmentReason1.Items.Clear()

                        dpAssessmentReason1.Items.Add(New ListItem("Stay Increased", "SI"))
                    Case "SR"
                        dpAssessmentReason1.Items.Clear()

                        dpAssessmentReason1.Items.Add(New ListItem("Surgery Requisition", "SR"))
                End Select

                ' Locking the list keeps a completed assessment from having its reason changed.
                dpAssessmentReason1.Enabled = False
            Else


                If patno.Trim.Length > 0 Then
                    Dim _PatBll As New PatientBLL

                    ' Converts the patient number to the form the IP lookup expects before
                    ' searching.
                    patno = _PatBll.PatientNumberConvert(patno.Trim)
                    foundIpNo = _pa.GetPatientIPNo(patno, Session("HoCode"))
                    If IsDBNull(foundIpNo) = False Then
                        IpNo = foundIpNo
                    End If

                End If

                ' An empty patient number or an empty lookup result falls through to the admission
                ' choices below.
                If IsNothing(IpNo) = False AndAlso IpNo.Trim.Length > 0 Then
                    ' The IP number is kept in a hidden field only when one was found. Otherwise
                    ' the field keeps its previous value.
                    hidIpNo.Value = IpNo.Trim()
                    dpAssessmentReason1.Items.Clear()
                    dpAssessmentReason1.Items.Add(New ListItem("Room Change", "RC"))

                    dpAssessmentReason1.Items.Add(New ListItem("Limit Increased", "LI"))
                    dpAssessmentReason1.Items.Add(New ListItem("Stay Increased", "SI"))
                    dpAssessmentReason1.Items.Add(New ListItem("Surgery Requisition", "SR"))
                Else
                    dpAssessmentReason1.Items.Clear()


                    dpAssessmentReason1.Items.Add(New ListItem("Admission", "AD"))
                    dpAssessmentReason1.Items.Add(New ListItem("Surgery Requisition", "SR"))
                End If
            End If

        Catch ex As Exception
            Dim _logGenFun As New GenFunction
            _logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _logGenFun.RunScript(Me, "ShowError('Warning','Error happends');", True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the assessment whose code is shown in lblAssessmentNo into the form. It returns True
    ''' when loading finishes, even if no patient was found, and False after logging any exception.
    ''' The order of the steps matters: later blocks overwrite checkbox and enabled states that
    ''' earlier blocks set.
    ''' </summary>
    Function LoadPatientAssessment(Optional ByVal pt_no As String = "") As Boolean
        Dim _PA As New PAssessmentBLL
        Dim _PADTO As New PAssessmentDto
        Dim _insBll As New InsuranceBLL
        Dim _pBLL As New PatientBLL
        Dim dtAppPatient As New DataTable
        Dim _Criteria As New Criteria
        Dim ptGuardian As String = ""
        Dim dtAssmntReqDetails As New DataTable

        Dim dtInsurenceSchemes As New DataTable
        Dim insurance As New InsuranceDto
        Dim dtCurrRoomCat As DataTable

        Try

            _Criteria.Add("AssessmentCode", "=", lblAssessmentNo.InnerText.Trim, "")
            _PADTO = _PA.GetPatientAssessment(_Criteria)
            ' Trim is called without a null check. A missing ADMNSLNO throws, and the method then
            ' returns False through the Catch.
            hidAdmnSlno.Value = _PADTO.ADMNSLNO.Trim
            ' Admission request details are loaded only when the page was opened with a PAssNo
            ' query value. They lock the admission-request checkbox and doctor field.
            If Request("PAssNo") <> Nothing Then
                dtAssmntReqDetails = _PA.GetAdmnReqDetails(lblAssessmentNo.InnerHtml.Trim)
                If dtAssmntReqDetails.Rows.Count > 0 Then
                    txtAdmDoctor.Value = dtAssmntReqDetails.Rows(0).Item("DOC_NAME").ToString.Trim
                    hidAdmDoctor.Value = dtAssmntReqDetails.Rows(0).Item("DO_CODE").ToString.Trim
                    chkAdmnResQ.Checked = True
                    RunScript("$('#divAdmnReq').show();", True)
                    chkAdmnResQ.Enabled = False
                    txtAdmDoctor.Attributes.Add("readonly", "readonly")
                End If
            End If

            ptGuardian = _PA.GetpatietGuardian(_PADTO.Pt_No)
            ' With no admission serial, the admission-request panel is hidden and unlocked again.
            ' Because this runs after the block above, it takes precedence.
            If _PADTO.ADMNSLNO = "" Then
                RunScript("$('#divAdmnReq').hide();", True)
                chkAdmnResQ.Enabled = True
                txtAdmDoctor.Attributes.Remove("readonly")
            End If


            dtAppPatient = _pBLL.GetPatientById(_PADTO.Pt_No, "", "", "", "")
            ' A pending assessment gets reasons based on the patient's admission state. A
            ' completed one is locked to its saved reason code.
            If _PADTO.ASSESSMENTPENDING = "Y" Then
                SearchPatentStatus(_PADTO.Pt_No, "")
            Else
                SearchPatentStatus(_PADTO.Pt_No, _PADTO.ASSREASONCODE)
            End If

            If dtAppPatient.Rows.Count > 0 Then
                txtPatientID.Value = _PADTO.Pt_No

                Dim strPtctype As String
                strPtctype = _PA.GetPatientType(dtAppPatient.Rows(0).Item("PTCODE").ToString)
                hidPtcType.Value = dtAppPatient.Rows(0).Item("PTCODE").ToString
                lblPtTypel.Text = strPtctype
                txtPatientID.Attributes.Add("readonly", "readonly")
                lblName.InnerText = dtAppPatient.Rows(0).Item("PTC_PTNAME").ToString
                lblAgeGender.InnerText = dtAppPatient.Rows(0).Item("PTN_YEARAGE").ToString & "/" & dtAppPatient.Rows(0).Item("PTC_SEX").ToString
                lblGuardian.InnerText = ptGuardian
                ' IIf evaluates both branches, so the IP lookup runs twice. A DBNull result is
                ' shown as an empty string.
                Dim ipNum As Object = IIf(Not IsDBNull(_PA.GetPatientIPNo(txtPatientID.Value.Trim, Session("HoCode"))), _PA.GetPatientIPNo(txtPatientID.Value.Trim, Session("HoCode")), "")
                lblIpNo.Text = ipNum

            End If
            ' Mode "E" leaves the form editable. Any other mode disables save and the insurance
            ' fields, and runs DisableView on the client.
            If hidMode.Value = "E" Then
                btnSave.Enabled = True
                btnPrint.Visible = True
                txtScheme.Disabled = False

            Else
                txtScheme.Disabled = True
                chkInsurance.Disabled = True
                btnSave.Enabled = False
                btnPrint.Visible = True
                btnInsurence.Visible = False
                RunScript("DisableView();", True)

            End If

            If _PADTO.Pt_No <> Nothing Then

                txtDoctor.Value = _PADTO.DOCNAME
                hidDoctorCode.Value = _PADTO.DOCODE
                ' This must run after SearchPatentStatus has filled the list, so that the saved
                ' reason exists as an item to select.
                dpAssessmentReason1.SelectedValue = _PADTO.ASSREASONCODE
                txtAdissionReason.Value = _PADTO.ADMREASON
                hidAdmissReasonCode.Value = _PADTO.ADMREASONCODE
                lblAssessmentNo.InnerText = _PADTO.AssessmentCode
                lblAssessmentCode.InnerText = _PADTO.AssessmentNo
                ' Dates are written as dd/MM/yyyy with the invariant culture, so the format does
                ' not follow the server's regional settings.
                If _PADTO.EXADMDATE <> Nothing Then txtAdmissionDate.Value = _PADTO.EXADMDATE.Date.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                txtSpecImplants.Value = _PADTO.SPECIALIMPLANTS
                txtCostImplants.Value = Format(_PADTO.ESTIMPLANTSCOST, "0.00")
                txtSpecDisposable.Value = _PADTO.SPECIALDISPOSABLES
                txtDisposableCost.Value = Format(_PADTO.ESTDISPOSABLESCOST, "0.00")
                txtbloodtrans.Value = _PADTO.BLOODTRANSUNITS
                If _PADTO.VENTILATOR = "Y" Then chkVentilator.Checked = True Else chkVentilator.Checked = False
                If _PADTO.SPECIALINVESTIGATION = "Y" Then chkInvestigation.Checked = True Else chkInvestigation.Checked = False
                txtRoom.Value = _PADTO.PNROOMDAYS
                txtICU.Value = _PADTO.ICUROOMDAYS
                If _PADTO.MEDICASHLESS = "Y" Then
                    chkMediCashless.Checked = True
                    txtTPA.Value = _PADTO.TPAINSDESC
                    hidTPA.Value = _PADTO.TPAINSCODE
                    hidTPAType.Value = _PADTO.INSTYPE
                Else
                    chkMediCashless.Checked = False
                    txtTPA.Disabled = True
                End If
                txtDoctorsRemark.Value = _PADTO.DOCTORREMARKS
                lblAssmentDate.InnerText = _PADTO.ASMTDATE.Date.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                hidPatientType.Value = _PADTO.PATIENTTYPE
                txtPatientType.Value = _PADTO.PATIENTTYPEDESC
                txtRelative.Value = _PADTO.RINAME
                txtRelation.Value = _PADTO.RELATION
                txtRelativeOccupation.Value = _PADTO.PROCCUPATIONDESC
                hidOccupationCode.Value = _PADTO.PROCCUPATIONCODE
                ' The setting is converted with CBool. False puts the free-text organisation in
                ' txtOrganisation; True fills the relative's coded organisation and its code
                ' instead.
                If CBool(GetAssessmentOrganisationAsText()) = False Then
                    txtOrganisation.Value = _PADTO.Organisation
                Else
                    txtRelativeOrg.Value = _PADTO.PRORGANISATION
                    hidOrganizationCode.Value = _PADTO.PRORGANISATIONCODE
                End If

                ' The corporate, insurance and cash flags are applied in this order, each setting
                ' the checkboxes again. Insurance "Y" unchecks cash and corporate. Cash "Y" then
                ' checks cash and unchecks corporate but leaves insurance checked. So when several
                ' flags are "Y", corporate never stays checked.
                If _PADTO.PAYCORPCR = "Y" Then
                    chkCorporate.Checked = True
                    txtCompanyName.Value = _PADTO.PAYCOMPANYNAME
                    hidCompanyCode.Value = _PADTO.PAYCOMPANY
                    txtCompanyName.Disabled = False
                    txtAppDays.Disabled = False
                    txtAppAmount.Disabled = False
                    chkCash.Checked = False
                    chkInsurance.Checked = False

                    chkSchem.Checked = False
                    txtScheme.Disabled = True

                Else
                    chkCorporate.Checked = False

                    txtCompanyName.Disabled = True

                End If
                If _PADTO.PAYINSURANCE = "Y" Then
                    chkInsurance.Checked = True
                    chkCash.Checked = False
                    chkCorporate.Checked = False
                    txtAppAmount.Disabled = False
                    txtAppDays.Disabled = False
                    txtCompanyName.Value = ""
                    txtCompanyName.Disabled = True
                    hidCompanyCode.Value = ""
                    txtInsCompany.Value = _PADTO.ASSTPAINSDESC
                    hidInsCompany.Value = _PADTO.ASSTPAINSCODE
                    hidInsCompanyType.Value = _PADTO.ASSINSTYPE
                Else
                    chkInsurance.Checked = False
                    txtInsCompany.Disabled = True
                    ' When insurance is not selected, the scheme box follows whether a scheme code
                    ' is stored. The block at 437 sets it again later.
                    If _PADTO.SC_CODE.Trim.Length > 0 Then
                        chkSchem.Checked = True
                        txtScheme.Disabled = False
                    Else
                        chkSchem.Checked = False
                        txtScheme.Disabled = True
                    End If
                End If
                If _PADTO.PAYCASH = "Y" Then
                    chkCash.Checked = True
                    chkCorporate.Checked = False
                    txtAppDays.Disabled = True
                    txtAppAmount.Disabled = True
                    txtCompanyName.Disabled = True
                    txtCompanyName.Value = ""
                    hidCompanyCode.Value = ""

                Else
                    chkCash.Checked = False
                End If
                If _PADTO.ASSESSMENTPENDING.ToString.Trim = "Y" Then
                    chkAssesmentCompleted.Checked = False
                Else
                    chkAssesmentCompleted.Checked = True
                End If
                txtLetterNo.Value = _PADTO.LetterNo.Trim
                txtRoomCategory.Value = _PADTO.ROOMCATEGORY
                hidRooCatCode.Value = _PADTO.ROOMCATCODE
                txtPatientAdvance.Value = Format(Convert.ToDouble(_PADTO.TOBEADVCOLLECTED), "0.00")

                txtRemarks.Value = _PADTO.REMARKS
                txtEstimatedAmt.Value = Format(Convert.ToDouble(_PADTO.ESTAMOUNT), "0.00")
                lblImplant.InnerText = Format(Convert.ToDouble(_PADTO.ESTIMPLANTSCOST), "0.00")
                lblDisposables.InnerText = Format(Convert.ToDouble(_PADTO.ESTDISPOSABLESCOST), "0.00")
                txtAppAmount.Value = _PADTO.APPR_AMT
                txtAppDays.Value = _PADTO.APPR_DAY

                txtInvestigationCharges.Value = _PADTO.InvestigationCost


                txtMedicationAndOtherCharges.Value = _PADTO.MedicationAndOtherCharges


                If _PADTO.SC_CODE.Trim.Length > 0 Then
                    ' The scheme code is quote-doubled before being placed in the filter text. The
                    ' description is filled only when the scheme is found.
                    dtInsurenceSchemes = _PA.GetInsurenceSchemes("", " and SC_CODE='" & _PADTO.SC_CODE.Trim.Replace("'", "''") & "'")
                    If dtInsurenceSchemes.Rows.Count > 0 Then
                        hidSchemeCode.Value = _PADTO.SC_CODE.Trim
                        hidSchCode.Value = _PADTO.SC_CODE.Trim
                        txtScheme.Value = dtInsurenceSchemes.Rows(0).Item("SCC_DESC").ToString.Trim
                    End If

                End If


                ' When an insurance serial is present, TPA, insurer and policy details come from
                ' that record. They overwrite the insurer description set in the insurance block
                ' above.
                If _PADTO.INS_SLNO.Trim.Length > 0 Then

                    insurance = _insBll.GetInsurancesByInsSlNo(_PADTO.INS_SLNO.Trim)
                    txtTPAINs.Value = insurance.TPAName
                    hidTPACode.Value = insurance.TPAId

                    txtInsCompany.Value = insurance.InsuranceName
                    hidInsCode.Value = _PADTO.INS_SLNO.Trim


                    txtpolicy.Value = insurance.PolicyName
                    txtPolicyNo.Value = insurance.PolicyNumber
                End If


                ' Sets the scheme checkbox again from the stored code, after the payment blocks
                ' may have changed it. The script sets the same disabled state in the browser,
                ' where it can differ from the server control's state.
                If _PADTO.SC_CODE.Trim.Length > 0 Then

                    chkSchem.Checked = True
                    RunScript("$('#txtScheme').removeAttr('disabled');", True)

                Else
                    chkSchem.Checked = False
                    RunScript("$('#txtScheme').attr('disabled','disabled');", True)
                End If

                If _PADTO.FINAL_ASSESSMENT = "Y" Then
                    ChkFinalAssessment.Checked = True


                Else
                    ChkFinalAssessment.Checked = False

                End If


                ' The patient's current room category is shown only when editing a Room Change
                ' assessment, so the user can compare it with the new category.
                If hidMode.Value = "E" AndAlso dpAssessmentReason1.SelectedValue = "RC" Then

                    dtCurrRoomCat = _PA.GetCurrentRoomCat(_PADTO.Pt_No)
                    If dtCurrRoomCat.Rows.Count > 0 Then
                        DivprevRoomCat.InnerHtml = "<b>Current Room Category : " & dtCurrRoomCat.Rows(0).Item("currentroom").ToString & "</b>"

                    End If

                End If


                ' The DTO is passed to LoadRepeater only after every other field has been filled.
                LoadRepeater(_PADTO)

            Else
                ' Without a patient number, the insurer, TPA and company fields are disabled, and
                ' the form keeps only the values set above.
                txtInsCompany.Disabled = True

                txtTPA.Disabled = True

                txtCompanyName.Disabled = True

            End If
            ' Reached whether or not a patient was found, so True means loading finished without
            ' an exception, not that data exists.
            Return True
        Catch ex As Exception
            Dim _logGenFun As New GenFunction
            _logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _logGenFun.RunScript(Me, "ShowError('Warning','Error happends');", True)
            Return False
        End Try
    End Function


End Class
