Imports System.Configuration
Imports System.IO
Imports Xunit

''' <summary>The rules of the business and data layer, on the tests' own rows (Fixture.sql).</summary>
Public Class BusinessLayerTests

    ''' <summary>
    ''' One business object serves all the tests in the class. xUnit builds a new class instance for
    ''' each test, so each test gets its own object.
    ''' </summary>
    Private ReadOnly assessments As New PAssessmentBLL

    ''' <summary>
    ''' This runs before each test, because xUnit constructs the class once per test. The fixture
    ''' rows must be in place before any call below reads them.
    ''' </summary>
    Public Sub New()
        TestData.EnsureLoaded()
    End Sub

    ''' <summary>
    ''' Reads one column of every row as strings, so decimal columns compare as formatted text such
    ''' as "8000.00". A table with no rows gives an empty array, which Assert.Empty accepts.
    ''' </summary>
    Private Shared Function Column(ByVal dt As DataTable, ByVal name As String) As String()
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(name))).ToArray
    End Function

    <Fact>
    Public Sub PatientNumbersAreConverted()
        Dim patients As New PatientBLL
        ' Surrounding spaces are dropped and a short number is padded with zeros to eight
        ' characters, so " 101 " becomes "00000101".
        Assert.Equal("00000101", patients.PatientNumberConvert(" 101 "))
        ' Letters are upper-cased. A value already nine characters long comes back unchanged
        ' rather than being cut or padded.
        Assert.Equal("TP000001", patients.PatientNumberConvert("tp000001"))
        Assert.Equal("123456789", patients.PatientNumberConvert("123456789"))
    End Sub

    <Fact>
    Public Sub RoomCategoriesFollowThePatientType()
        ' The first argument filters by name and the third is the patient type. TGEN is offered
        ' only TRC1, while TCORP gets both categories. An empty filter with a category code
        ' returns just that category.
        Assert.Equal({"TRC1"}, Column(assessments.GetRoomType("test", , "TGEN"), "RC_CODE"))
        Assert.Equal({"TRC1", "TRC2"}, Column(assessments.GetRoomType("test", , "TCORP"), "RC_CODE"))
        Assert.Equal({"TRC2"}, Column(assessments.GetRoomType("", "TRC2"), "RC_CODE"))
    End Sub

    <Fact>
    Public Sub SurgeryAndTheatreRatesForAScheme()
        ' Scheme TSC1 prices TS01 at 8000, against the general 10000. TS02 has no scheme rate and
        ' hospital H01 has no rate at all, so both give no rows.
        Assert.Equal({"8000.00"}, Column(assessments.GetSurgeryAmt("TS01", "TRC1", "TSC1", "T01"), "AMT"))
        Assert.Equal({"10000.00"}, Column(assessments.GetSurgeryAmt("TS01", "TRC1", "", "T01"), "AMT"))
        Assert.Empty(Column(assessments.GetSurgeryAmt("TS02", "TRC1", "TSC1", "T01"), "AMT"))
        Assert.Empty(Column(assessments.GetSurgeryAmt("TS01", "TRC1", "", "H01"), "AMT"))
        ' Theatre charge is 1500 under the scheme. An unknown scheme code falls back to the
        ' general 2000, and a category with no rate yields 0 instead of failing.
        Assert.Equal(1500, assessments.GetThatreAmount("TS01", "TRC1", "TSC1"))
        Assert.Equal(2000, assessments.GetThatreAmount("TS01", "TRC1", "NOSCHEME"))
        Assert.Equal(0, assessments.GetThatreAmount("TS01", "TRC2", ""))
        ' The name filter matches both fixture surgeries in TRC1.
        Assert.Equal({"TS01", "TS02"}, Column(assessments.GetSurgery("test surgery", "TRC1"), "SR_CODE"))
    End Sub

    <Fact>
    Public Sub AnaesthesiaChargedFlatOrAsAShareOfTheSurgery()
        ' Every anaesthesia row carries both a flat AMT and a PercentAmount, and one of the two is
        ' zero. TA1 is flat. TA2's 1000 under the general 10000 surgery rate and its 800 under the
        ' scheme's 8000 are the same tenth of the surgery.
        Dim general As DataTable = assessments.GetAnesthesiaTYpe("", "TS01", "TRC1", "")
        Assert.Equal({"TA1", "TA2"}, Column(general, "AN_CODE"))
        Assert.Equal({"3000.00", "0.00"}, Column(general, "AMT"))
        Assert.Equal({"0.00", "1000.00"}, Column(general, "PercentAmount"))
        Dim scheme As DataTable = assessments.GetAnesthesiaTYpe("", "TS01", "TRC1", "TSC1")
        Assert.Equal({"2500.00", "0.00"}, Column(scheme, "AMT"))
        Assert.Equal({"0.00", "800.00"}, Column(scheme, "PercentAmount"))
        ' Only the flat TA1 has a scheme anaesthesia rate of its own, so TA2 gives no row.
        Assert.Equal({"2500.00"}, Column(assessments.getAnesthSchemeRate("TS01", "TRC1", "TA1", "TSC1"), "AMT"))
        Assert.Empty(Column(assessments.getAnesthSchemeRate("TS01", "TRC1", "TA2", "TSC1"), "AMT"))
    End Sub

    <Fact>
    Public Sub InvestigationAndRoomRatesForAScheme()
        ' Under the scheme only TI1 is listed. Without a scheme, both investigations come back at
        ' their general rates, 500 and 1200.
        Assert.Equal({"TI1"}, Column(assessments.GetInvestigation("", "TRC1", "TSC1", "T01"), "PD_CODE"))
        Assert.Equal({"500.00", "1200.00"}, Column(assessments.GetInvestigation("", "TRC1", "", "T01"), "RATE"))
        ' TI1 costs 700 in TRC2. A missing rate, as for TI2 in TRC2, is returned as 0.
        Assert.Equal(700, assessments.GetInvestigationAmt("TI1", "TRC2"))
        Assert.Equal(0, assessments.GetInvestigationAmt("TI2", "TRC2"))
        ' Each room detail comes with its rate and two days. Under TSC1 in TRC1 this is 2 x 800 +
        ' 2 x 200 = 2000.
        Dim rooms As DataTable = assessments.GetRoomDet("", "TRC1", "TSC1", "T01")
        Assert.Equal({"TRD1", "TRD2"}, Column(rooms, "AssessmentRoomCode"))
        Assert.Equal({"800.00", "200.00"}, Column(rooms, "AssessmentRoomRate"))
        Assert.Equal({"2", "2"}, Column(rooms, "AssessmentRoomDays"))
        ' TRC2 under the scheme has three room details rather than two.
        Assert.Equal({"3000.00", "500.00", "5000.00"}, Column(assessments.GetRoomDet("", "TRC2", "TSC1", "T01"), "AssessmentRoomRate"))
    End Sub

    ''' <summary>
    ''' A complete new assessment with no AssessmentCode set. The surgery total is 15000 = balance
    ''' 10000 + theatre 2000 + anaesthesia 3000. ADMN with REQDOCODE asks for an admission requested
    ''' by TD01.
    ''' </summary>
    Private Shared Function NewAssessment() As PAssessmentDto
        Return New PAssessmentDto With {.Pt_No = "TP000001", .MH_CODE = "T01", .UserCode = "TESTER", .ASMTDATE = #12/16/2026#,
            .ADMREASONCODE = "TR1", .DOCODE = "TD01", .ROOMCATCODE = "TRC1", .ESTAMOUNT = 20000, .TOBEADVCOLLECTED = 5000, .SC_CODE = "",
            .ADMN = True, .REQDOCODE = "TD01", .ADMNREMARKS = "Admission Request From Assessment",
            .AssSurgeryDtoList = New List(Of AssessmentSurgeryDto) From {New AssessmentSurgeryDto With {.SurgeryCode = "TS01", .AnathesiaType = "TA1",
                .RoomCatCode = "TRC1", .SurgenCode = "TD02", .AssSurgeryExptDate = #12/20/2026#, .TotalAmount = 15000, .SurgeryBalenceAmount = 10000,
                .TheatreCharge = 2000, .AnesthesiaCharge = 3000}},
            .AssInvestDtoList = New List(Of AssessmentInvestigationDto) From {New AssessmentInvestigationDto With {.InvestigationCode = "TI1", .TotalAmount = 500}},
            .AssRoomDtoList = New List(Of AssessmentRoomsDto) From {
                New AssessmentRoomsDto With {.AssessmentRoomCode = "TRD1", .AssessmentRoomDays = 2, .AssessmentRoomRate = 1000, .TotalAmount = 1000},
                New AssessmentRoomsDto With {.AssessmentRoomCode = "TRD2", .AssessmentRoomDays = 2, .AssessmentRoomRate = 200, .TotalAmount = 200}}}
    End Function

    ''' <summary>
    ''' Looks an assessment up by code through a Criteria of field, operator and value. An unknown
    ''' code gives Nothing (see UnknownAssessmentsAreNotFound).
    ''' </summary>
    Private Function ReadBack(ByVal code As Long) As PAssessmentDto
        Dim criteria As New Criteria
        criteria.Add("AssessmentCode", "=", code, "")
        Return assessments.GetPatientAssessment(criteria)
    End Function

    <Fact>
    Public Sub SaveStoresAndUpdatesAnAssessment()
        ' A first save assigns a positive code and a number prefixed with the hospital code and
        ' "/". It also fills in the requesting doctor's name.
        Dim saved As PAssessmentDto = assessments.Save(NewAssessment())
        Assert.True(saved.AssessmentCode > 0)
        Assert.StartsWith("T01/", saved.AssessmentNo)
        Assert.Equal("Test Doctor One", saved.REQDOCNAME)
        ' Reading back joins descriptions onto the stored codes (reason, ward, surgery, surgeon,
        ' anaesthesia) and marks the assessment pending with "Y".
        Dim read As PAssessmentDto = ReadBack(saved.AssessmentCode)
        Assert.Equal(saved.AssessmentNo, read.AssessmentNo)
        Assert.Equal("Test Reason", read.ADMREASON)
        Assert.Equal("Test Ward", read.ROOMCATEGORY)
        Assert.Equal(#12/16/2026#, read.ASMTDATE)
        Assert.Equal("Y", read.ASSESSMENTPENDING)
        Assert.Equal(saved.ADMNSLNO, read.ADMNSLNO)
        Assert.Equal("TD01", read.REQDOCODE)
        Dim surgery As AssessmentSurgeryDto = Assert.Single(read.AssSurgeryDtoList)
        ' On reading, AnathesiaCode holds the code and AnathesiaType the description. That is the
        ' reverse of how NewAssessment fills AnathesiaType, which is why the update below copies
        ' the code back.
        Assert.Equal({"Test Surgery A", "TA1", "Test General", "Test Surgeon Two"}, {surgery.SurgeryDesc, surgery.AnathesiaCode, surgery.AnathesiaType, surgery.SurgName})
        Assert.Equal({15000D, 10000D, 2000D, 3000D}, {surgery.TotalAmount, surgery.SurgeryBalenceAmount, surgery.TheatreCharge, surgery.AnesthesiaCharge})
        Assert.Equal(#12/20/2026#, surgery.AssSurgeryExptDate)
        Assert.Equal("Test Blood Panel", Assert.Single(read.AssInvestDtoList).InvestigationDesc)
        Assert.Equal({"Test bed", "Test nursing"}, read.AssRoomDtoList.Select(Function(r) r.AssessmentRoomDet).ToArray)
        ' The admission request saved with the assessment carries the requesting doctor TD01.
        Assert.Equal("TD01", Assert.Single(Column(assessments.GetAdmnReqDetails(CStr(saved.AssessmentCode)), "DO_CODE")))

        ' Drops the second room. Setting the existing code makes Save update this assessment
        ' rather than store a new one.
        read.AssRoomDtoList.RemoveAt(1)
        read.AssessmentCode = saved.AssessmentCode
        ' As the page does, the surgery's anaesthesia code goes back in AnathesiaType.
        read.AssSurgeryDtoList.ForEach(Sub(row) row.AnathesiaType = row.AnathesiaCode)
        read.REQDOCODE = "TD02"
        Dim updated As PAssessmentDto = assessments.Save(read)
        ' An update keeps the assessment's code.
        Assert.Equal(saved.AssessmentCode, updated.AssessmentCode)
        Dim reread As PAssessmentDto = ReadBack(saved.AssessmentCode)
        ' Only one room remains, so rows left out of the DTO are removed from storage. The
        ' admission serial is kept, while the requesting doctor's name now follows TD02.
        Assert.Single(reread.AssRoomDtoList)
        Assert.Equal("TA1", reread.AssSurgeryDtoList(0).AnathesiaCode)
        Assert.Equal(saved.ADMNSLNO, reread.ADMNSLNO)
        Assert.Equal("Test Surgeon Two", reread.REQDOCNAME)
    End Sub

    <Fact>
    Public Sub UnknownAssessmentsAreNotFound()
        Assert.Null(ReadBack(987654321))
        Dim missing As PAssessmentDto = NewAssessment()
        missing.AssessmentCode = 987654321
        ' Saving with a code that matches no stored assessment throws instead of inserting a new
        ' one.
        Assert.Throws(Of ArgumentException)(Function() assessments.Save(missing))
        Dim criteria As New Criteria
        criteria.Add("NoSuchField", "=", "x", "")
        ' Criteria are checked: an unknown field name or an operator such as "; DROP" throws
        ' ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() assessments.GetPatientAssessment(criteria))
        criteria.Clear()
        criteria.Add("AssessmentCode", "; DROP", "x", "")
        Assert.Throws(Of ArgumentException)(Function() assessments.GetPatientAssessment(criteria))
    End Sub

    <Fact>
    Public Sub PreviousEstimateAndTodaysAssessments()
        ' Two assessments for the same patient, with estimates 20000 and 25000.
        Dim first As PAssessmentDto = assessments.Save(NewAssessment())
        Dim second As PAssessmentDto = NewAssessment()
        second.ESTAMOUNT = 25000
        assessments.Save(second)
        ' Given the second assessment's code, the previous estimate returned is the first one's
        ' 20000. With no code it is the latest, 25000.
        Assert.Equal({"20000.00"}, Column(assessments.GetPreAssDetaisl("TP000001", CStr(second.AssessmentCode)), "PAN_ESTAMOUNT"))
        Assert.Equal({"25000.00"}, Column(assessments.GetPreAssDetaisl("TP000001", ""), "PAN_ESTAMOUNT"))
        ' GetPatientAssessmentView takes a raw SQL condition. This one matches the patient and
        ' rows added today, with the date written as dd/MM/yyyy.
        Dim today As String = " AND A.PT_NO ='TP000001' AND Trim(A.PAD_ADDDATE)=to_date('" & Date.Today.ToString("dd/MM/yyyy") & "','dd/MM/yyyy')  "
        Assert.Contains(CStr(first.AssessmentCode), Column(assessments.GetPatientAssessmentView(today), "PAN_CODE"))
        ' The same condition with a past date finds nothing, so the date part really filters.
        Assert.Empty(Column(assessments.GetPatientAssessmentView(today.Replace(Date.Today.ToString("dd/MM/yyyy"), "01/01/2000")), "PAN_CODE"))
    End Sub

    <Fact>
    Public Sub TotalsPerRoomCategoryReplaceTheEarlierOnes()
        Dim code As Long = assessments.Save(NewAssessment()).AssessmentCode
        ' Builds two rows for the same assessment, TRC1 at amount and TRC2 at amount + 1.
        Dim totals = Function(amount As Decimal) New List(Of AssessmentRecalculateReferenceDto) From {
            New AssessmentRecalculateReferenceDto With {.AssessmentCode = code, .AssRoomSlNo = 1, .AssessmentRoomCode = "TRC1", .TotalAmount = amount, .MultiHospitalCode = "T01"},
            New AssessmentRecalculateReferenceDto With {.AssessmentCode = code, .AssRoomSlNo = 2, .AssessmentRoomCode = "TRC2", .TotalAmount = amount + 1, .MultiHospitalCode = "T01"}}
        Assert.True(assessments.SaveRecalculateWithAllRooms(totals(100)))
        Assert.True(assessments.SaveRecalculateWithAllRooms(totals(200)))
        ' 401 = 200 + 201, so the second call replaced the first call's 100 + 101 rows. Had it
        ' appended, the sum would be 602.
        Assert.Equal(401D, CDec(TestData.Scalar("SELECT SUM(TOTAL_AMT) FROM ASSRECALCULATE WHERE PAN_CODE = @p0", code)))
    End Sub

    <Fact>
    Public Sub InsurancesOfAPatient()
        ' The third argument is a raw SQL condition, here keeping only policies still valid today.
        ' The end date comes back as dd/MM/yyyy text.
        Dim valid As DataTable = assessments.GetInsurenceDetails("TP000005", "T01", " PATINSURANCE.IND_PTO >= SYSDATE ")
        Assert.Equal({"Test Policy"}, Column(valid, "POC_NAME"))
        Assert.Equal({"31/12/2099"}, Column(valid, "IND_PTO"))
        ' The same patient has no policies in hospital H01.
        Assert.Empty(Column(assessments.GetInsurenceDetails("TP000005", "H01", " PATINSURANCE.IND_PTO >= SYSDATE "), "POC_NAME"))
        ' A policy's serial number is enough to load the full insurance, with insurer, TPA and
        ' policy details.
        Dim insurance As InsuranceDto = New InsuranceBLL().GetInsurancesByInsSlNo(CStr(valid.Rows(0)("INS_SLNO")))
        Assert.Equal({"Test Insurer", "TTP1", "Test TPA", "Test Policy", "POL-1"}, {insurance.InsuranceName, insurance.TPAId, insurance.TPAName, insurance.PolicyName, insurance.PolicyNumber})
        ' Searching "test" returns one row of TYPE "I" and one of "T".
        Assert.Equal({"I", "T"}, Column(New InsuranceBLL().GetInsurance("test"), "TYPE"))
        ' Schemes are filtered by a raw SQL fragment supplied by the caller.
        Assert.Equal({"Test Scheme"}, Column(assessments.GetInsurenceSchemes("", " and SC_CODE='TSC1'"), "SCC_DESC"))
    End Sub

    <Fact>
    Public Sub PatientStatus()
        ' IP numbers are per hospital. The same patient has none in H01, which comes back as an
        ' empty string rather than Nothing.
        Assert.Equal("TIP01", assessments.GetPatientIPNo("TP000002", "T01"))
        Assert.Equal("", assessments.GetPatientIPNo("TP000002", "H01"))
        Assert.Equal({"Test Ward"}, Column(assessments.GetCurrentRoomCat("TP000002"), "currentroom"))
        ' The death-register check answers with the text "Y" or "N".
        Assert.Equal("Y", New IPAdmissionBLL().ChkDeathEntryDuplication("TP000004"))
        Assert.Equal("N", New IPAdmissionBLL().ChkDeathEntryDuplication("TP000001"))
        ' A blocked patient's message is returned as a row in the DESCR column.
        Assert.Equal({"Test block message"}, Column(New MRDPatientLinkingBLL().CheckPatientMessage("TP000003"), "DESCR"))
        Assert.Equal({"TC01"}, Column(assessments.GetPatientCompanyDetails("TP000005"), "CU_CODE"))
        Dim criteria As New Criteria
        criteria.Add("DoCode", "=", "TD01", "")
        ' Doctors are filtered by Criteria and by hospital, so TD01 is not listed for H01.
        Assert.Equal({"Test Doctor One"}, Column(New DoctorBLL().GetMultiHospitalDoctors(criteria, "T01"), "DocName"))
        Assert.Empty(Column(New DoctorBLL().GetMultiHospitalDoctors(criteria, "H01"), "DocName"))
        ' With "S" and the filter "TEST", only TD02 is listed.
        Assert.Equal({"TD02"}, Column(New IPSurgeryRequestBLL().GetDoctorsList("S", "TEST", "T01"), "DO_CODE"))
    End Sub

    <Fact>
    Public Sub DatesAndTheLog()
        Dim gen As New GenFunction
        Dim value As Date = #1/1/2000#
        ' The text must match the given format exactly. On success the ByRef value is set, here to
        ' 5 March 2026.
        Assert.True(gen.ConvertToDate("05/03/2026", value, "dd/MM/yyyy"))
        Assert.Equal(#3/5/2026#, value)
        ' A wrong format or an impossible day returns False and leaves value untouched, so it
        ' still holds 5 March 2026.
        Assert.False(gen.ConvertToDate("2026-03-06", value, "dd/MM/yyyy"))
        Assert.False(gen.ConvertToDate("31/02/2026", value, "dd/MM/yyyy"))
        Assert.Equal(#3/5/2026#, value)
        ' The log path comes from the LogFile app setting. Both the message and the exception's
        ' type and text are written to that file.
        Dim log As String = ConfigurationManager.AppSettings("LogFile")
        gen.AddToLogFile("Method : Test , Exception: boom", New InvalidOperationException("boom"), "", "")
        Assert.Contains("Method : Test , Exception: boom", File.ReadAllText(log))
        Assert.Contains("System.InvalidOperationException: boom", File.ReadAllText(log))
    End Sub

End Class
