' Sets up the patient assessment page on load. Query-string switches hide or reshape client-side
' controls, and the hospital's decimal setting is loaded for formatting amounts. On the first
' request, the page prefills the doctor, room category, patient and assessment details passed in
' the query string. Client-side changes are jQuery snippets passed to RunScript. When PAssNo
' carries an assessment number, the saved assessment is loaded and the previous estimate and
' advance are shown; otherwise BindContent resets the header with today's date and locked
' insurance fields. Helpers read company details, read a configuration switch that chooses the
' organisation textbox, and clear the repeaters by binding empty lists.
#Region "NameSpace"

Imports System.Data
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Globalization

#End Region

Partial Public Class PAssessment_Assessment
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region "Strongly Typed Properties"

    ''' <summary>
    ''' CType throws InvalidCastException if the context profile is not a DefaultProfile.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
#End Region
#Region "Page Load"

    ''' <summary>
    ''' Runs on every request, postbacks included: the Flag, hospital and Cmodule steps repeat each
    ''' time, while the query-string prefills run only on the first request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Any non-empty Flag hides the second tab and most action buttons and shows Close;
        ' btnViewSchedule gets a show and later a hide, with the hide sent last.
        If Not IsNothing(Request("Flag")) Then
            If Request("Flag").Trim.Length > 0 Then
                _genfun.RunScript(Me, "$('#liTab2').hide();", True)
                RunScript("$('#tab-2').hide();", True)
                RunScript("$('#btnBillsAssessment').hide();", True)
                RunScript("$('#btnBedStatus').hide();", True)
                RunScript("$('#btnPatientBillsHistory').hide();", True)
                RunScript("$('#btnView').hide();", True)
                RunScript("$('#btnPrint').hide();", True)
                RunScript("$('#btnClose').show();", True)
                RunScript("$('#btnViewSchedule').show();", True)
                RunScript("$('#btnCalculateAll').hide();", True)
                RunScript("$('#btnPrint').hide();", True)
                RunScript("$('#Divprintall').hide();", True)
                RunScript("$('#BtnCoverLetter').hide();", True)
                RunScript("$('#DivRightCloseButton').hide();$('#btnViewSchedule').hide();", True)
                RunScript("$('#btnAssHistory').hide();", True)
                RunScript("$('#btnPreHistory').hide();", True)
                RunScript("$('#BtnPrevAproxCalculations').hide();", True)
            End If
        End If
        ' Takes the first hospital row matching _criteria, so at least one row must match.
        _HospitalDto = _HospitalBll.Retrieve(_criteria)(0)
        ' The hospital's decimal places drive FormatNumber below and are copied to hidDecimal for
        ' client-side use. With 2, a stored 1500 shows as "1500.00", without digit grouping, so that
        ' the labels read back with Val keep their value.
        decimalCount = Convert.ToDecimal(_HospitalDto.HospitalDecimal)
        hidDecimal.Value = decimalCount
        ' Cmodule "WE" hides the rate columns and widens the adjustment columns; this is resent on
        ' postbacks so the layout holds.
        If Request("Cmodule") = "WE" Then
            RunScript("$('.clsHideRates').hide();", True)
            RunScript("$('.clsSIAdjust').css('width', '12%');", True)
            RunScript("$('.clsInvgstAdjust').css('width', '83%');", True)
            RunScript("$('.clsAlign').css('width', '2%');", True)
            RunScript("$('.clsAlignRateField').css('display', 'none');", True)
        End If

        If Not IsPostBack Then
            If Not IsNothing(Request("DoCode")) Then
                Dim doccode As String = Request("DoCode")
                If doccode.Trim.Length > 0 Then
                    Dim DtDocName As New DataTable

                    Dim CriteriaDoc As New Criteria
                    CriteriaDoc.Add("DoCode", "=", doccode.Trim, "")
                    ' The doctor lookup is scoped to the hospital code held in session; if no row
                    ' matches, the doctor fields keep their existing values.
                    DtDocName = New DoctorBLL().GetMultiHospitalDoctors(CriteriaDoc, Session("HoCode"))
                    If DtDocName.Rows.Count > 0 Then
                        txtDoctor.Value = DtDocName.Rows(0)("DocName")
                        hidDoctorCode.Value = doccode.Trim
                    End If

                End If
            End If

            If Not IsNothing(Request("RomCat")) Then
                If Request("RomCat").Trim.Length > 0 Then
                    txtRoomCategory.Value = Request("RomCatName")
                    hidRooCatCode.Value = Request("RomCat")
                    ' Clicking btRoomDet in the browser loads the room details for the passed
                    ' category.
                    RunScript("$('#btRoomDet').click();", True)
                End If
            End If

            ' First-load defaults: cash payer selected, no assessment reason chosen, and admission
            ' serial and room rate cleared.
            chkCash.Checked = True
            chkSchem.Checked = False
            hidAdmnSlno.Value = ""
            dpAssessmentReason1.SelectedIndex = -1
            hidRoomRate.Value = ""

            Dim objGenfun As New GenFunction
            Dim Flag As String = ""
            Dim pt As String = ""
            hidIpNo.Value = ""
            txtPatientID.Disabled = False
            'Flag is passed to know from which page the control has come and to hide or show 
            'the save and proceed button in assessment page & bill assessment page. In 
            'admision adit page or Reception page show the save and proceed button 
            'and in assessment screen hide the save and proceed button

            Flag = Request("Flag")
            ' A passed patient number locks the patient ID box and runs SearchPatient before
            ' PAssNo is handled, so LoadPatientAssessment and GetPreAssDetaisl below read the
            ' filled txtPatientID.
            If Not IsNothing(Request("pt_no")) Then
                If Request("pt_no").Trim.Length > 0 Then
                    RunScript("enabletab();", True)
                    txtPatientID.Disabled = True
                    pt = Request("pt_no").Trim
                    SearchPatient(pt)
                End If
            End If

            objGenfun.CheckSession()
            hidMode.Value = Request("Mode")

            Flag = Request("Flag")
            'When Request for Print has come from Reception page
            If Not IsNothing(Request("PAssNo")) Then
                If Request("PAssNo").Trim.Length > 0 Then
                    lblAssessmentNo.InnerText = Request("PAssNo").Trim
                    LoadPatientAssessment("")

                    Dim Pre_Est As New PAssessmentBLL
                    Dim dt_PreEst_Det As New DataTable
                    ' The previous estimate is looked up by patient ID and assessment number; when
                    ' no row exists both labels fall back to zero.
                    dt_PreEst_Det = Pre_Est.GetPreAssDetaisl(txtPatientID.Value.Trim, lblAssessmentNo.InnerText.Trim)
                    If dt_PreEst_Det.Rows.Count > 0 Then
                        lblPevEstimate.InnerText = FormatNumber(dt_PreEst_Det.Rows(0)("PAN_ESTAMOUNT").ToString.Trim, decimalCount, , , TriState.False)
                        lblCollectedAdv.InnerText = FormatNumber(dt_PreEst_Det.Rows(0)("PAN_TOBEADVCOLLECTED").ToString.Trim, decimalCount, , , TriState.False)
                    Else
                        lblPevEstimate.InnerText = "0.00"
                        lblCollectedAdv.InnerText = "0.00"
                    End If

                Else
                    ' A blank PAssNo and a missing PAssNo both end in BindContent, but only the
                    ' missing case also focuses the patient ID box.
                    BindContent()
                End If
            Else
                If hidMode.Value = "E" Then
                    btnPrint.Visible = True
                Else
                    btnPrint.Visible = True
                End If
                BindContent()
                txtPatientID.Focus()
            End If


            BindInsurance()

        End If
        ' enabletab is resent on every request once a patient ID is present, including postbacks,
        ' so the tabs stay enabled.
        If txtPatientID.Value.Trim.Length > 0 Then
            RunScript("enabletab();", True)
        End If

        If Not IsPostBack Then
            If Not IsNothing(Request("NewAss")) Then
                ' NewAss "N" or "L" starts a fresh assessment dated now and clears the final and
                ' completed flags, overriding the date set by BindContent or by the loaded
                ' assessment.
                If Request("NewAss") = "N" Or Request("NewAss") = "L" Then
                    lblAssmentDate.InnerText = System.DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    ChkFinalAssessment.Checked = False
                    chkAssesmentCompleted.Checked = False
                End If
            End If

            ' An assessment number, whether from PAssNo or from LoadPatientAssessment, enables
            ' Calculate All and Print.
            If lblAssessmentNo.InnerText.Trim.Length > 0 Then
                btnCalculateAll.Disabled = False
                btnPrint.Visible = True
            End If

            ' The function returns the text "True" or "False", which VB converts to Boolean for
            ' this comparison.
            If GetAssessmentOrganisationAsText() = True Then
                txtOrganisation.Visible = False
                txtRelativeOrg.Visible = True
            Else
                txtOrganisation.Visible = True
                txtRelativeOrg.Visible = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills the hidden company fields from the patient's first company row and blanks both when no
    ''' row is found; on an exception it logs the method name and request URL and leaves the fields
    ''' unchanged.
    ''' </summary>
    Private Sub LoadCompanyDetails(ByVal ptNo As String)
        Dim objAssBll As New PAssessmentBLL
        Try
            Dim dtTempCo As DataTable = objAssBll.GetPatientCompanyDetails(ptNo)
            If Not IsNothing(dtTempCo) AndAlso dtTempCo.Rows.Count > 0 Then
                Me.hdnCompanyName.Value = dtTempCo.Rows(0).Item("CUC_NAME")
                Me.hdnCompanyCode.Value = dtTempCo.Rows(0).Item("CU_CODE")
            Else
                Me.hdnCompanyName.Value = ""
                Me.hdnCompanyCode.Value = ""
            End If
        Catch ex As Exception
            Dim _genfun = New GenFunction
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Val of the setting must equal 1 for a "True" result, so "1" or "1.0" count and any other
    ''' number or text gives "False"; a missing key makes ToString throw, which lands in the catch.
    ''' </summary>
    Function GetAssessmentOrganisationAsText() As String

        Dim AssmtOrgasTxt As String
        Try
            AssmtOrgasTxt = IIf(Val(System.Configuration.ConfigurationManager.AppSettings("AssessmentOrganisationAsText").ToString) = 1, True, False)
        Catch ex As Exception
            AssmtOrgasTxt = False
        End Try
        Return AssmtOrgasTxt
    End Function

    ''' <summary>
    ''' Sets the assessment date to today and disables the insurance company, TPA, company name,
    ''' approved amount, approved days and letter number fields.
    ''' </summary>
    Protected Sub BindContent()

        lblAssmentDate.InnerText = Today.Date.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)


        txtInsCompany.Disabled = True
        txtTPA.Disabled = True
        txtCompanyName.Disabled = True
        txtAppAmount.Disabled = True
        txtAppDays.Disabled = True
        txtLetterNo.Disabled = True

    End Sub


    ''' <summary>
    ''' Clears the grids by binding empty lists; the surgery repeater is cleared only when First is
    ''' "F", while the investigation and room repeaters are always cleared.
    ''' </summary>
    Protected Sub BindRepeater(Optional ByVal First As Char = "N"c)
        '---Surgery Repeater Control
        If First = "F" Then
            Dim lstPAssSurgery As New List(Of AssessmentSurgeryDto)
            rptSurgery.DataSource = lstPAssSurgery
            rptSurgery.DataBind()

        End If
        '----Investigation Repeater Control
        Dim lstPAssInvest As New List(Of AssessmentInvestigationDto)
        rptInvestigation.DataSource = lstPAssInvest
        rptInvestigation.DataBind()

        '----Rooms Repeater Control
        Dim lstAssRoom As New List(Of AssessmentRoomsDto)
        rptRoomDet.DataSource = lstAssRoom
        rptRoomDet.DataBind()

    End Sub

#End Region

End Class
