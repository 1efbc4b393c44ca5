Namespace Cylaza.Mediware.CAS.Core

    Public Class PatientBLL

        ''' <summary>Trims and upper-cases a typed patient number; one of digits only is padded with zeros to eight digits.</summary>
        Public Function PatientNumberConvert(ByVal ptNo As String) As String
            ' Char.IsDigit is tested on each character. So "1234" becomes "00001234", while "A12"
            ' stays "A12", "123456789" keeps nine digits and "" stays "".
            Dim number As String = If(ptNo, "").Trim.ToUpperInvariant
            If number.Length > 0 AndAlso number.Length < 8 AndAlso number.All(AddressOf Char.IsDigit) Then
                number = number.PadLeft(8, "0"c)
            End If
            Return number
        End Function

        ''' <summary>The patient with the number; the page leaves the other keys empty.</summary>
        Public Function GetPatientById(ByVal ptNo As String, ByVal ipNo As String, ByVal ptName As String, ByVal mobile As String, ByVal hoCode As String) As DataTable
            ' PT_NO is matched as given, with no trimming or padding, and PT_CODE comes back under
            ' the name PTCODE.
            Return Db.Table("SELECT PT_NO, PTC_PTNAME, PTN_YEARAGE, PTC_SEX, PT_CODE PTCODE FROM PATIENT WHERE PT_NO = @p0", ptNo)
        End Function

        ''' <summary>Patients meeting the criteria (field PtNo), by number; the page leaves orderBy and hoCode empty.</summary>
        Public Function RetrieveAsDt(ByVal criteria As Criteria, ByVal orderBy As String, ByVal hoCode As String) As DataTable
            Dim values As New List(Of Object)
            ' Only the field PtNo maps to a column, so any other field makes Db.Where throw
            ' ArgumentException; with no criteria, every patient is returned. Age and sex are
            ' aliased PtAge and PtGender here, unlike in GetPatientById.
            Dim sql As String = Db.Where("SELECT PT_NO, PTC_PTNAME, PTN_YEARAGE PtAge, PTC_SEX PtGender, PT_CODE PTCODE FROM PATIENT WHERE 1 = 1",
                                         criteria, New Dictionary(Of String, String) From {{"PtNo", "PT_NO"}}, values)
            Return Db.Table(sql & " ORDER BY PT_NO", values.ToArray)
        End Function

        Public Function GetPatientType(ByVal filter As String) As DataTable
            ' Db.Pattern turns " gen " into "%GEN%" and Nothing into "%%", which matches every
            ' description.
            Return Db.Table("SELECT PT_CODE, PTC_DESC FROM PATIENTTYPE WHERE UPPER(PTC_DESC) LIKE @p0 ORDER BY PTC_DESC", Db.Pattern(filter))
        End Function

    End Class

    Public Class HospitalBLL

        Public Function Retrieve(ByVal criteria As Criteria) As List(Of HospitalDto)
            Dim values As New List(Of Object)
            ' Returns one HospitalDto per matching row, ordered by MH_CODE. Only the field HoCode
            ' is accepted, and only DECIMALPLACES is kept.
            Dim sql As String = Db.Where("SELECT MH_CODE, DECIMALPLACES FROM HOSPITAL WHERE 1 = 1", criteria, New Dictionary(Of String, String) From {{"HoCode", "MH_CODE"}}, values)
            Return Db.Table(sql & " ORDER BY MH_CODE", values.ToArray).Rows.Cast(Of DataRow).Select(Function(r) New HospitalDto With {.HospitalDecimal = CInt(r("DECIMALPLACES"))}).ToList
        End Function

    End Class

    Public Class DoctorBLL

        ''' <summary>Doctors of the hospital meeting the criteria (field DoCode), with their names as DocName.</summary>
        Public Function GetMultiHospitalDoctors(ByVal criteria As Criteria, ByVal hoCode As String) As DataTable
            ' hoCode goes into values first so that it is @p0 in the join. Db.Where names each
            ' condition after values.Count, so the first condition becomes @p1 and the second @p2.
            Dim values As New List(Of Object) From {hoCode}
            Dim sql As String = Db.Where("SELECT D.DO_CODE, D.DOC_NAME DocName FROM DOCTOR D JOIN DOCTORHOSPITAL H ON H.DO_CODE = D.DO_CODE AND H.MH_CODE = @p0 WHERE 1 = 1",
                                         criteria, New Dictionary(Of String, String) From {{"DoCode", "D.DO_CODE"}}, values)
            Return Db.Table(sql & " ORDER BY D.DOC_NAME", values.ToArray)
        End Function

    End Class

    Public Class IPSurgeryRequestBLL

        ''' <summary>The hospital's doctors of the type (S for surgeons) whose names match filter.</summary>
        Public Function GetDoctorsList(ByVal docType As String, ByVal filter As String, ByVal hoCode As String) As DataTable
            ' Parameters are named by their place in the argument list, not in the SQL: docType is
            ' @p0, the pattern is @p1 and hoCode is @p2.
            Return Db.Table("SELECT D.DO_CODE, D.DOC_NAME FROM DOCTOR D JOIN DOCTORHOSPITAL H ON H.DO_CODE = D.DO_CODE AND H.MH_CODE = @p2" &
                            " WHERE D.DOC_TYPE = @p0 AND UPPER(D.DOC_NAME) LIKE @p1 ORDER BY D.DOC_NAME", docType, Db.Pattern(filter), hoCode)
        End Function

    End Class

    Public Class InsuranceBLL

        ''' <summary>Insurance companies (TYPE I) and TPAs (TYPE T) whose names match filter.</summary>
        Public Function GetInsurance(ByVal filter As String) As DataTable
            ' One value serves both uses of @p0. The second SELECT's columns take the first's
            ' names CODE, NAME and TYPE, and ORDER BY 2 sorts the merged list by name.
            Return Db.Table("SELECT IN_CODE CODE, INC_DESC NAME, 'I' TYPE FROM INSURANCE WHERE UPPER(INC_DESC) LIKE @p0" &
                            " UNION ALL SELECT TP_CODE, TPA_NAME, 'T' FROM TPA WHERE UPPER(TPA_NAME) LIKE @p0 ORDER BY 2", Db.Pattern(filter))
        End Function

        Public Function GetInsurancesByInsSlNo(ByVal insSlNo As String) As InsuranceDto
            Dim dto As New InsuranceDto
            ' With no row, every property stays Nothing; with several rows, the last row's values
            ' remain. The LEFT JOIN leaves the TPA columns NULL when the policy has no TPA, which
            ' Db.Text turns into "".
            For Each r As DataRow In Db.Table("SELECT I.INC_DESC, T.TP_CODE, T.TPA_NAME, P.POC_NAME, P.INS_POLICYNO FROM PATINSURANCE P" &
                    " JOIN INSURANCE I ON I.IN_CODE = P.IN_CODE LEFT JOIN TPA T ON T.TP_CODE = P.TP_CODE WHERE P.INS_SLNO = @p0", insSlNo).Rows
                dto.InsuranceName = Db.Text(r("INC_DESC"))
                dto.TPAId = Db.Text(r("TP_CODE"))
                dto.TPAName = Db.Text(r("TPA_NAME"))
                dto.PolicyName = Db.Text(r("POC_NAME"))
                dto.PolicyNumber = Db.Text(r("INS_POLICYNO"))
            Next
            Return dto
        End Function

    End Class

    Public Class MRDPatientLinkingBLL

        ''' <summary>The messages that block the patient (DESCR).</summary>
        Public Function CheckPatientMessage(ByVal ptNo As String) As DataTable
            ' No rows means no message is held for the patient.
            Return Db.Table("SELECT DESCR FROM PATIENTMESSAGE WHERE PT_NO = @p0", ptNo)
        End Function

    End Class

    Public Class IPAdmissionBLL

        ''' <summary>"Y" when the patient is in the death register, else "N".</summary>
        Public Function ChkDeathEntryDuplication(ByVal ptNo As String) As String
            ' Db.Scalar returns Nothing when no row exists, so any death register row for the
            ' number gives "Y".
            Return If(Db.Scalar("SELECT 1 FROM DEATHREGISTER WHERE PT_NO = @p0", ptNo) Is Nothing, "N", "Y")
        End Function

    End Class

End Namespace
