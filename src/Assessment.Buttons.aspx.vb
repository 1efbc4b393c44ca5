Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Globalization


Partial Class PAssessment_Assessment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Registers a script block that runs on the client after this postback. With addScriptTag set,
    ''' the code is wrapped so it waits for jQuery's document-ready.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The key joins the current time, to the second, with the next Rnd value. This gives
        ' several scripts registered in the same request different keys, because
        ' RegisterClientScriptBlock skips a block whose type and key are already registered.
        ScriptManager.RegisterClientScriptBlock(Page, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    ''' <summary>
    ''' Loads a patient by the typed ID, shows the estimate and advance from the latest
    ''' pre-assessment, then loads company details. Any earlier company selection is cleared first,
    ''' so a different patient never keeps the previous one.
    ''' </summary>
    Protected Sub btPatient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPatient.ServerClick
        Dim strPtNo As String = ""
        _genfun.CheckSession()
        hdnCompanyName.Value = ""
        hdnCompanyCode.Value = ""
        txtCompanyName.Value = ""
        hidCompanyCode.Value = ""
        ' SearchPatient fills the patient labels and shows its own warnings. Here only the two
        ' amount labels are reset on failure.
        If Not SearchPatient() Then
            lblPevEstimate.InnerText = "0.00"
            lblCollectedAdv.InnerText = "0.00"
            Exit Sub
        End If
        If txtPatientID.Value.Trim.Length > 0 Then
            Dim pBll As New PatientBLL
            strPtNo = pBll.PatientNumberConvert(txtPatientID.Value.Trim())

            ' A patient already in the death register stops the load, and the client disables the
            ' Save button.
            If New IPAdmissionBLL().ChkDeathEntryDuplication(strPtNo) = "Y" Then
                RunScript("ShowError('Warning','Patient in death register Cannot enter'); $('#btnSave').attr('disabled', true);", True)
                Exit Sub
            End If

            Dim tempPAn As DataTable = Nothing
            Dim paBLL As New PAssessmentBLL
            tempPAn = paBLL.GetPreAssDetaisl(txtPatientID.Value.Trim(), "")
            ' Only the first returned row is shown. With no row, both amounts fall back to "0.00".
            If tempPAn.Rows.Count > 0 Then
                ' TriState.False turns off digit grouping, and decimalCount sets the number of
                ' decimals.
                lblPevEstimate.InnerText = FormatNumber(tempPAn.Rows(0)("PAN_ESTAMOUNT").ToString.Trim(), decimalCount, , , TriState.False)
                lblCollectedAdv.InnerText = FormatNumber(tempPAn.Rows(0)("PAN_TOBEADVCOLLECTED").ToString.Trim(), decimalCount, , , TriState.False)
            Else
                lblPevEstimate.InnerText = "0.00"
                lblCollectedAdv.InnerText = "0.00"
            End If

            Call LoadCompanyDetails(txtPatientID.Value.Trim)
            txtRoomCategory.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Resets the surgery, investigation, room, anaesthesia, theatre and surgery-charge labels. It
    ''' then rebinds the repeaters and the room grid, and reprices surgery and investigation through
    ''' btnRoomCalc_ServerClick.
    ''' </summary>
    Protected Sub btRoomDet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRoomDet.ServerClick
        Dim paBLL As New PAssessmentBLL
        Dim PAssDto As New PAssessmentDto
        Dim cri As New Criteria
        Try
            _genfun.CheckSession()
            lblSurgery.InnerText = ""
            lblInvestigation.InnerText = ""
            lblRoom.InnerText = FormatNumber(0, NumDigitsAfterDecimal:=2, GroupDigits:=TriState.False)
            LblAnesthesiaAmount.InnerText = FormatNumber(0, NumDigitsAfterDecimal:=2, GroupDigits:=TriState.False)
            lblThatreCharge.InnerText = FormatNumber(0, NumDigitsAfterDecimal:=2, GroupDigits:=TriState.False)
            lblSurgeryCharge.InnerText = FormatNumber(0, NumDigitsAfterDecimal:=2, GroupDigits:=TriState.False)
            ' A PAssNo in the query string points to an existing assessment. If it resolves,
            ' LoadRepeaterSetting runs before the room grid is bound. If it does not, the grid is
            ' bound and the repeaters are reset with mode "N".
            If Not (IsNothing(Request("PAssNo"))) Then
                cri.Add("AssessmentCode", "=", Request("PAssNo"), "")
                PAssDto = paBLL.GetPatientAssessment(cri)
                If Not (IsNothing(PAssDto)) Then
                    LoadRepeaterSetting()
                    Call BindRoomDet()
                Else
                    Call BindRoomDet()
                    BindRepeater("N"c)
                End If
            Else
                ' With no PAssNo, the mode passed to BindRepeater is "N" when surgery rows already
                ' exist and "F" when the surgery repeater is empty.
                If rptSurgery.Items.Count > 0 Then
                    BindRepeater("N"c)
                Else
                    BindRepeater("F"c)
                End If
                Call BindRoomDet()
            End If
            ' The handler is called directly rather than through a click. That handler does not
            ' read the sender argument.
            btnRoomCalc_ServerClick(vbNull, EventArgs.Empty)
            RunScript("ShowDate();", False)
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when exactly one path succeeds: a patient number is given, the patient is
    ''' not blocked, and a patient row is found. Along the way it fills the header labels, stores
    ''' the patient table in ViewState, and rebinds the insurance list.
    ''' </summary>
    Private Function SearchPatient(Optional ByVal _ptno As String = "") As Boolean
        Dim paBLL As New PAssessmentBLL
        Dim pBll As New PatientBLL
        Dim cri As New Criteria
        Dim dtPtType As New DataTable
        Try
            _genfun.CheckSession()
            cri.Clear()
            ' The typed ID is normalised by PatientNumberConvert. The result is written back to
            ' the server control and also pushed into the browser's input box, so both show the
            ' converted number.
            If txtPatientID.Value.Trim.Length > 0 Then
                Dim ptBLL As New PatientBLL
                txtPatientID.Value = ptBLL.PatientNumberConvert(txtPatientID.Value.Trim)
                RunScript("$('#txtPatientID').val('" & HttpUtility.JavaScriptStringEncode(txtPatientID.Value) & "');", False)
                cri.Add("PtNo", "=", txtPatientID.Value.Trim, "")
                SearchPatentStatus(txtPatientID.Value.Trim, "")
            End If
            ' The block check uses the text box value as it stands at this point, before any _ptno
            ' argument is applied below.
            If Not (CheckBlockPatient(txtPatientID.Value)) Then
                Return False
            End If
            ' A non-empty _ptno replaces the typed ID and adds a PtNo criterion of its own.
            If _ptno.Trim.Length > 0 Then
                Dim ptBLL As New PatientBLL
                txtPatientID.Value = ptBLL.PatientNumberConvert(_ptno)
                RunScript("$('#txtPatientID').val('" & HttpUtility.JavaScriptStringEncode(txtPatientID.Value) & "');", False)
                cri.Add("PtNo", "=", txtPatientID.Value.Trim, "")
                SearchPatentStatus(txtPatientID.Value.Trim, "")
            End If
            ' An empty criteria list means neither the text box nor _ptno supplied an ID.
            If cri.Count = 0 Then
                RunScript("ShowError('Warning','Please enter patient ID.');", True)
                txtPatientID.Focus()
                Return False
            End If
            dtPtType = pBll.RetrieveAsDt(cri, "", "")
            ' The patient table is kept in ViewState, so it stays available on later postbacks of
            ' this page.
            ViewState("lblPtType") = dtPtType
            If dtPtType.Rows.Count > 0 Then
                lblName.InnerText = dtPtType.Rows(0)("PTC_PTNAME").ToString
                lblAgeGender.InnerText = dtPtType.Rows(0)("PtAge").ToString & "/" & dtPtType.Rows(0)("PtGender").ToString
                lblGuardian.InnerText = paBLL.GetpatietGuardian(txtPatientID.Value.Trim)

                Dim strPtType As String = paBLL.GetPatientType(dtPtType.Rows(0)("PTCODE").ToString)
                lblPtTypel.Text = strPtType
                hidPtcType.Value = dtPtType.Rows(0)("PTCODE").ToString

                ' IIf evaluates both of its arguments. When the IP number is not DBNull,
                ' GetPatientIPNo is therefore called twice. A DBNull result shows as an empty IP
                ' number.
                Dim _ipno = IIf(Not (IsDBNull(paBLL.GetPatientIPNo(txtPatientID.Value.Trim(), Session("HoCode")))), paBLL.GetPatientIPNo(txtPatientID.Value.Trim(), Session("HoCode")), "")
                lblIpNo.Text = _ipno
            End If
            If dtPtType.Rows.Count = 0 Then
                lblName.InnerText = ""
                lblAgeGender.InnerText = ""
                lblGuardian.InnerText = ""
                lblPtTypel.Text = ""
                lblIpNo.Text = ""
                RunScript("ShowError('Warning','No patient found in given patient ID.');", True)
                RunScript("$('#txtPatientID').val('');", False)
                RunScript("$('#txtPatientID').focus();", False)
                txtPatientID.Focus()
                Return False
            End If
            '----------- Preadmission Confirmation screen ---------------'
            If Request("Mode") <> "E" Then
                ' Outside edit mode ("E"), this looks for an assessment added today for the same
                ' patient. The ID has its quotes doubled, and today's date is written as invariant
                ' dd/MM/yyyy to match the to_date mask. A match asks the user to confirm on the
                ' client.
                dtPtType = paBLL.GetPatientAssessmentView(" AND A.PT_NO ='" & Replace(txtPatientID.Value.Trim, "'", "''") & "' AND Trim(A.PAD_ADDDATE)=to_date('" & Today.Date.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "','dd/MM/yyyy')  ")
                If dtPtType.Rows.Count > 0 Then
                    RunScript("PatientConformation();", True)
                End If
            End If
            '------------------------------------------------------------'
            BindInsurance()
            Return True
        Catch ex As System.Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to search patient.');", True)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds the insurance table HTML for the patient into divDIsplay. Each row carries a hidden
    ''' input holding INS_SLNO for the client-side row selection. Returns False after logging and
    ''' warning on any error.
    ''' </summary>
    Private Function BindInsurance() As Boolean
        Dim _patientBLL As New PatientBLL
        Dim paBLL As New PAssessmentBLL
        Dim _strPtNo = _patientBLL.PatientNumberConvert(txtPatientID.Value.Trim)
        Dim dtInsurance As New DataTable

        Dim strHtml As String
        Try
            _genfun.CheckSession()
            ' The extra condition keeps only policies whose IND_PTO date is today or later.
            dtInsurance = paBLL.GetInsurenceDetails(_strPtNo, Session("HoCode"), " PATINSURANCE.IND_PTO >= SYSDATE ")
            If Not (IsNothing(dtInsurance)) AndAlso dtInsurance.Rows.Count > 0 Then
                strHtml = "<table id='tblIns' class='CommonTable' cellpadding='0' cellspacing='0' style='width:100%;colour:black; border:none;'>"
                strHtml &= "<tr  > <th  > "
                strHtml &= "<span>Insurance</span>"
                strHtml &= "</th>"
                strHtml &= "<th  >"
                strHtml &= "<span>Policy</span>"
                strHtml &= "</th>"
                strHtml &= "<th  >"
                strHtml &= "<span>Policy/Card No</span>"
                strHtml &= "</th>"
                strHtml &= "<th >"
                strHtml &= "<span>Scheme</span></th>"
                strHtml &= "<th>"
                strHtml &= "<span>Expiry Date</span>"
                strHtml &= "</th></tr>"
                ' Each row reuses the id 'hidInsNo' for its hidden input, so client code has to
                ' locate the value relative to the clicked row.
                For i = 0 To dtInsurance.Rows.Count - 1
                    strHtml &= "<tr title='Click on  the row to select insurance' >"
                    strHtml = strHtml & "<td  style='white-space: initial;'>" & dtInsurance.Rows(i)("INC_DESC") & " <input type='hidden' id='hidInsNo' value='" & dtInsurance.Rows(i)("INS_SLNO") & "'/> </td>"
                    strHtml = strHtml & "<td style='white-space: initial;'>" & dtInsurance.Rows(i)("POC_NAME") & "</td>"
                    strHtml = strHtml & "<td>" & dtInsurance.Rows(i)("INS_POLICYNO") & "</td>"
                    strHtml = strHtml & "<td>" & dtInsurance.Rows(i)("scc_desc") & "</td>"
                    strHtml = strHtml & "<td>" & dtInsurance.Rows(i)("IND_PTO") & "</td>"
                    strHtml &= "</tr>"
                Next
                strHtml &= "</table>"
            Else
                ' With no current policy, a "not found" message takes the place of the table.
                strHtml = "<div style='margin-top:10px' class='cssNoContent'>Insurance Details Not Found.</div>"
            End If

            divDIsplay.InnerHtml = strHtml
            Return True
        Catch ex As Exception
            Dim _genfun As New GenFunction

            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

            RunScript("ShowError('Warning','Failed to bind insurances');", False)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Binds the room grid from the rates for the selected room category (hidRooCatCode) and scheme
    ''' (hidSchemeCode). It then sets lblRoom to the sum of rate × days and refreshes the grand
    ''' total.
    ''' </summary>
    Private Function BindRoomDet() As Boolean
        Dim _genfun As New GenFunction
        Dim paBLL As New PAssessmentBLL
        Dim dtRoom As DataTable
        Dim tempDtRoom As DataTable
        tempDtRoom = New DataTable
        Try
            _genfun.CheckSession()
            dtRoom = paBLL.GetRoomDet("", hidRooCatCode.Value, hidSchemeCode.Value.Trim(), Session("HoCode"))
            Dim dr As DataRow
            tempDtRoom.Columns.Add("AssessmentRoomDet")
            tempDtRoom.Columns.Add("AssessmentRoomCode")
            tempDtRoom.Columns.Add("AssessmentRoomDays")
            tempDtRoom.Columns.Add("AssessmentRoomRate")
            If Not (IsNothing(dtRoom)) AndAlso dtRoom.Rows.Count > 0 Then
                For Each r In dtRoom.Rows
                    dr = tempDtRoom.NewRow
                    ' CDbl makes a blank or non-numeric rate throw. The catch then logs it, warns,
                    ' and returns False before the grid is bound.
                    dr("AssessmentRoomRate") = CDbl(r("AssessmentRoomRate").ToString().Trim())
                    dr("AssessmentRoomDet") = r("AssessmentRoomDet").ToString().Trim()
                    dr("AssessmentRoomCode") = r("AssessmentRoomCode").ToString().Trim()
                    dr("AssessmentRoomDays") = r("AssessmentRoomDays").ToString().Trim()

                    tempDtRoom.Rows.Add(dr)
                    tempDtRoom.AcceptChanges()
                Next
            End If
            rptRoomDet.DataSource = tempDtRoom
            rptRoomDet.DataBind()
            lblRoom.InnerText = "0.00"
            ' Rate 1500 × 2 days plus rate 800 × 1 day gives 3800, shown as "3800.00". The running
            ' total is re-read with Val on each pass, which is why the label holds an ungrouped
            ' number.
            For i = 0 To tempDtRoom.Rows.Count - 1
                '-----------------------RFC-8010------19/10/2015-----------------------------'
                lblRoom.InnerText = Val(lblRoom.InnerText.Trim) + (Val(tempDtRoom.Rows(i)("AssessmentRoomRate").ToString().Trim) * Val(tempDtRoom.Rows(i)("AssessmentRoomDays").ToString().Trim))
                '------------------------------------------------------------------------------'
            Next
            lblRoom.InnerText = FormatNumber(Val(lblRoom.InnerText.Trim), NumDigitsAfterDecimal:=2, GroupDigits:=TriState.False)
            ' total() reads lblRoom, so it has to run after the room sum is written.
            Call total()
            Return True
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to bind room details');", False)
            Return False
        End Try
    End Function


    Protected Sub btTotal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btTotal.ServerClick
        _genfun.CheckSession()
        Call total()
    End Sub

    Protected Sub btnView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnView.Click
        _genfun.CheckSession()
        Response.Redirect("PendingAssessment.aspx?Pt_No=&IpNo=&DoCode=&AdmitDate=")
    End Sub

    ''' <summary>
    ''' Recomputes lblTotal from implants, disposables, surgery, investigation, room, investigation
    ''' charges and medication/other charges. Val reads each leading number and treats blanks as 0.
    ''' For example, 2000 + 500 + 10000 + 0 + 3800 + 1200 + 300 = 17800. Errors return False with no
    ''' log and no message.
    ''' </summary>
    Private Function total() As Boolean
        Try
            ' Implants and disposables are echoed into their labels first, because the sum below
            ' reads the labels, not the text boxes.
            lblImplant.InnerText = FormatNumber(Val(txtCostImplants.Value.Trim), decimalCount, , , TriState.False)
            lblDisposables.InnerText = FormatNumber(Val(txtDisposableCost.Value.Trim), decimalCount, , , TriState.False)
            '-----------------------RFC-7354-14/10/2015-----------------------------'
            lblTotal.InnerText = Val(lblImplant.InnerText.Trim) + Val(lblDisposables.InnerText.Trim) + Val(lblSurgery.InnerText.Trim) + Val(lblInvestigation.InnerText.Trim) + Val(lblRoom.InnerText.Trim) + Val(txtInvestigationCharges.Value.Trim) + Val(txtMedicationAndOtherCharges.Value.Trim)
            '----------------------------------------------------------------------'
            lblTotal.InnerText = FormatNumber(Val(lblTotal.InnerText.Trim), decimalCount, , , TriState.False)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected Sub btRoomTotal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRoomTotal.ServerClick
        _genfun.CheckSession()
        Call ShowRoomTotal()
    End Sub

    ''' <summary>
    ''' Same room sum as in BindRoomDet, but taken from the rows GetRoomDet() returns. The sum is
    ''' written to lblRoom before total() runs.
    ''' </summary>
    Private Function ShowRoomTotal() As Boolean
        Dim dtRoom As DataTable
        Try
            dtRoom = GetRoomDet()
            lblRoom.InnerText = "0.00"
            For i = 0 To dtRoom.Rows.Count - 1
                lblRoom.InnerText = Val(lblRoom.InnerText.Trim) + (Val(dtRoom.Rows(i)("AssessmentRoomDays").ToString().Trim()) * Val(dtRoom.Rows(i)("AssessmentRoomRate")))
            Next
            lblRoom.InnerText = FormatNumber(Val(lblRoom.InnerText.Trim), NumDigitsAfterDecimal:=2, GroupDigits:=TriState.False)
            Call total()
            Return True
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to calculate room total.');", True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does nothing except check the session when the reason dropdown loads.
    ''' </summary>
    Protected Sub dpAssessmentReason1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles dpAssessmentReason1.Load
        _genfun.CheckSession()

    End Sub

    Protected Sub btnViewSchedule_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewSchedule.ServerClick
        _genfun.CheckSession()
        ' Opens the doctor schedule page for the typed patient ID as it stands, without number
        ' conversion.
        Response.Redirect("DoctorAssessment.aspx?pt_no=" & txtPatientID.Value.Trim & "")
    End Sub

    ''' <summary>
    ''' Asks the business layer for the bill-history URL for the session's hospital. A client
    ''' function then loads it. With no patient ID it warns through GenFunction.RunScript instead.
    ''' </summary>
    Protected Sub btnPatientBillsHistory_Click(sender As Object, e As EventArgs) Handles btnPatientBillsHistory.Click
        Dim paBLL As New PAssessmentBLL
        Dim objGenFun As New GenFunction
        Dim urlQueryStr As String = ""
        Dim pathStr As String = ""
        Dim pBll As New PatientBLL
        _genfun.CheckSession()
        If txtPatientID.Value.Trim.Length > 0 Then
            pathStr = pBll.PatientNumberConvert(txtPatientID.Value.Trim())
            urlQueryStr = paBLL.GetBillHistoryUrl(Session("HoCode"))
            RunScript("PatientBillHistoryLoad('" & urlQueryStr.Trim & "');", False)

        Else
            objGenFun.RunScript(Me, "ShowError('Warning', 'Please enter patient ID');", True)
            txtPatientID.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Load insurance 
    ''' </summary>
    Protected Sub btnLoadInsTemp_Click(sender As Object, e As EventArgs) Handles btnLoadInsTemp.Click
        Dim _patientBLL As New PatientBLL
        Dim paBLL As New PAssessmentBLL
        Dim dtInsurance As New DataTable
        Dim _strPtNo = _patientBLL.PatientNumberConvert(txtPatientID.Value.Trim)
        Dim _strInsNo = hidInsCode.Value.Trim
        Try
            _genfun.CheckSession()
            ' The serial has its quotes doubled before it is placed inside the quoted filter.
            dtInsurance = paBLL.GetInsurenceDetails(_strPtNo, Session("HoCode"), " INS_SLNO='" & Replace(_strInsNo.Trim, "'", "''") & "'")
            If Not (IsNothing(dtInsurance)) AndAlso dtInsurance.Rows.Count > 0 Then
                txtInsCompany.Value = dtInsurance.Rows(0)("INC_DESC").ToString.Trim
                txtpolicy.Value = dtInsurance.Rows(0)("POC_NAME").ToString.Trim
                txtPolicyNo.Value = dtInsurance.Rows(0)("INS_POLICYNO").ToString.Trim
                txtScheme.Value = dtInsurance.Rows(0)("scc_desc").ToString.Trim
                hidInsCompany.Value = dtInsurance.Rows(0)("IN_CODE").ToString.Trim
                txtTPA.Value = dtInsurance.Rows(0)("TPA_NAME").ToString.Trim
                ' TPA_NAME goes into both the TPA box and the insurance TPA box.
                txtTPAINs.Value = dtInsurance.Rows(0)("TPA_NAME").ToString.Trim
                hidTPACode.Value = dtInsurance.Rows(0)("TP_CODE").ToString.Trim
                ' hidSchemeCode set here becomes the scheme used by the later GetRoomDet rate
                ' lookups for the room grid.
                hidSchemeCode.Value = dtInsurance.Rows(0)("SC_CODE").ToString.Trim
                txtScheme.Disabled = False
            End If

        Catch ex As Exception
            Dim _genfun As New GenFunction
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to load insurance');", False)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates surgery, investigation and room charges in that order, stopping at the first
    ''' step that returns False. A room category has to be chosen first, because every rate lookup
    ''' depends on it.
    ''' </summary>
    Protected Sub btnReClculate_ServerClick(sender As Object, e As EventArgs) Handles btnReClculate.ServerClick
        Try
            _genfun.CheckSession()
            If (hidRooCatCode.Value.Trim.Length <= 0) Then
                RunScript("ShowError('Warning','Please select any room category');", False)
                txtRoomCategory.Focus()

                Exit Sub
            End If

            If Not (ReCalculateSurgery()) Then
                Exit Sub
            End If

            '--------------Investigation-------------------'
            If Not (ReCalculateInvestigation()) Then
                Exit Sub
            End If

            '--------------Rooms------------------'
            If Not (ReCalculateRooms()) Then
                Exit Sub
            End If
            ' Copying the scheme into hidSchCode only after all three steps succeed means the
            ' all-rooms calculation and the surgery and theatre rates use the scheme that was last
            ' fully recalculated.
            hidSchCode.Value = hidSchemeCode.Value.Trim()
            ' Once recalculated, the insurance button is disabled on the client, so the scheme
            ' cannot be changed without starting again.
            RunScript("$('#btnInsurence').attr('disabled','disabled');", False)
            RunScript("$(this).attr('data-calculate','Y');", False)
            chkCash.Focus()
            RunScript("ShowError('Info','Recalculated ');", True)
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
