Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' The assessment page's business and data layer: its lookups, its rates and the stored
    ''' assessments. A lookup filter matches anywhere in the description, ignoring case. In the rate
    ''' tables SC_CODE '' is the rate without a scheme.
    ''' </summary>
    Public Class PAssessmentBLL

        ''' <summary>The estimate and advance of the patient's latest assessment before the given one, or of the latest when none is given.</summary>
        Public Function GetPreAssDetaisl(ByVal ptNo As String, ByVal assessmentCode As String) As DataTable
            ' @p1 is the trimmed code, with Nothing turned into "". An empty code selects the
            ' patient's latest assessment; otherwise only codes below it count, so "42" gives the
            ' highest PAN_CODE under 42. LIMIT 1 makes the result zero rows or one.
            Return Db.Table("SELECT PAN_ESTAMOUNT, PAN_TOBEADVCOLLECTED FROM PATASSESSMENT WHERE PT_NO = @p0 AND (@p1 = '' OR PAN_CODE < @p1) ORDER BY PAN_CODE DESC LIMIT 1", ptNo, If(assessmentCode, "").Trim)
        End Function

        Public Function GetPatientCompanyDetails(ByVal ptNo As String) As DataTable
            ' The join is an inner join, so a patient without a matching COMPANY row gives no
            ' rows.
            Return Db.Table("SELECT C.CUC_NAME, C.CU_CODE FROM PATIENT P JOIN COMPANY C ON C.CU_CODE = P.CU_CODE WHERE P.PT_NO = @p0", ptNo)
        End Function

        ''' <summary>The IP number of the patient's current admission in the hospital, or "" when not admitted.</summary>
        Public Function GetPatientIPNo(ByVal ptNo As String, ByVal hoCode As String) As String
            ' A patient with no open admission gets Nothing from Db.Scalar, which Db.Text turns
            ' into "". With several open admissions, the latest ADMITDATE wins.
            Return Db.Text(Db.Scalar("SELECT IP_NO FROM IPADMISSION WHERE PT_NO = @p0 AND MH_CODE = @p1 AND DISCHARGEDATE IS NULL ORDER BY ADMITDATE DESC LIMIT 1", ptNo, hoCode))
        End Function

        Public Function GetCurrentRoomCat(ByVal ptNo As String) As DataTable
            ' Not limited to a hospital, so a patient with open admissions in several hospitals
            ' gives one row for each.
            Return Db.Table("SELECT RC.RCC_DESC currentroom FROM IPADMISSION I JOIN ROOMCATEGORY RC ON RC.RC_CODE = I.RC_CODE WHERE I.PT_NO = @p0 AND I.DISCHARGEDATE IS NULL", ptNo)
        End Function

        Public Function GetpatietGuardian(ByVal ptNo As String) As String
            ' A NULL guardian and an unknown patient both give "".
            Return Db.Text(Db.Scalar("SELECT PTC_GUARDIAN FROM PATIENT WHERE PT_NO = @p0", ptNo))
        End Function

        Public Function GetPatientType(ByVal ptCode As String) As String
            Return Db.Text(Db.Scalar("SELECT PTC_DESC FROM PATIENTTYPE WHERE PT_CODE = @p0", ptCode))
        End Function

        ''' <summary>Rows of the assessments view A; condition is SQL that starts with AND.</summary>
        Public Function GetPatientAssessmentView(ByVal condition As String) As DataTable
            ' condition is appended as text after "WHERE 1 = 1 ", so "" returns every assessment.
            ' No ORDER BY is given, so row order is left to the database.
            Return Db.Table("SELECT A.PAN_CODE, A.PAN_NO, A.PT_NO, A.PAD_ADDDATE FROM PATASSESSMENT A WHERE 1 = 1 " & condition)
        End Function

        ''' <summary>The patient's insurances in the hospital that meet condition, SQL on PATINSURANCE.</summary>
        Public Function GetInsurenceDetails(ByVal ptNo As String, ByVal hoCode As String, ByVal condition As String) As DataTable
            ' condition follows "AND " and is joined straight in, so it must be a whole predicate
            ' without a leading AND, unlike the other condition arguments; "" would leave "AND
            ' ORDER BY". IND_PTO comes back as dd/mm/yyyy text, and the scheme and TPA columns are
            ' NULL when the policy has none.
            Return Db.Table("SELECT PATINSURANCE.INS_SLNO, I.IN_CODE, I.INC_DESC, PATINSURANCE.POC_NAME, PATINSURANCE.INS_POLICYNO, S.SC_CODE, S.SCC_DESC," &
                            " DATE_FORMAT(PATINSURANCE.IND_PTO, '%d/%m/%Y') IND_PTO, T.TP_CODE, T.TPA_NAME FROM PATINSURANCE" &
                            " JOIN INSURANCE I ON I.IN_CODE = PATINSURANCE.IN_CODE LEFT JOIN SCHEME S ON S.SC_CODE = PATINSURANCE.SC_CODE" &
                            " LEFT JOIN TPA T ON T.TP_CODE = PATINSURANCE.TP_CODE WHERE PATINSURANCE.PT_NO = @p0 AND PATINSURANCE.MH_CODE = @p1 AND " & condition &
                            " ORDER BY PATINSURANCE.INS_SLNO", ptNo, hoCode)
        End Function

        ''' <summary>Schemes whose name matches filter; condition is SQL that starts with AND.</summary>
        Public Function GetInsurenceSchemes(ByVal filter As String, Optional ByVal condition As String = "") As DataTable
            ' The optional condition sits between the name filter and ORDER BY, so it must start
            ' with AND; "" adds nothing.
            Return Db.Table("SELECT SC_CODE, SCC_DESC FROM SCHEME WHERE UPPER(SCC_DESC) LIKE @p0 " & condition & " ORDER BY SCC_DESC", Db.Pattern(filter))
        End Function

        Public Function GetBillHistoryUrl(ByVal hoCode As String) As String
            Return Db.Text(Db.Scalar("SELECT BILLHISTORYURL FROM HOSPITAL WHERE MH_CODE = @p0", hoCode))
        End Function

        ''' <summary>Room categories, narrowed to one code and to those offered to the patient type when given.</summary>
        Public Function GetRoomType(ByVal filter As String, Optional ByVal roomCatCode As String = "", Optional ByVal ptcCode As String = "") As DataTable
            ' An empty or Nothing roomCatCode or ptcCode switches that filter off through @p1 = ''
            ' or @p2 = ''. Categories with a NULL PT_CODE are offered to every patient type, so
            ' ptcCode "G" returns those with PT_CODE "G" or NULL.
            Return Db.Table("SELECT RC_CODE, RCC_DESC FROM ROOMCATEGORY WHERE UPPER(RCC_DESC) LIKE @p0 AND (@p1 = '' OR RC_CODE = @p1)" &
                            " AND (@p2 = '' OR PT_CODE IS NULL OR PT_CODE = @p2) ORDER BY RC_CODE", Db.Pattern(filter), If(roomCatCode, ""), If(ptcCode, ""))
        End Function

        Public Function GetAdmissionReason(ByVal filter As String) As DataTable
            Return Db.Table("SELECT RS_CODE, RSC_DESC FROM ADMISSIONREASON WHERE UPPER(RSC_DESC) LIKE @p0 ORDER BY RSC_DESC", Db.Pattern(filter))
        End Function

        Public Function GetCompanyName(ByVal filter As String) As DataTable
            Return Db.Table("SELECT CU_CODE, CUC_NAME FROM COMPANY WHERE UPPER(CUC_NAME) LIKE @p0 ORDER BY CUC_NAME", Db.Pattern(filter))
        End Function

        Public Function GetDIagnosis(ByVal filter As String) As DataTable
            Return Db.Table("SELECT IC_CODE, ICC_DESC FROM DIAGNOSIS WHERE UPPER(ICC_DESC) LIKE @p0 ORDER BY ICC_DESC", Db.Pattern(filter))
        End Function

        ''' <summary>Surgeries with a rate without a scheme in the room category, or in every category when none is given.</summary>
        Public Function GetSurgery(ByVal filter As String, ByVal roomCatCode As String) As DataTable
            ' DISTINCT folds the several rate rows a surgery can have in one category, such as one
            ' per MH_CODE, into one row per surgery and category; the hospital itself is not
            ' filtered. An empty roomCatCode lists every category that has a rate.
            Return Db.Table("SELECT DISTINCT S.SR_CODE, S.SRC_DESC, RC.RC_CODE, RC.RCC_DESC ROOMCATEGORY FROM SURGERY S" &
                            " JOIN SURGERYRATE R ON R.SR_CODE = S.SR_CODE AND R.SC_CODE = '' JOIN ROOMCATEGORY RC ON RC.RC_CODE = R.RC_CODE" &
                            " WHERE UPPER(S.SRC_DESC) LIKE @p0 AND (@p1 = '' OR R.RC_CODE = @p1) ORDER BY S.SRC_DESC, RC.RC_CODE", Db.Pattern(filter), If(roomCatCode, ""))
        End Function

        ''' <summary>The surgery's AMT for exactly this room category, scheme and hospital.</summary>
        Public Function GetSurgeryAmt(ByVal srCode As String, ByVal roomCatCode As String, ByVal schemeCode As String, ByVal hoCode As String) As DataTable
            ' There is no fallback to the rate without a scheme, unlike GetThatreAmount, so a
            ' scheme without its own rate gives an empty table. Nothing as schemeCode matches
            ' SC_CODE ''.
            Return Db.Table("SELECT AMT FROM SURGERYRATE WHERE SR_CODE = @p0 AND RC_CODE = @p1 AND SC_CODE = @p2 AND MH_CODE = @p3", srCode, roomCatCode, If(schemeCode, ""), hoCode)
        End Function

        ''' <summary>The theatre charge of the scheme, else the one without a scheme, else 0.</summary>
        Public Function GetThatreAmount(ByVal srCode As String, ByVal roomCatCode As String, ByVal schemeCode As String) As Double
            ' Any non-empty SC_CODE sorts after '', so ORDER BY SC_CODE DESC puts the scheme's row
            ' first. With a scheme rate of 500 and a rate of 400 without a scheme, the result is
            ' 500; without the scheme's row, it is 400; with neither, Db.Scalar gives Nothing and
            ' the result is 0. An empty schemeCode makes the IN list ('', ''), so only the rate
            ' without a scheme counts.
            Return CDbl(If(Db.Scalar("SELECT AMT FROM THEATRERATE WHERE SR_CODE = @p0 AND RC_CODE = @p1 AND SC_CODE IN (@p2, '') ORDER BY SC_CODE DESC LIMIT 1", srCode, roomCatCode, If(schemeCode, "")), 0))
        End Function

        ''' <summary>
        ''' Anaesthesia rates in the room category for the scheme, taking the rate without a scheme
        ''' where the scheme has none. PercentAmount is the rate's percentage of the surgery's AMT for the
        ''' scheme, else without one.
        ''' </summary>
        Public Function GetAnesthesiaTYpe(ByVal filter As String, ByVal srCode As String, ByVal roomCatCode As String, ByVal schemeCode As String) As DataTable
            ' The parameters are the pattern @p0, srCode @p1, roomCatCode @p2 and schemeCode @p3.
            ' The NOT EXISTS accepts a row with SC_CODE '' only when the same anaesthesia and
            ' category have no row for the scheme, so a scheme's own rate hides the one without a
            ' scheme. With PERCENTAGE 20 and a surgery AMT of 10000, PercentAmount is ROUND(20 *
            ' 10000 / 100, 2) = 2000.00.
            Return Db.Table("SELECT A.AN_CODE, A.ANC_DESC, R.AMT, " & ShareOfSurgery("@p1", "@p3") & " PercentAmount, RC.RCC_SHORTNAME RCSHORTNAME" &
                            " FROM ANAESTHESIA A JOIN ANAESTHESIARATE R ON R.AN_CODE = A.AN_CODE JOIN ROOMCATEGORY RC ON RC.RC_CODE = R.RC_CODE" &
                            " WHERE UPPER(A.ANC_DESC) LIKE @p0 AND R.RC_CODE = @p2 AND (R.SC_CODE = @p3 OR (R.SC_CODE = '' AND NOT EXISTS (SELECT 1 FROM ANAESTHESIARATE X" &
                            " WHERE X.AN_CODE = R.AN_CODE AND X.RC_CODE = R.RC_CODE AND X.SC_CODE = @p3))) ORDER BY A.ANC_DESC", Db.Pattern(filter), If(srCode, ""), If(roomCatCode, ""), If(schemeCode, ""))
        End Function

        ''' <summary>The scheme's own anaesthesia rate; PercentSchemeAmount is its percentage of the surgery's AMT for the scheme, else without one.</summary>
        Public Function getAnesthSchemeRate(ByVal srCode As String, ByVal roomCatCode As String, ByVal anCode As String, ByVal schemeCode As String) As DataTable
            ' Only the row for exactly this scheme is returned, so an empty table means the scheme
            ' has no rate of its own. Nothing as schemeCode returns the rate without a scheme.
            Return Db.Table("SELECT R.AMT, " & ShareOfSurgery("@p0", "@p3") & " PercentSchemeAmount FROM ANAESTHESIARATE R WHERE R.RC_CODE = @p1 AND R.AN_CODE = @p2 AND R.SC_CODE = @p3",
                            srCode, roomCatCode, anCode, If(schemeCode, ""))
        End Function

        ''' <summary>
        ''' SQL for the anaesthesia rate R's PERCENTAGE of the surgery's AMT in R's room category, for the
        ''' scheme else without one (0 without a rate), rounded to 2 places; the arguments name the parameters.
        ''' </summary>
        Private Shared Function ShareOfSurgery(ByVal srCodeParameter As String, ByVal schemeParameter As String) As String
            ' The parameter names are pasted in as text so each caller can point at its own @pN:
            ' GetAnesthesiaTYpe passes @p1 and @p3, and getAnesthSchemeRate passes @p0 and @p3.
            ' The scheme's AMT beats the one without a scheme through the same SC_CODE DESC order
            ' as in GetThatreAmount, and IFNULL makes a surgery without a rate give 0.00.
            Return "ROUND(R.PERCENTAGE * IFNULL((SELECT S.AMT FROM SURGERYRATE S WHERE S.SR_CODE = " & srCodeParameter & " AND S.RC_CODE = R.RC_CODE" &
                   " AND S.SC_CODE IN (" & schemeParameter & ", '') ORDER BY S.SC_CODE DESC LIMIT 1), 0) / 100, 2)"
        End Function

        ''' <summary>Investigations priced in the room category for exactly this scheme and hospital.</summary>
        Public Function GetInvestigation(ByVal filter As String, ByVal roomCatCode As String, ByVal schemeCode As String, ByVal hoCode As String) As DataTable
            ' Unlike GetRoomDet, there is no fallback: when a scheme is given, an investigation
            ' that has only a rate without a scheme is left out.
            Return Db.Table("SELECT I.PD_CODE, I.PDC_DESC, R.RATE FROM INVESTIGATION I JOIN INVESTIGATIONRATE R ON R.PD_CODE = I.PD_CODE" &
                            " WHERE UPPER(I.PDC_DESC) LIKE @p0 AND R.RC_CODE = @p1 AND R.SC_CODE = @p2 AND R.MH_CODE = @p3 ORDER BY I.PDC_DESC",
                            Db.Pattern(filter), roomCatCode, If(schemeCode, ""), hoCode)
        End Function

        ''' <summary>The investigation's rate without a scheme in the room category, or 0.</summary>
        Public Function GetInvestigationAmt(ByVal pdCode As String, ByVal roomCatCode As String) As Double
            ' Not limited to a hospital. When several hospitals rate the investigation, ORDER BY
            ' MH_CODE LIMIT 1 takes the one with the lowest MH_CODE; no rate gives Nothing and so
            ' 0.
            Return CDbl(If(Db.Scalar("SELECT RATE FROM INVESTIGATIONRATE WHERE PD_CODE = @p0 AND RC_CODE = @p1 AND SC_CODE = '' ORDER BY MH_CODE LIMIT 1", pdCode, roomCatCode), 0))
        End Function

        ''' <summary>The rooms of the category with their days and day rate for the scheme, else without a scheme.</summary>
        Public Function GetRoomDet(ByVal filter As String, ByVal roomCatCode As String, ByVal schemeCode As String, ByVal hoCode As String) As DataTable
            ' The rate join is an inner join, so a room with no rate for the hospital is left out.
            ' For each room, the scheme's rate wins, and the rate without a scheme is used only
            ' when the scheme has none in that hospital. The aliases match AssessmentRoomsDto's
            ' property names.
            Return Db.Table("SELECT D.RD_CODE AssessmentRoomCode, D.RDC_DESC AssessmentRoomDet, D.RD_DAYS AssessmentRoomDays, R.RATE AssessmentRoomRate" &
                            " FROM ROOMDETAIL D JOIN ROOMRATE R ON R.RD_CODE = D.RD_CODE AND R.RC_CODE = D.RC_CODE AND R.MH_CODE = @p3 AND (R.SC_CODE = @p2 OR (R.SC_CODE = ''" &
                            " AND NOT EXISTS (SELECT 1 FROM ROOMRATE X WHERE X.RD_CODE = R.RD_CODE AND X.RC_CODE = R.RC_CODE AND X.MH_CODE = R.MH_CODE AND X.SC_CODE = @p2)))" &
                            " WHERE UPPER(D.RDC_DESC) LIKE @p0 AND D.RC_CODE = @p1 ORDER BY D.RD_CODE", Db.Pattern(filter), roomCatCode, If(schemeCode, ""), hoCode)
        End Function

        Public Function GetAdmnReqDetails(ByVal assessmentCode As String) As DataTable
            ' Requests come newest first, and the inner join drops a request whose doctor is not
            ' in DOCTOR.
            Return Db.Table("SELECT D.DOC_NAME, D.DO_CODE FROM ADMNREQUEST Q JOIN DOCTOR D ON D.DO_CODE = Q.DO_CODE WHERE Q.PAN_CODE = @p0 ORDER BY Q.ADMNSLNO DESC", assessmentCode)
        End Function

        ''' <summary>The stored assessment with its lists and admission request, or Nothing when no assessment meets the criteria.</summary>
        Public Function GetPatientAssessment(ByVal criteria As Criteria) As PAssessmentDto
            Dim values As New List(Of Object)
            ' Only these two fields are accepted; any other field makes Db.Where throw.
            Dim columns As New Dictionary(Of String, String) From {{"AssessmentCode", "A.PAN_CODE"}, {"PtNo", "A.PT_NO"}}
            ' The LEFT JOINs keep the assessment when a code has no description row. ADMNSLNO is
            ' the highest request number for the assessment, or NULL when there is none.
            Dim sql As String = Db.Where("SELECT A.*, D.DOC_NAME, RS.RSC_DESC, RC.RCC_DESC, PT.PTC_DESC, CU.CUC_NAME," &
                " CASE A.PAN_INSTYPE WHEN 'T' THEN (SELECT TPA_NAME FROM TPA WHERE TP_CODE = A.PAN_TPAINSCODE) ELSE (SELECT INC_DESC FROM INSURANCE WHERE IN_CODE = A.PAN_TPAINSCODE) END TPAINSDESC," &
                " CASE A.PAN_ASSINSTYPE WHEN 'T' THEN (SELECT TPA_NAME FROM TPA WHERE TP_CODE = A.PAN_ASSTPAINSCODE) ELSE (SELECT INC_DESC FROM INSURANCE WHERE IN_CODE = A.PAN_ASSTPAINSCODE) END ASSTPAINSDESC," &
                " (SELECT MAX(ADMNSLNO) FROM ADMNREQUEST Q WHERE Q.PAN_CODE = A.PAN_CODE) ADMNSLNO FROM PATASSESSMENT A" &
                " LEFT JOIN DOCTOR D ON D.DO_CODE = A.DO_CODE LEFT JOIN ADMISSIONREASON RS ON RS.RS_CODE = A.RS_CODE" &
                " LEFT JOIN ROOMCATEGORY RC ON RC.RC_CODE = A.RC_CODE LEFT JOIN PATIENTTYPE PT ON PT.PT_CODE = A.PT_CODE" &
                " LEFT JOIN COMPANY CU ON CU.CU_CODE = A.CU_CODE WHERE 1 = 1", criteria, columns, values)
            ' Rows are ordered by highest PAN_CODE first with LIMIT 1. So criteria matching
            ' several assessments, such as PtNo alone, give the latest one, and no criteria gives
            ' the latest of all.
            Dim dt As DataTable = Db.Table(sql & " ORDER BY A.PAN_CODE DESC LIMIT 1", values.ToArray)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = dt.Rows(0)
            ' The Decimal properties take the column values directly through implicit conversion,
            ' so their columns must not be NULL.
            Dim dto As New PAssessmentDto With {
                .AssessmentCode = CLng(r("PAN_CODE")), .AssessmentNo = Db.Text(r("PAN_NO")), .Pt_No = Db.Text(r("PT_NO")), .Ip_No = Db.Text(r("IP_NO")),
                .MH_CODE = Db.Text(r("MH_CODE")), .UserCode = Db.Text(r("USERCODE")), .ASSREASONCODE = Db.Text(r("PAN_ASSREASONCODE")),
                .ADMREASONCODE = Db.Text(r("RS_CODE")), .ADMREASON = Db.Text(r("RSC_DESC")), .DOCODE = Db.Text(r("DO_CODE")), .DOCNAME = Db.Text(r("DOC_NAME")),
                .ROOMCATCODE = Db.Text(r("RC_CODE")), .ROOMCATEGORY = Db.Text(r("RCC_DESC")), .PATIENTTYPE = Db.Text(r("PT_CODE")), .PATIENTTYPEDESC = Db.Text(r("PTC_DESC")),
                .SPECIALIMPLANTS = Db.Text(r("PAN_SPECIALIMPLANTS")), .ESTIMPLANTSCOST = r("PAN_ESTIMPLANTSCOST"), .SPECIALDISPOSABLES = Db.Text(r("PAN_SPECIALDISPOSABLES")),
                .ESTDISPOSABLESCOST = r("PAN_ESTDISPOSABLESCOST"), .BLOODTRANSUNITS = r("PAN_BLOODTRANSUNITS"), .VENTILATOR = Db.Text(r("PAN_VENTILATOR")),
                .SPECIALINVESTIGATION = Db.Text(r("PAN_SPECIALINVESTIGATION")), .PNROOMDAYS = r("PAN_PNROOMDAYS"), .ICUROOMDAYS = r("PAN_ICUROOMDAYS"),
                .MEDICASHLESS = Db.Text(r("PAN_MEDICASHLESS")), .TPAINSCODE = Db.Text(r("PAN_TPAINSCODE")), .TPAINSDESC = Db.Text(r("TPAINSDESC")), .INSTYPE = Db.Text(r("PAN_INSTYPE")),
                .DOCTORREMARKS = Db.Text(r("PAN_DOCTORREMARKS")), .RINAME = Db.Text(r("PAN_RINAME")), .RELATION = Db.Text(r("PAN_RELATION")),
                .PROCCUPATIONCODE = Db.Text(r("PAN_PROCCUPATIONCODE")), .PROCCUPATIONDESC = "", .Organisation = Db.Text(r("PAN_ORGANISATION")),
                .PRORGANISATIONCODE = Db.Text(r("PAN_PRORGANISATIONCODE")), .PRORGANISATION = "", .PAYCASH = Db.Text(r("PAN_PAYCASH")),
                .PAYCORPCR = Db.Text(r("PAN_PAYCORPCR")), .PAYCOMPANY = Db.Text(r("CU_CODE")), .PAYCOMPANYNAME = Db.Text(r("CUC_NAME")),
                .PAYINSURANCE = Db.Text(r("PAN_PAYINSURANCE")), .ASSTPAINSCODE = Db.Text(r("PAN_ASSTPAINSCODE")), .ASSTPAINSDESC = Db.Text(r("ASSTPAINSDESC")),
                .ASSINSTYPE = Db.Text(r("PAN_ASSINSTYPE")), .INS_SLNO = Db.Text(r("INS_SLNO")), .SC_CODE = Db.Text(r("SC_CODE")), .APPR_DAY = r("PAN_APPR_DAY"),
                .APPR_AMT = r("PAN_APPR_AMT"), .LetterNo = Db.Text(r("PAN_LETTERNO")), .IMPLANT_AMT = r("PAN_IMPLANT_AMT"),
                .SPECIALDISPOSABLES_AMT = r("PAN_DISPOSABLES_AMT"), .SPECIALINVESTIGATION_AMT = r("PAN_INVESTIGATION_AMT"), .SURGERY_AMT = r("PAN_SURGERY_AMT"),
                .ROOM_AMT = r("PAN_ROOM_AMT"), .InvestigationCost = r("PAN_INVESTIGATIONCOST"), .MedicationAndOtherCharges = r("PAN_MEDICATIONCHARGES"),
                .TOTAL_AMT = r("PAN_TOTAL_AMT"), .ESTAMOUNT = r("PAN_ESTAMOUNT"), .TOBEADVCOLLECTED = r("PAN_TOBEADVCOLLECTED"),
                .PREVESTAMOUNT = r("PAN_PREVESTAMOUNT"), .PREVADVCOLLECTED = r("PAN_PREVADVCOLLECTED"), .REMARKS = Db.Text(r("PAN_REMARKS")),
                .ASSESSMENTPENDING = Db.Text(r("PAN_PENDING")), .FINAL_ASSESSMENT = Db.Text(r("PAN_FINAL")), .ADMNSLNO = Db.Text(r("ADMNSLNO")),
                .AssSurgeryDtoList = New List(Of AssessmentSurgeryDto), .AssInvestDtoList = New List(Of AssessmentInvestigationDto),
                .AssRoomDtoList = New List(Of AssessmentRoomsDto)}
            ' A NULL date leaves the Date default, which Save turns back into NULL.
            If Not IsDBNull(r("PAN_ASMTDATE")) Then dto.ASMTDATE = r("PAN_ASMTDATE")
            If Not IsDBNull(r("PAN_ADDDATE")) Then dto.ADDDATE = r("PAN_ADDDATE")
            If Not IsDBNull(r("PAN_EXADMDATE")) Then dto.EXADMDATE = r("PAN_EXADMDATE")
            ' ADMN is derived, not stored: it is True whenever the subquery found a request.
            dto.ADMN = dto.ADMNSLNO <> ""

            ' Rows come in SLNO order, which Save assigns from list order, so the list reads back
            ' as it was saved.
            For Each s As DataRow In Db.Table("SELECT S.*, SR.SRC_DESC, AN.ANC_DESC, D.DOC_NAME FROM PATASSSURGERY S LEFT JOIN SURGERY SR ON SR.SR_CODE = S.SR_CODE" &
                    " LEFT JOIN ANAESTHESIA AN ON AN.AN_CODE = S.AN_CODE LEFT JOIN DOCTOR D ON D.DO_CODE = S.DO_CODE WHERE S.PAN_CODE = @p0 ORDER BY S.SLNO", dto.AssessmentCode).Rows
                Dim surgery As New AssessmentSurgeryDto With {.AssessmentCode = dto.AssessmentCode, .SurgeryCode = Db.Text(s("SR_CODE")), .SurgeryDesc = Db.Text(s("SRC_DESC")),
                    .AnathesiaCode = Db.Text(s("AN_CODE")), .AnathesiaType = Db.Text(s("ANC_DESC")), .RoomCatCode = Db.Text(s("RC_CODE")), .SurgenCode = Db.Text(s("DO_CODE")),
                    .SurgName = Db.Text(s("DOC_NAME")), .TotalAmount = s("TOTAL_AMT"), .SurgeryBalenceAmount = s("SURGERY_AMT"), .TheatreCharge = s("THEATRE_AMT"),
                    .AnesthesiaCharge = s("ANAESTHESIA_AMT")}
                If Not IsDBNull(s("EXPTDATE")) Then surgery.AssSurgeryExptDate = s("EXPTDATE")
                dto.AssSurgeryDtoList.Add(surgery)
            Next
            ' The LEFT JOIN keeps rows whose investigation no longer exists, with a description of
            ' "".
            For Each i As DataRow In Db.Table("SELECT V.PD_CODE, I.PDC_DESC, V.TOTAL_AMT FROM PATASSINVESTIGATION V LEFT JOIN INVESTIGATION I ON I.PD_CODE = V.PD_CODE" &
                    " WHERE V.PAN_CODE = @p0 ORDER BY V.SLNO", dto.AssessmentCode).Rows
                dto.AssInvestDtoList.Add(New AssessmentInvestigationDto With {.AssessmentCode = dto.AssessmentCode, .InvestigationCode = Db.Text(i("PD_CODE")),
                    .InvestigationDesc = Db.Text(i("PDC_DESC")), .TotalAmount = i("TOTAL_AMT")})
            Next
            ' The room description is looked up under the assessment's current RC_CODE, taken from
            ' PATASSESSMENT. After a category change, rooms of the old category read back with ""
            ' as their description.
            For Each m As DataRow In Db.Table("SELECT R.RD_CODE, D.RDC_DESC, R.DAYS, R.RATE, R.TOTAL_AMT FROM PATASSROOM R JOIN PATASSESSMENT A ON A.PAN_CODE = R.PAN_CODE" &
                    " LEFT JOIN ROOMDETAIL D ON D.RD_CODE = R.RD_CODE AND D.RC_CODE = A.RC_CODE" &
                    " WHERE R.PAN_CODE = @p0 ORDER BY R.SLNO", dto.AssessmentCode).Rows
                dto.AssRoomDtoList.Add(New AssessmentRoomsDto With {.AssessmentCode = dto.AssessmentCode, .AssessmentRoomCode = Db.Text(m("RD_CODE")),
                    .AssessmentRoomDet = Db.Text(m("RDC_DESC")), .AssessmentRoomDays = m("DAYS"), .AssessmentRoomRate = m("RATE"), .TotalAmount = m("TOTAL_AMT")})
            Next
            If dto.ADMN Then
                ' The newest request is taken without a row count check, so its DO_CODE must match
                ' a DOCTOR row.
                Dim request As DataRow = Db.Table("SELECT Q.DO_CODE, D.DOC_NAME, Q.REMARKS FROM ADMNREQUEST Q JOIN DOCTOR D ON D.DO_CODE = Q.DO_CODE WHERE Q.ADMNSLNO = @p0", dto.ADMNSLNO).Rows(0)
                dto.REQDOCODE = Db.Text(request("DO_CODE"))
                dto.REQDOCNAME = Db.Text(request("DOC_NAME"))
                dto.ADMNREMARKS = Db.Text(request("REMARKS"))
            End If
            Return dto
        End Function

        ''' <summary>
        ''' Stores a new assessment (AssessmentCode 0) or updates the one with the code, replacing its
        ''' surgery, investigation and room rows, and raises or updates its admission request when
        ''' ADMN is set. Returns the DTO with its code and number.
        ''' </summary>
        Public Function Save(ByVal dto As PAssessmentDto) As PAssessmentDto
            ' Columns and values pair by position, and the position is the parameter number, so a
            ' new column needs its value at the same place in the list below. Both lists hold 56
            ' entries, @p0 to @p55, so the 57th value appended later is @p56: PAN_NO on insert and
            ' PAN_CODE on update.
            Dim columns() As String = {"PT_NO", "IP_NO", "MH_CODE", "USERCODE", "PAN_ASMTDATE", "PAN_ADDDATE", "PAN_EXADMDATE", "PAN_ASSREASONCODE", "RS_CODE",
                "DO_CODE", "RC_CODE", "PT_CODE", "PAN_SPECIALIMPLANTS", "PAN_ESTIMPLANTSCOST", "PAN_SPECIALDISPOSABLES", "PAN_ESTDISPOSABLESCOST",
                "PAN_BLOODTRANSUNITS", "PAN_VENTILATOR", "PAN_SPECIALINVESTIGATION", "PAN_PNROOMDAYS", "PAN_ICUROOMDAYS", "PAN_MEDICASHLESS", "PAN_TPAINSCODE",
                "PAN_INSTYPE", "PAN_DOCTORREMARKS", "PAN_RINAME", "PAN_RELATION", "PAN_PROCCUPATIONCODE", "PAN_ORGANISATION", "PAN_PRORGANISATIONCODE",
                "PAN_PAYCASH", "PAN_PAYCORPCR", "CU_CODE", "PAN_PAYINSURANCE", "PAN_ASSTPAINSCODE", "PAN_ASSINSTYPE", "INS_SLNO", "SC_CODE", "PAN_APPR_DAY",
                "PAN_APPR_AMT", "PAN_LETTERNO", "PAN_IMPLANT_AMT", "PAN_DISPOSABLES_AMT", "PAN_INVESTIGATION_AMT", "PAN_SURGERY_AMT", "PAN_ROOM_AMT",
                "PAN_INVESTIGATIONCOST", "PAN_MEDICATIONCHARGES", "PAN_TOTAL_AMT", "PAN_ESTAMOUNT", "PAN_TOBEADVCOLLECTED", "PAN_PREVESTAMOUNT",
                "PAN_PREVADVCOLLECTED", "PAN_REMARKS", "PAN_PENDING", "PAN_FINAL"}
            Dim values As New List(Of Object) From {dto.Pt_No, dto.Ip_No, dto.MH_CODE, dto.UserCode, DateOrNull(dto.ASMTDATE), DateOrNull(dto.ADDDATE),
                DateOrNull(dto.EXADMDATE), dto.ASSREASONCODE, dto.ADMREASONCODE, dto.DOCODE, dto.ROOMCATCODE, dto.PATIENTTYPE, dto.SPECIALIMPLANTS,
                dto.ESTIMPLANTSCOST, dto.SPECIALDISPOSABLES, dto.ESTDISPOSABLESCOST, dto.BLOODTRANSUNITS, dto.VENTILATOR, dto.SPECIALINVESTIGATION,
                dto.PNROOMDAYS, dto.ICUROOMDAYS, dto.MEDICASHLESS, dto.TPAINSCODE, dto.INSTYPE, dto.DOCTORREMARKS, dto.RINAME, dto.RELATION,
                dto.PROCCUPATIONCODE, dto.Organisation, dto.PRORGANISATIONCODE, dto.PAYCASH, dto.PAYCORPCR, dto.PAYCOMPANY, dto.PAYINSURANCE,
                dto.ASSTPAINSCODE, dto.ASSINSTYPE, dto.INS_SLNO, dto.SC_CODE, dto.APPR_DAY, dto.APPR_AMT, dto.LetterNo, dto.IMPLANT_AMT,
                dto.SPECIALDISPOSABLES_AMT, dto.SPECIALINVESTIGATION_AMT, dto.SURGERY_AMT, dto.ROOM_AMT, dto.InvestigationCost,
                dto.MedicationAndOtherCharges, dto.TOTAL_AMT, dto.ESTAMOUNT, dto.TOBEADVCOLLECTED, dto.PREVESTAMOUNT, dto.PREVADVCOLLECTED, dto.REMARKS,
                dto.ASSESSMENTPENDING, dto.FINAL_ASSESSMENT}
            ' Nothing strings become "", so text columns get '' rather than NULL. The DBNull.Value
            ' from DateOrNull is not Nothing, so those columns stay NULL.
            For i As Integer = 0 To values.Count - 1
                If values(i) Is Nothing Then values(i) = ""
            Next
            ' All writes share one transaction. Leaving the Using block through an exception
            ' disposes the transaction uncommitted, which rolls back the header, the details and
            ' the request together.
            Using con As MySqlConnection = Db.Open(), tran As MySqlTransaction = con.BeginTransaction()
                If dto.AssessmentCode = 0 Then
                    ' The number is the hospital's assessment count plus one, read inside the
                    ' transaction: with 41 rows for MH_CODE "H1", PAN_NO becomes "H1/00042". The
                    ' format pads to five digits and grows past 99999.
                    Dim number As Object = Db.Command(con, tran, "SELECT COUNT(*) + 1 FROM PATASSESSMENT WHERE MH_CODE = @p0", {dto.MH_CODE}).ExecuteScalar()
                    values.Add(dto.MH_CODE & "/" & CLng(number).ToString("00000"))
                    ' Enumerable.Range(0, 57) joined with ", @p" after "@p" gives "@p0, @p1, ...
                    ' @p56", matching the columns plus PAN_NO. PAD_ADDDATE is set to CURDATE()
                    ' here and never updated.
                    Db.Command(con, tran, "INSERT INTO PATASSESSMENT (" & String.Join(", ", columns) & ", PAN_NO, PAD_ADDDATE) VALUES (@p" &
                        String.Join(", @p", Enumerable.Range(0, values.Count)) & ", CURDATE())", values).ExecuteNonQuery()
                    ' LAST_INSERT_ID() is kept per connection, so on this connection it is the key
                    ' just inserted.
                    dto.AssessmentCode = CLng(Db.Command(con, tran, "SELECT LAST_INSERT_ID()", {}).ExecuteScalar())
                Else
                    values.Add(dto.AssessmentCode)
                    ' The indexed Select gives "PT_NO = @p0, IP_NO = @p1, ..." and the key is
                    ' @p56, so PAN_NO and PAD_ADDDATE keep their stored values. With
                    ' MySqlConnector's default UseAffectedRows=false, the count is rows matched,
                    ' so an unchanged assessment still counts. Only a missing code throws, and it
                    ' does so before anything is deleted.
                    If Db.Command(con, tran, "UPDATE PATASSESSMENT SET " & String.Join(", ", columns.Select(Function(c, i) c & " = @p" & i)) &
                            " WHERE PAN_CODE = @p" & columns.Length, values).ExecuteNonQuery() = 0 Then
                        Throw New ArgumentException("No assessment " & dto.AssessmentCode)
                    End If
                    ' The detail rows are deleted and rebuilt from the lists below, so each save
                    ' must carry complete lists; a row left out of a list is gone.
                    For Each detail As String In {"PATASSSURGERY", "PATASSINVESTIGATION", "PATASSROOM"}
                        Db.Command(con, tran, "DELETE FROM " & detail & " WHERE PAN_CODE = @p0", {dto.AssessmentCode}).ExecuteNonQuery()
                    Next
                End If
                ' Read back on both paths, so the caller sees the stored number even on an update.
                dto.AssessmentNo = CStr(Db.Command(con, tran, "SELECT PAN_NO FROM PATASSESSMENT WHERE PAN_CODE = @p0", {dto.AssessmentCode}).ExecuteScalar())

                ' Each list numbers its rows SLNO from 1, and the count resets before the next
                ' list.
                Dim slNo As Integer = 0
                For Each s As AssessmentSurgeryDto In If(dto.AssSurgeryDtoList, New List(Of AssessmentSurgeryDto))
                    slNo += 1
                    ' A Nothing room category, anaesthesia or surgeon code is stored as '', and
                    ' the default expected date is stored as NULL.
                    Db.Command(con, tran, "INSERT INTO PATASSSURGERY (PAN_CODE, SLNO, SR_CODE, RC_CODE, AN_CODE, DO_CODE, EXPTDATE, TOTAL_AMT, SURGERY_AMT, THEATRE_AMT," &
                        " ANAESTHESIA_AMT) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)", {dto.AssessmentCode, slNo, s.SurgeryCode, If(s.RoomCatCode, ""),
                        If(s.AnathesiaType, ""), If(s.SurgenCode, ""), DateOrNull(s.AssSurgeryExptDate), s.TotalAmount, s.SurgeryBalenceAmount, s.TheatreCharge,
                        s.AnesthesiaCharge}).ExecuteNonQuery()
                Next
                slNo = 0
                For Each v As AssessmentInvestigationDto In If(dto.AssInvestDtoList, New List(Of AssessmentInvestigationDto))
                    slNo += 1
                    Db.Command(con, tran, "INSERT INTO PATASSINVESTIGATION (PAN_CODE, SLNO, PD_CODE, TOTAL_AMT) VALUES (@p0, @p1, @p2, @p3)",
                        {dto.AssessmentCode, slNo, v.InvestigationCode, v.TotalAmount}).ExecuteNonQuery()
                Next
                slNo = 0
                For Each m As AssessmentRoomsDto In If(dto.AssRoomDtoList, New List(Of AssessmentRoomsDto))
                    slNo += 1
                    Db.Command(con, tran, "INSERT INTO PATASSROOM (PAN_CODE, SLNO, RD_CODE, DAYS, RATE, TOTAL_AMT) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                        {dto.AssessmentCode, slNo, m.AssessmentRoomCode, m.AssessmentRoomDays, m.AssessmentRoomRate, m.TotalAmount}).ExecuteNonQuery()
                Next

                If dto.ADMN Then
                    ' A blank ADMNSLNO inserts a new request dated CURDATE() and takes its key
                    ' from LAST_INSERT_ID(); a given ADMNSLNO updates that request.
                    If If(dto.ADMNSLNO, "").Trim = "" Then
                        Db.Command(con, tran, "INSERT INTO ADMNREQUEST (PAN_CODE, PT_NO, MH_CODE, DO_CODE, REMARKS, USERCODE, REQDATE) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, CURDATE())",
                            {dto.AssessmentCode, dto.Pt_No, dto.MH_CODE, dto.REQDOCODE, If(dto.ADMNREMARKS, ""), If(dto.UserCode, "")}).ExecuteNonQuery()
                        dto.ADMNSLNO = CStr(Db.Command(con, tran, "SELECT LAST_INSERT_ID()", {}).ExecuteScalar())
                    Else
                        ' Matching PAN_CODE as well as ADMNSLNO means a request number from
                        ' another assessment updates nothing, and no error is raised.
                        Db.Command(con, tran, "UPDATE ADMNREQUEST SET DO_CODE = @p0, REMARKS = @p1 WHERE ADMNSLNO = @p2 AND PAN_CODE = @p3",
                            {dto.REQDOCODE, If(dto.ADMNREMARKS, ""), dto.ADMNSLNO, dto.AssessmentCode}).ExecuteNonQuery()
                    End If
                    ' The requesting doctor's name is refreshed on every save with ADMN set.
                    dto.REQDOCNAME = CStr(Db.Command(con, tran, "SELECT DOC_NAME FROM DOCTOR WHERE DO_CODE = @p0", {dto.REQDOCODE}).ExecuteScalar())
                End If
                ' Reached only when every statement above has succeeded.
                tran.Commit()
            End Using
            Return dto
        End Function

        ''' <summary>Replaces the assessment's totals per room category with the given ones.</summary>
        Public Function SaveRecalculateWithAllRooms(ByVal totals As List(Of AssessmentRecalculateReferenceDto)) As Boolean
            ' The whole list uses one transaction, so either every listed assessment is replaced
            ' or none is.
            Using con As MySqlConnection = Db.Open(), tran As MySqlTransaction = con.BeginTransaction()
                ' All deletes run before any insert, so several entries for the same code all
                ' remain. Assessments not in the list keep their rows.
                For Each code As Long In totals.Select(Function(t) t.AssessmentCode).Distinct
                    Db.Command(con, tran, "DELETE FROM ASSRECALCULATE WHERE PAN_CODE = @p0", {code}).ExecuteNonQuery()
                Next
                For Each t As AssessmentRecalculateReferenceDto In totals
                    Db.Command(con, tran, "INSERT INTO ASSRECALCULATE (PAN_CODE, SLNO, RC_CODE, TOTAL_AMT, MH_CODE, USERCODE) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                        {t.AssessmentCode, t.AssRoomSlNo, t.AssessmentRoomCode, t.TotalAmount, t.MultiHospitalCode, If(t.UserCode, "")}).ExecuteNonQuery()
                Next
                tran.Commit()
            End Using
            ' An empty list changes nothing and returns False.
            Return totals.Count > 0
        End Function

        Private Shared Function DateOrNull(ByVal value As Date) As Object
            ' value = Nothing compares with the Date default, 01/01/0001 00:00:00, which becomes
            ' NULL; any other date is stored with its time of day.
            Return If(value = Nothing, DBNull.Value, CObj(value))
        End Function

    End Class

End Namespace
