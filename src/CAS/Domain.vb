Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' One patient assessment: the form's fields, the three detail lists and, when ADMN is set,
    ''' the admission request raised with it.
    ''' </summary>
    Public Class PAssessmentDto
        ''' <summary>
        ''' Zero makes Save insert a new row and then set this from LAST_INSERT_ID(). Any other
        ''' value makes Save update the row with that PAN_CODE, throwing ArgumentException when no
        ''' row matches.
        ''' </summary>
        Public Property AssessmentCode As Long
        ''' <summary>
        ''' Save sets this from the stored PAN_NO and does not write it from here, so a number the
        ''' caller puts in is replaced.
        ''' </summary>
        Public Property AssessmentNo As String
        Public Property Pt_No As String
        Public Property Ip_No As String
        Public Property MH_CODE As String
        Public Property UserCode As String
        ''' <summary>
        ''' The Date default, 01/01/0001 00:00, means no date. Save stores NULL for it through
        ''' DateOrNull, and GetPatientAssessment leaves the default when the column is NULL. ADDDATE
        ''' and EXADMDATE follow the same rule.
        ''' </summary>
        Public Property ASMTDATE As Date
        Public Property ADDDATE As Date
        Public Property EXADMDATE As Date
        Public Property ASSREASONCODE As String
        ''' <summary>
        ''' Stored as RS_CODE. ADMREASON is filled from ADMISSIONREASON on read and is not among the
        ''' columns Save writes; the same holds for DOCNAME, ROOMCATEGORY and PATIENTTYPEDESC.
        ''' </summary>
        Public Property ADMREASONCODE As String
        Public Property ADMREASON As String
        Public Property DOCODE As String
        Public Property DOCNAME As String
        Public Property ROOMCATCODE As String
        Public Property ROOMCATEGORY As String
        Public Property PATIENTTYPE As String
        Public Property PATIENTTYPEDESC As String
        Public Property SPECIALIMPLANTS As String
        ''' <summary>
        ''' GetPatientAssessment assigns this and the other Decimal columns straight from the row
        ''' without a NULL check, so their columns must hold numbers for a read to succeed.
        ''' </summary>
        Public Property ESTIMPLANTSCOST As Decimal
        Public Property SPECIALDISPOSABLES As String
        Public Property ESTDISPOSABLESCOST As Decimal
        Public Property BLOODTRANSUNITS As Decimal
        Public Property VENTILATOR As String
        Public Property SPECIALINVESTIGATION As String
        Public Property PNROOMDAYS As Decimal
        Public Property ICUROOMDAYS As Decimal
        Public Property MEDICASHLESS As String
        ''' <summary>
        ''' With INSTYPE 'T', this code is looked up in TPA for TPAINSDESC; with any other INSTYPE,
        ''' it is looked up in INSURANCE. ASSTPAINSCODE and ASSINSTYPE pair the same way.
        ''' </summary>
        Public Property TPAINSCODE As String
        Public Property TPAINSDESC As String
        Public Property INSTYPE As String
        Public Property DOCTORREMARKS As String
        Public Property RINAME As String
        Public Property RELATION As String
        Public Property PROCCUPATIONCODE As String
        ''' <summary>
        ''' GetPatientAssessment always sets this and PRORGANISATION to "", and Save stores neither,
        ''' so only the codes survive a round trip.
        ''' </summary>
        Public Property PROCCUPATIONDESC As String
        Public Property Organisation As String
        Public Property PRORGANISATIONCODE As String
        Public Property PRORGANISATION As String
        Public Property PAYCASH As String
        Public Property PAYCORPCR As String
        Public Property PAYCOMPANY As String
        Public Property PAYCOMPANYNAME As String
        Public Property PAYINSURANCE As String
        Public Property ASSTPAINSCODE As String
        Public Property ASSTPAINSDESC As String
        Public Property ASSINSTYPE As String
        Public Property INS_SLNO As String
        Public Property SC_CODE As String
        Public Property APPR_DAY As Decimal
        Public Property APPR_AMT As Decimal
        Public Property LetterNo As String
        Public Property IMPLANT_AMT As Decimal
        Public Property SPECIALDISPOSABLES_AMT As Decimal
        Public Property SPECIALINVESTIGATION_AMT As Decimal
        Public Property SURGERY_AMT As Decimal
        Public Property ROOM_AMT As Decimal
        Public Property InvestigationCost As Decimal
        Public Property MedicationAndOtherCharges As Decimal
        Public Property TOTAL_AMT As Decimal
        Public Property ESTAMOUNT As Decimal
        Public Property TOBEADVCOLLECTED As Decimal
        Public Property PREVESTAMOUNT As Decimal
        Public Property PREVADVCOLLECTED As Decimal
        Public Property REMARKS As String
        ''' <summary>Stays "Y" until the completed box is ticked.</summary>
        Public Property ASSESSMENTPENDING As String = "Y"
        Public Property FINAL_ASSESSMENT As String = "N"
        ''' <summary>
        ''' On read, this is True exactly when an ADMNREQUEST row exists for the assessment. On
        ''' save, True makes Save insert a request when ADMNSLNO is blank and update that request
        ''' otherwise; False leaves stored requests as they are.
        ''' </summary>
        Public Property ADMN As Boolean
        ''' <summary>
        ''' On read, this is the highest ADMNSLNO among the assessment's requests; after Save
        ''' inserts a request, it is the new key.
        ''' </summary>
        Public Property ADMNSLNO As String
        Public Property ADMNREMARKS As String
        Public Property REQDOCODE As String
        Public Property REQDOCNAME As String
        ''' <summary>
        ''' Save treats Nothing as an empty list and numbers each list's rows SLNO 1, 2, ... in list
        ''' order. Reads return rows in SLNO order, so list order survives a round trip.
        ''' </summary>
        Public Property AssSurgeryDtoList As List(Of AssessmentSurgeryDto)
        Public Property AssInvestDtoList As List(Of AssessmentInvestigationDto)
        Public Property AssRoomDtoList As List(Of AssessmentRoomsDto)
    End Class

    ''' <summary>
    ''' A surgery row. On save AnathesiaType carries the anaesthesia code; read back, it holds the
    ''' anaesthesia's name and AnathesiaCode the code.
    ''' </summary>
    Public Class AssessmentSurgeryDto
        Public Property AssessmentCode As Long
        Public Property AssSurgeryExptDate As Date
        Public Property SurgeryCode As String
        Public Property SurgeryDesc As String
        Public Property AnathesiaType As String
        Public Property AnathesiaCode As String
        Public Property RoomCatCode As String
        Public Property SurgenCode As String
        Public Property SurgName As String
        ''' <summary>
        ''' Stored as TOTAL_AMT, with SurgeryBalenceAmount, TheatreCharge and AnesthesiaCharge
        ''' stored as SURGERY_AMT, THEATRE_AMT and ANAESTHESIA_AMT; nothing here adds them up.
        ''' </summary>
        Public Property TotalAmount As Decimal
        Public Property SurgeryBalenceAmount As Decimal
        Public Property TheatreCharge As Decimal
        Public Property AnesthesiaCharge As Decimal
    End Class

    Public Class AssessmentInvestigationDto
        Public Property AssessmentCode As Long
        Public Property InvestigationCode As String
        Public Property InvestigationDesc As String
        Public Property TotalAmount As Decimal
    End Class

    ''' <summary>A room charge row; TotalAmount holds the rate for one day.</summary>
    Public Class AssessmentRoomsDto
        Public Property AssessmentCode As Long
        ''' <summary>
        ''' Stored as RD_CODE. On read, AssessmentRoomDet comes from ROOMDETAIL under the
        ''' assessment's own RC_CODE, so it is "" for a room of another category.
        ''' </summary>
        Public Property AssessmentRoomCode As String
        Public Property AssessmentRoomDet As String
        Public Property AssessmentRoomDays As Decimal
        Public Property AssessmentRoomRate As Decimal
        Public Property TotalAmount As Decimal
    End Class

    ''' <summary>The total of an assessment priced in one room category.</summary>
    Public Class AssessmentRecalculateReferenceDto
        ''' <summary>
        ''' SaveRecalculateWithAllRooms deletes every ASSRECALCULATE row of each AssessmentCode in
        ''' its list before inserting, so one list must carry all of an assessment's categories.
        ''' </summary>
        Public Property AssessmentCode As Long
        Public Property AssRoomSlNo As Integer
        Public Property AssessmentRoomCode As String
        Public Property TotalAmount As Decimal
        Public Property MultiHospitalCode As String
        Public Property UserCode As String
    End Class

    Public Class InsuranceDto
        Public Property InsuranceName As String
        Public Property TPAId As String
        Public Property TPAName As String
        Public Property PolicyName As String
        Public Property PolicyNumber As String
    End Class

    Public Class HospitalDto
        ''' <summary>
        ''' Read from DECIMALPLACES with CInt, so a NULL there makes HospitalBLL.Retrieve throw.
        ''' </summary>
        Public Property HospitalDecimal As Integer
    End Class

    ''' <summary>
    ''' Conditions of a lookup, each a field, an operator and a value. The business classes turn
    ''' the fields into their own columns and pass the values as parameters.
    ''' </summary>
    Public Class Criteria
        ''' <summary>
        ''' Each entry is {field, operator, joiner}, and Values holds the matching value at the same
        ''' index. Db.Where reads both lists by that index, and only Add and Clear change them,
        ''' which keeps them in step.
        ''' </summary>
        Friend ReadOnly Items As New List(Of String())
        Friend ReadOnly Values As New List(Of Object)

        Public Sub Add(ByVal field As String, ByVal op As String, ByVal value As Object, ByVal joiner As String)
            ' A joiner of "" or Nothing becomes "AND". Field, operator and joiner are checked only
            ' when Db.Where builds the SQL, where they follow SQL precedence: adding a, then b
            ' with "OR", gives "1 = 1 AND a OR b".
            Items.Add(New String() {field, op, If(joiner = "", "AND", joiner)})
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Items.Clear()
            Values.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

End Namespace
