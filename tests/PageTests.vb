Imports Xunit

''' <summary>Each action of the page, through the running site as a browser drives it.</summary>
Public Class PageTests

    ''' <summary>
    ''' Turns alternating name and value arguments into form fields. The count must be even, and a
    ''' repeated name keeps its last value.
    ''' </summary>
    Private Shared Function Fields(ByVal ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            result(pairs(i)) = pairs(i + 1)
        Next
        Return result
    End Function

    ''' <summary>Signs in, opens a new assessment for the doctor and finds the patient.</summary>
    Private Shared Function WithPatient(ByVal ptNo As String) As Browser
        Dim b As New Browser()
        b.Open("Assessment.aspx?DoCode=TD01")
        ' The second argument names the button that submits the form, as if it were clicked.
        b.Post(Fields("txtPatientID", ptNo), "btPatient")
        Return b
    End Function

    ''' <summary>A patient with room category TRC1 loaded, as a pick in the room box does.</summary>
    Private Shared Function WithRooms(ByVal ptNo As String) As Browser
        Dim b As Browser = WithPatient(ptNo)
        ' eventTarget posts back as a control's script does, not as a button click. The room box
        ' fields together with btRoomDet load TRC1's room details.
        b.Post(Fields("hidRooCatCode", "TRC1", "txtRoomCategory", "Test Ward"), eventTarget:="btRoomDet")
        Return b
    End Function

    <Fact>
    Public Sub OpenNewAssessment()
        Dim b As New Browser()
        b.Open("Assessment.aspx?DoCode=TD01")
        ' The doctor comes from the DoCode query value, and the assessment date is today in
        ' dd/MM/yyyy.
        Assert.Equal("Test Doctor One", b.Value("txtDoctor"))
        Assert.Equal("TD01", b.Value("hidDoctorCode"))
        Assert.Equal(Date.Today.ToString("dd/MM/yyyy"), b.Text("lblAssmentDate"))
        ' An unknown doctor code leaves no value in the doctor box.
        b.Open("Assessment.aspx?DoCode=NOSUCH")
        Assert.Null(b.Value("txtDoctor"))
        ' A Browser given Nothing is not signed in, so the page redirects to sign-in with the page
        ' path as ReturnUrl.
        Dim anonymous As New Browser(Nothing)
        anonymous.Open("Assessment.aspx?DoCode=TD01")
        Assert.StartsWith("/SignIn.aspx?ReturnUrl=/PAssessment/Assessment.aspx?DoCode=TD01", anonymous.Location)
    End Sub

    <Fact>
    Public Sub OpenWithPatientRoomCategoryAndFlag()
        Dim b As New Browser()
        ' Query values preset the page: the lower-case pt_no is still found, and the room
        ' category, Flag=New, Cmodule and an IP number are passed in.
        b.Open("Assessment.aspx?DoCode=TD01&pt_no=tp000001&RomCat=TRC1&RomCatName=Test%20Ward&Flag=New&Cmodule=WE&IpNo=TIP09")
        Assert.Equal("Test Plain", b.Text("lblName"))
        ' Once the patient comes from the query, the patient box is disabled.
        Assert.Matches("<input[^>]*id=""txtPatientID""[^>]*disabled=""disabled""", b.Html)
        Assert.Equal("TRC1", b.Value("hidRooCatCode"))
        ' Startup scripts press the room button to load rooms, and they hide the second tab and
        ' the rate columns.
        Assert.Contains("$('#btRoomDet').click();", b.Scripts())
        Assert.Contains("$('#liTab2').hide();", b.Scripts())
        Assert.Contains("$('.clsHideRates').hide();", b.Scripts())
        ' With Flag=New the estimate is not asked for.
        b.Post(Fields("hidAdmissReasonCode", "TR1", "txtEstimatedAmt", "", "txtAdmissionDate", "22/12/2026"), "btnTempSave")
        ' The redirect carries pt_no, Cmodule and DoCode, but leaves IpNo and AdmitDate empty.
        Assert.Equal("/PAssessment/DoctorAssessment.aspx?pt_no=TP000001&Cmodule=WE&IpNo=&DoCode=TD01&AdmitDate=&DataMode=SaveProcess", b.Location)
        ' The patient has no admission of its own, so the IP number the page was opened with is stored.
        Assert.Equal(1L, TestData.Scalar("SELECT COUNT(*) FROM PATASSESSMENT WHERE PT_NO = 'TP000001' AND IP_NO = 'TIP09'"))
    End Sub

    <Fact>
    Public Sub FindPatient()
        Dim b As Browser = WithPatient("tp000001")
        Assert.Equal("TP000001", b.Value("txtPatientID"))
        Assert.Equal("Test Plain", b.Text("lblName"))
        ' Age and gender are shown together, as "40/M".
        Assert.Equal("40/M", b.Text("lblAgeGender"))
        Assert.Equal("Test General", b.Text("lblPtTypel"))
        ' A patient with no IP number is offered Admission. TP000002, admitted as TIP01, is
        ' offered Room Change instead.
        Assert.Contains("<option value=""AD"">Admission</option>", b.Html)
        b.Post(Fields("txtPatientID", "TP000002"), "btPatient")
        Assert.Equal("TIP01", b.Text("lblIpNo"))
        Assert.Contains("<option value=""RC"">Room Change</option>", b.Html)
    End Sub

    <Fact>
    Public Sub FindPatientMistakes()
        Dim b As New Browser()
        b.Open("Assessment.aspx")
        ' Each mistake shows an alert script and loads no patient. A blocked patient gets its
        ' block message and the name stays blank.
        b.Post(Fields("txtPatientID", ""), "btPatient")
        Assert.Contains("Please enter patient ID.", b.Scripts())
        b.Post(Fields("txtPatientID", "TP999999"), "btPatient")
        Assert.Contains("No patient found in given patient ID.", b.Scripts())
        b.Post(Fields("txtPatientID", "TP000003"), "btPatient")
        Assert.Contains("Test block message", b.Scripts())
        Assert.Equal("", b.Text("lblName"))
        b.Post(Fields("txtPatientID", "TP000004"), "btPatient")
        Assert.Contains("Patient in death register Cannot enter", b.Scripts())
    End Sub

    <Fact>
    Public Sub LoadRoomCategoryRooms()
        Dim b As Browser = WithRooms("TP000001")
        ' 2400 = 2 days x 1000 for TRD1 + 2 days x 200 for TRD2 at general rates. Nothing else is
        ' added yet, so the total equals the rooms.
        Assert.Equal("2400.00", b.Text("lblRoom"))
        Assert.Equal("2400.00", b.Text("lblTotal"))
        ' Repeater rows are named ctl01, ctl02 and so on in order, so lblRoomDet_1 is the second
        ' row's label.
        Assert.Equal("2", b.Value("rptRoomDet$ctl01$txtDays"))
        Assert.Equal("Test nursing", b.Text("rptRoomDet_ctl02_lblRoomDet_1"))
    End Sub

    ''' <summary>
    ''' With no surgery rows the footer is repeater item ctl01. After one row is added it becomes
    ''' ctl02, as AddSurgeryMistakes uses.
    ''' </summary>
    Private Const SurgeryFooter As String = "rptSurgery$ctl01$"

    ''' <summary>The surgery footer filled as the lookup boxes fill it: TS01 in TRC1 with TA1, surgeon TD02.</summary>
    Private Shared Function SurgeryRow(ByVal footer As String, ByVal expectedDate As String) As Dictionary(Of String, String)
        ' The amounts agree: balance 10000 + theatre 2000 + anaesthesia 3000 = total 15000.
        Return Fields(footer & "txtExpDate", expectedDate, footer & "txtSurgery", "Test Surgery A(Test Ward) ", footer & "hidSurgery", "TS01",
                      footer & "hiRoomCatCode", "TRC1", footer & "txtDocName", "Test Surgeon Two", footer & "HidDocName", "Test Surgeon Two",
                      footer & "HidDocCode", "TD02", footer & "txtAnesthesia", "Test General", footer & "hidAnesthesia", "TA1",
                      footer & "hidAnesthesiaAmt", "3000", footer & "hidThaterCharge", "2000", footer & "hidBalenceAmount", "10000",
                      footer & "txtTotalAmt", "15000")
    End Function

    <Fact>
    Public Sub AddAndRemoveSurgery()
        Dim b As Browser = WithRooms("TP000001")
        b.Post(SurgeryRow(SurgeryFooter, "20/12/2026"), SurgeryFooter & "imgAdd")
        ' Total 17400 = surgery 15000 + rooms 2400. The anaesthesia 3000 is shown separately but
        ' is already inside the 15000, so it is not added twice.
        Assert.Equal("15000.00", b.Text("lblSurgery"))
        Assert.Equal("3000.00", b.Text("LblAnesthesiaAmount"))
        Assert.Equal("17400.00", b.Text("lblTotal"))
        Assert.Equal("20/12/2026", b.Text("rptSurgery_ctl01_lblExpDate_0"))
        ' Nothing sends no extra fields. Deleting row ctl01 empties the surgeries, and the total
        ' falls back to the rooms' 2400.
        b.Post(Nothing, "rptSurgery$ctl01$imgDelete")
        Assert.Equal("0.00", b.Text("lblSurgery"))
        Assert.Equal("2400.00", b.Text("lblTotal"))
    End Sub

    <Fact>
    Public Sub AddSurgeryMistakes()
        Dim b As Browser = WithRooms("TP000001")
        ' Each missing part is refused with its own message, and no row is added.
        b.Post(SurgeryRow(SurgeryFooter, ""), SurgeryFooter & "imgAdd")
        Assert.Contains("Enter expected date.", b.Scripts())
        Dim noSurgeon As Dictionary(Of String, String) = SurgeryRow(SurgeryFooter, "20/12/2026")
        noSurgeon(SurgeryFooter & "HidDocCode") = ""
        b.Post(noSurgeon, SurgeryFooter & "imgAdd")
        Assert.Contains("Enter surgeon", b.Scripts())
        ' Only an empty hidSurgery is sent.
        b.Post(Fields(SurgeryFooter & "hidSurgery", ""), SurgeryFooter & "imgAdd")
        Assert.Contains("Enter surgery.", b.Scripts())
        b.Post(SurgeryRow(SurgeryFooter, "20/12/2026"), SurgeryFooter & "imgAdd")
        ' TS01 again as the second row, on the new footer ctl02, is refused even with another
        ' date. The surgery sum stays at the single row's 15000.
        b.Post(SurgeryRow("rptSurgery$ctl02$", "21/12/2026"), "rptSurgery$ctl02$imgAdd")
        Assert.Contains("Surgery already added.", b.Scripts())
        Assert.Equal("15000.00", b.Text("lblSurgery"))
    End Sub

    <Fact>
    Public Sub AddAndRemoveInvestigation()
        Dim b As Browser = WithRooms("TP000001")
        Dim footer As String = "rptInvestigation$ctl01$"
        b.Post(Fields(footer & "txtInvestigation", "Test Blood Panel", footer & "hidInvestigation", "TI1", footer & "txtRate", "500"), footer & "imgAdd")
        Assert.Equal("500.00", b.Text("lblInvestigation"))
        ' 2900 = rooms 2400 + investigation 500.
        Assert.Equal("2900.00", b.Text("lblTotal"))
        ' After one investigation the footer is ctl02. The same TI1 is refused, and so is an empty
        ' code.
        b.Post(Fields("rptInvestigation$ctl02$hidInvestigation", "TI1"), "rptInvestigation$ctl02$imgAdd")
        Assert.Contains("Investigation already added.", b.Scripts())
        b.Post(Fields("rptInvestigation$ctl02$hidInvestigation", ""), "rptInvestigation$ctl02$imgAdd")
        Assert.Contains("Enter investigation.", b.Scripts())
        b.Post(Nothing, "rptInvestigation$ctl01$imgDelete")
        Assert.Equal("0.00", b.Text("lblInvestigation"))
    End Sub

    <Fact>
    Public Sub AddAndRemoveRoomDetail()
        Dim b As Browser = WithRooms("TP000001")
        ' Deleting the second row (TRD2, 2 x 200) leaves 2000.
        b.Post(Nothing, "rptRoomDet$ctl02$imgDelete")
        Assert.Equal("2000.00", b.Text("lblRoom"))
        b.Post(Fields("rptRoomDet$ctl02$hidRoomDet", ""), "rptRoomDet$ctl02$imgAdd")
        Assert.Contains("Enter room detail.", b.Scripts())
        ' TRD1 is still listed, so adding it again is refused. Re-adding TRD2 for 3 days at 200
        ' gives 2000 + 600 = 2600.
        b.Post(Fields("rptRoomDet$ctl02$hidRoomDet", "TRD1", "rptRoomDet$ctl02$txtRoomDet", "Test bed"), "rptRoomDet$ctl02$imgAdd")
        Assert.Contains("Room detail already added", b.Scripts())
        b.Post(Fields("rptRoomDet$ctl02$hidRoomDet", "TRD2", "rptRoomDet$ctl02$txtRoomDet", "Test nursing", "rptRoomDet$ctl02$txtDays", "3",
                      "rptRoomDet$ctl02$txtRate", "200"), "rptRoomDet$ctl02$imgAdd")
        Assert.Equal("2600.00", b.Text("lblRoom"))
    End Sub

    ''' <summary>A patient with rooms, TS01 with TA1 and investigation TI1 in TRC1.</summary>
    Private Shared Function WithDetails(ByVal ptNo As String) As Browser
        ' The total is now 2400 + 15000 + 500 = 17900, which the save tests rely on.
        Dim b As Browser = WithRooms(ptNo)
        b.Post(SurgeryRow(SurgeryFooter, "20/12/2026"), SurgeryFooter & "imgAdd")
        b.Post(Fields("rptInvestigation$ctl01$hidInvestigation", "TI1", "rptInvestigation$ctl01$txtInvestigation", "Test Blood Panel",
                      "rptInvestigation$ctl01$txtRate", "500"), "rptInvestigation$ctl01$imgAdd")
        Return b
    End Function

    ''' <summary>Adds TS03, which has no rate in the test hospital, as the second surgery row.</summary>
    Private Shared Sub AddUnpricedSurgery(ByVal b As Browser)
        Dim row As Dictionary(Of String, String) = SurgeryRow("rptSurgery$ctl02$", "21/12/2026")
        row("rptSurgery$ctl02$hidSurgery") = "TS03"
        b.Post(row, "rptSurgery$ctl02$imgAdd")
    End Sub

    <Fact>
    Public Sub RecalculateForScheme()
        Dim b As Browser = WithDetails("TP000001")
        ' With TSC1 every part is repriced from the scheme. Surgery is 8000 + theatre 1500 +
        ' anaesthesia 2500 = 12000, investigation 450, and rooms 2 x 800 + 2 x 200 = 2000.
        ' hidSchCode then records the scheme used.
        b.Post(Fields("hidSchemeCode", "TSC1"), eventTarget:="btnReClculate")
        Assert.Contains("Recalculated ", b.Scripts())
        Assert.Equal("2500.00", b.Text("LblAnesthesiaAmount"))
        Assert.Equal("12000.00", b.Text("lblSurgery"))
        Assert.Equal("450.00", b.Text("lblInvestigation"))
        Assert.Equal("2000.00", b.Text("lblRoom"))
        Assert.Equal("TSC1", b.Value("hidSchCode"))
        ' TS03 is priced at 0; its row keeps the scheme's anaesthesia (2500).
        AddUnpricedSurgery(b)
        ' After recalculating again, 12000 + TS03's 0 + 2500 = 14500.
        b.Post(Nothing, eventTarget:="btnReClculate")
        Assert.Equal("14500.00", b.Text("lblSurgery"))
        ' Without a room category, recalculation is refused.
        b.Post(Fields("hidRooCatCode", ""), eventTarget:="btnReClculate")
        Assert.Contains("Please select any room category", b.Scripts())
    End Sub

    <Fact>
    Public Sub RepriceForRoomCategory()
        Dim b As Browser = WithDetails("TP000001")
        ' At TRC2's rates TS01 costs 15000 + theatre 0 + anaesthesia 4000 = 19000, and the
        ' investigation is 700, as GetInvestigationAmt gives.
        b.Post(Fields("hidRooCatCode", "TRC2"), eventTarget:="btnRoomCalc")
        Assert.Equal("19000.00", b.Text("lblSurgery"))
        Assert.Equal("0.00", b.Text("lblThatreCharge"))
        Assert.Equal("700.00", b.Text("lblInvestigation"))
        ' TS03 is priced at 0 in Test Suite; its row keeps the anaesthesia there (4000).
        AddUnpricedSurgery(b)
        ' 19000 + 4000 for the unpriced TS03 row = 23000.
        b.Post(Fields("hidRooCatCode", "TRC2"), eventTarget:="btnRoomCalc")
        Assert.Equal("23000.00", b.Text("lblSurgery"))
    End Sub

    <Fact>
    Public Sub RefreshTotals()
        Dim b As Browser = WithRooms("TP000001")
        ' btTotal adds the extra charge boxes to the rooms: 2400 + 1000 + 500 + 100 + 50 = 4050.
        b.Post(Fields("txtCostImplants", "1000", "txtDisposableCost", "500", "txtInvestigationCharges", "100", "txtMedicationAndOtherCharges", "50"), eventTarget:="btTotal")
        Assert.Equal("4050.00", b.Text("lblTotal"))
        ' Setting the first row to 5 days gives 5 x 1000 + 2 x 200 = 5400, and the total becomes
        ' 5400 + 1650 = 7050.
        b.Post(Fields("rptRoomDet$ctl01$txtDays", "5"), eventTarget:="btRoomTotal")
        Assert.Equal("5400.00", b.Text("lblRoom"))
        Assert.Equal("7050.00", b.Text("lblTotal"))
    End Sub

    ''' <summary>Fills what a save needs on a patient with rooms: the admission reason and an estimate.</summary>
    Private Shared Function SaveFields(ByVal estimate As String) As Dictionary(Of String, String)
        ' An estimate of 20000 exceeds the 17900 total of WithDetails. The hidden code fields are
        ' what the save validates.
        Return Fields("hidAdmissReasonCode", "TR1", "txtAdissionReason", "Test Reason", "txtEstimatedAmt", estimate, "dpAssessmentReason1", "AD",
                      "txtAdmissionDate", "22/12/2026", "txtPatientID", "TP000001", "hidRooCatCode", "TRC1", "hidDoctorCode", "TD01")
    End Function

    <Fact>
    Public Sub SaveAssessment()
        Dim b As Browser = WithDetails("TP000001")
        b.Post(SaveFields("20000"), "btnTempSave")
        Assert.Contains("Data saved successfully", b.Scripts())
        ' lblAssessmentNo holds the numeric code, and lblAssessmentCode the "T01/" number.
        Dim code As Long = CLng(b.Text("lblAssessmentNo"))
        Assert.Equal("TR1", TestData.Scalar("SELECT RS_CODE FROM PATASSESSMENT WHERE PAN_CODE = @p0", code))
        ' The stored total is 17900, with both rooms and the 2000 theatre charge.
        Assert.Equal(17900D, CDec(TestData.Scalar("SELECT PAN_TOTAL_AMT FROM PATASSESSMENT WHERE PAN_CODE = @p0", code)))
        Assert.Equal(2L, TestData.Scalar("SELECT COUNT(*) FROM PATASSROOM WHERE PAN_CODE = @p0", code))
        Assert.Equal(2000D, CDec(TestData.Scalar("SELECT THEATRE_AMT FROM PATASSSURGERY WHERE PAN_CODE = @p0", code)))
        Assert.StartsWith("T01/", b.Text("lblAssessmentCode"))
    End Sub

    <Fact>
    Public Sub SaveAssessmentMistakes()
        Dim b As Browser = WithRooms("TP000001")
        ' Each case blanks or changes one field of an otherwise valid save. 100 is below the 2400
        ' room total, so it fails the estimate check.
        For Each mistake In {Tuple.Create("txtPatientID", "", "Enter patient id."), Tuple.Create("hidRooCatCode", "", "Enter room category."),
                             Tuple.Create("hidDoctorCode", "", "Enter doctor."), Tuple.Create("hidAdmissReasonCode", "", "Enter admission reason."),
                             Tuple.Create("txtAdmissionDate", "", "Expected admission date cannot be blank "),
                             Tuple.Create("txtEstimatedAmt", "", "Must enter an estimate amount "),
                             Tuple.Create("txtEstimatedAmt", "100", "Estimated amount must be greater than total amount ")}
            Dim changes As Dictionary(Of String, String) = SaveFields("20000")
            changes(mistake.Item1) = mistake.Item2
            b.Post(changes, "btnTempSave")
            Assert.Contains(mistake.Item3, b.Scripts())
            Assert.DoesNotContain("Data saved successfully", b.Scripts())
        Next
        Dim request As Dictionary(Of String, String) = SaveFields("20000")
        ' The admission request is ticked without an admitting doctor.
        request("chkAdmnResQ") = "on"
        b.Post(request, "btnTempSave")
        Assert.Contains("Please select admittied doctor ", b.Scripts())
        Dim changedScheme As Dictionary(Of String, String) = SaveFields("20000")
        ' A scheme set without a recalculation afterwards blocks the save.
        changedScheme("hidSchemeCode") = "TSC1"
        b.Post(changedScheme, "btnTempSave")
        Assert.Contains("Changes in scheme ! please recalculate.", b.Scripts())
    End Sub

    <Fact>
    Public Sub OpenSavedAssessment()
        Dim b As Browser = WithDetails("TP000001")
        Dim request As Dictionary(Of String, String) = SaveFields("20000")
        ' With the admission request and its doctor filled in, the save succeeds.
        request("chkAdmnResQ") = "on"
        request("hidAdmDoctor") = "TD01"
        b.Post(request, "btnTempSave")
        Dim code As String = b.Text("lblAssessmentNo")
        ' Mode=E opens the saved assessment editable, with fields, total and surgeon restored.
        ' Without Mode the page disables itself by script, and an unknown code reports an error.
        b.Open("Assessment.aspx?PAssNo=" & code & "&Mode=E")
        Assert.Equal("TP000001", b.Value("txtPatientID"))
        Assert.Equal("Test Reason", b.Value("txtAdissionReason"))
        Assert.Equal("Test Ward", b.Value("txtRoomCategory"))
        Assert.Equal("17900.00", b.Text("lblTotal"))
        Assert.Equal("Test Surgeon Two", b.Text("rptSurgery_ctl01_Label1_0"))
        Assert.Equal("Test Doctor One", b.Value("txtAdmDoctor"))
        Assert.DoesNotContain("DisableView();", b.Scripts())
        b.Open("Assessment.aspx?PAssNo=" & code)
        Assert.Contains("DisableView();", b.Scripts())
        b.Open("Assessment.aspx?PAssNo=999999&Mode=E")
        Assert.Contains("Error happends", b.Scripts())
        ' With NewAss=N, saving stores a further assessment and redirects to the stay increase
        ' list. That makes two rows at or after the first code.
        b.Open("Assessment.aspx?PAssNo=" & code & "&Mode=E&NewAss=N")
        b.Post(SaveFields("20000"), "btnTempSave")
        Assert.Equal("/PAssessment/AssessmentStayIncreaseList.aspx?FrmPage=ASS", b.Location)
        Assert.Equal(2L, TestData.Scalar("SELECT COUNT(*) FROM PATASSESSMENT WHERE PT_NO = 'TP000001' AND PAN_CODE >= @p0", code))
    End Sub

    <Fact>
    Public Sub PriceEveryRoomCategory()
        Dim b As Browser = WithDetails("TP000005")
        ' Pricing all categories is refused until the assessment has been saved.
        b.Post(Nothing, eventTarget:="btnCalculateAll")
        Assert.Contains("Assessment not yet saved, please save assessment ", b.Scripts())
        Dim request As Dictionary(Of String, String) = SaveFields("20000")
        request("txtPatientID") = "TP000005"
        b.Post(request, "btnTempSave")
        Dim code As String = b.Text("lblAssessmentNo")
        b.Post(Nothing, eventTarget:="btnCalculateAll")
        Assert.Contains("Recalculated successfully  ", b.Scripts())
        ' Each room category gets its own row, and TRC1's is the current total 17900.
        Assert.Equal(17900D, CDec(TestData.Scalar("SELECT TOTAL_AMT FROM ASSRECALCULATE WHERE PAN_CODE = @p0 AND RC_CODE = 'TRC1'", code)))
        ' The rooms of Test Ward at Test Suite's own rates: 15000 + 4000 + 700 + 2 x 3000 + 2 x 500.
        Assert.Equal(26700D, CDec(TestData.Scalar("SELECT TOTAL_AMT FROM ASSRECALCULATE WHERE PAN_CODE = @p0 AND RC_CODE = 'TRC2'", code)))
    End Sub

    <Fact>
    Public Sub ListAndPickInsurance()
        Dim b As Browser = WithPatient("TP000005")
        ' Only the still-valid policy is listed, and the expired Old Policy is not.
        Assert.Contains("Test Policy", b.Text("divDIsplay"))
        Assert.DoesNotContain("Old Policy", b.Text("divDIsplay"))
        b.Post(Nothing, eventTarget:="btnBindInsurance")
        Assert.Contains("laodInsurance();", b.Scripts())
        Dim slNo As String = CStr(TestData.Scalar("SELECT INS_SLNO FROM PATINSURANCE WHERE PT_NO = 'TP000005' AND POC_NAME = 'Test Policy'"))
        ' Picking a policy by serial number fills in the insurer, the scheme name and its code.
        b.Post(Fields("hidInsCode", slNo), "btnLoadInsTemp")
        Assert.Equal("Test Insurer", b.Value("txtInsCompany"))
        Assert.Equal("Test Scheme", b.Value("txtScheme"))
        Assert.Equal("TSC1", b.Value("hidSchemeCode"))
        b.Post(Fields("txtPatientID", "TP000001"), "btPatient")
        ' Switching to a patient with no insurance replaces the list with a not-found message.
        Assert.Contains("Insurance Details Not Found.", b.Text("divDIsplay"))
    End Sub

    <Fact>
    Public Sub OpenBillsHistory()
        Dim b As Browser = WithPatient("TP000001")
        b.Post(Nothing, "btnPatientBillsHistory")
        ' The bills page path is handed to a client script.
        Assert.Contains("PatientBillHistoryLoad('/Billing/TestBills.aspx');", b.Scripts())
        b.Post(Fields("txtPatientID", ""), "btnPatientBillsHistory")
        Assert.Contains("Please enter patient ID", b.Scripts())
    End Sub

    <Fact>
    Public Sub GoToPendingAndSchedule()
        Dim b As Browser = WithPatient("TP000001")
        b.Post(Nothing, "btnView")
        ' The pending page is opened with empty query values even though a patient is loaded.
        Assert.Equal("/PAssessment/PendingAssessment.aspx?Pt_No=&IpNo=&DoCode=&AdmitDate=", b.Location)
        b.Open("Assessment.aspx?DoCode=TD01")
        b.Post(Fields("txtPatientID", "TP000001"), eventTarget:="btnViewSchedule")
        Assert.Equal("/PAssessment/DoctorAssessment.aspx?pt_no=TP000001", b.Location)
    End Sub

    <Fact>
    Public Sub LookUpWhileTyping()
        Dim b As New Browser()
        ' Page methods take JSON paramData with a Type and a filter. They answer with script text
        ' that calls insert functions, or with a message.
        Dim rooms As String = b.PageMethod("Assessment.aspx/LoadAjax", "{""paramData"":{""Type"":""Room"",""sFilter"":""test"",""PtcCode"":""TGEN""}}")
        Assert.Contains("InsertRoomCategory('Test Ward','TRC1')", rooms)
        Assert.DoesNotContain("TRC2", rooms)
        Dim surgeries As String = b.PageMethod("Assessment.aspx/LoadAjax", "{""paramData"":{""Type"":""Surgery"",""sFilter"":""test surgery a"",""sRoomCatCode"":""TRC1"",""SchemCode"":""TSC1""}}")
        ' Values are code, scheme surgery rate 8000, category and theatre 1500.
        Assert.Contains("'TS01','8000','TRC1','1500'", surgeries)
        ' A surgery with no rate in this hospital is listed at 0.
        Assert.Contains("'TS03','0','TRC1','0'", b.PageMethod("Assessment.aspx/LoadAjax", "{""paramData"":{""Type"":""Surgery"",""sFilter"":""far surgery"",""sRoomCatCode"":""TRC1"",""SchemCode"":""TSC1""}}"))
        Assert.Contains("No Data Found", b.PageMethod("Assessment.aspx/LoadAjax", "{""paramData"":{""Type"":""Company"",""sFilter"":""zzz""}}"))
        ' Without sign-in the lookup answers Session Expired.
        Assert.Contains("Session Expired", New Browser(Nothing).PageMethod("Assessment.aspx/LoadAjax", "{""paramData"":{""Type"":""Room"",""sFilter"":""a""}}"))
    End Sub

End Class
