' Answers autocomplete requests from the assessment page with an HTML unordered list of matching
' lookup rows, such as room categories, insurers, surgeries, diagnoses and surgeons. The "Type"
' entry of the request picks one branch, which queries a business-layer object with the "sFilter"
' text and emits one list item per row. Each item's link calls a client function with the row's
' description, code and, for some types, amounts. Every such argument passes through JsArg before
' it is placed inside the quoted script call, and every visible label passes through
' HighlightMatch, which HTML-encodes the text and colours each occurrence of the filter red.
' Without a UserCode in the session, a "Session Expired" list is returned instead, and any
' exception is logged and turned into the plain text "Error Happens".
Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports Cylaza.Mediware.CAS.Domain
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Web.Services


Partial Class PAssessment_Assessment
    Inherits System.Web.UI.Page

    '----------------------> WebMethods Codes Starts-------------------->
#Region "Web Methods"

    ''' <summary>
    ''' Page methods must be Shared and marked WebMethod to be callable from client script. A
    ''' missing dictionary key such as "Type" or "sFilter" throws inside the Try, so the caller
    ''' receives "Error Happens" rather than a list.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String
        Dim StrRetValue As String

        ' Both business objects are created on every call; some branches below create their own
        ' business objects instead of using these.
        Dim objPAdmission As New PAssessmentBLL()
        Dim objInsurance As New InsuranceBLL()
        Dim objDs As New DataTable
        Dim strBuildHTML As New StringBuilder
        Dim objRow As DataRow
        Dim dtSurgeryAmt As DataTable
        Dim dr As DataRow
        Dim strLstResult As String
        Dim decValue As Double
        Dim objRowInvs As DataRow
        Dim decAmt As Double
        Dim objSchm As DataRow
        Dim objPBLL As PatientBLL
        Dim objPL As DataRow
        Dim objAddRes As PAssessmentBLL
        Dim objDia As PAssessmentBLL
        Dim objDiaRow As DataRow
        Dim objIPSurgeryRequestBLL As IPSurgeryRequestBLL
        Dim dr2 As DataRow
        Dim rowCnt As Integer
        Dim dr1 As DataRow

        Try '  --------------------------> Try1 Starts
            ' Len of an absent session entry is 0, so a missing UserCode and an empty one are both
            ' treated as an expired session.
            If Len(HttpContext.Current.Session("UserCode")) > 0 Then

                ' A Type that matches no Case leaves the builder empty, so the method returns an
                ' empty string and no "No Data Found" item.
                Select Case paramData("Type")

                    Case "Room"

                        ' The second argument of GetRoomType is omitted and takes its optional
                        ' default; the list is narrowed by the patient type code sent as
                        ' "PtcCode".
                        objDs = objPAdmission.GetRoomType(paramData("sFilter"), , paramData("PtcCode"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each objRow In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertRoomCategory('" + JsArg(objRow("RCC_DESC")) + "','" & JsArg(objRow("RC_CODE")) & "');"">" & HighlightMatch(objRow("RCC_DESC").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If

                    Case "AddReason"

                        objDs = objPAdmission.GetAdmissionReason(paramData("sFilter"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each objRow In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertAddReason('" + JsArg(objRow("RSC_DESC")) + "','" & JsArg(objRow("RS_CODE")) & "');"">" & HighlightMatch(objRow("RSC_DESC").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If

                    Case "MedClaim"
                        ' MedClaim and InsCompany run the same insurance query and emit the same
                        ' three arguments; they differ only in which client function receives the
                        ' choice.
                        objDs = objInsurance.GetInsurance(paramData("sFilter"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each dr In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertMedClaim('" + JsArg(dr("NAME")) + "','" & JsArg(dr("CODE")) & "','" & JsArg(dr("TYPE")) & "');"">" & HighlightMatch(dr("NAME").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If

                    Case "Company"
                        objDs = objPAdmission.GetCompanyName(paramData("sFilter"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each dr In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertCompany('" + JsArg(dr("CUC_NAME")) + "','" & JsArg(dr("CU_CODE")) & "');"">" & HighlightMatch(dr("CUC_NAME").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If

                    Case "InsCompany"
                        objDs = objInsurance.GetInsurance(paramData("sFilter"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each dr In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertInsCompany('" + JsArg(dr("NAME")) + "','" & JsArg(dr("CODE")) & "','" & JsArg(dr("TYPE")) & "');"">" & HighlightMatch(dr("NAME").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If

                    Case "Surgery"

                        ' Each returned row carries its own RC_CODE, and that value, not the
                        ' requested "sRoomCatCode", is what the rate lookups below and the client
                        ' call use.
                        objDs = objPAdmission.GetSurgery(paramData("sFilter"), paramData("sRoomCatCode"))
                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")

                            For Each drSurg As DataRow In objDs.Rows
                                ' The rate is first looked up for the requested scheme and the
                                ' session's HoCode; if no row comes back, it is looked up again
                                ' with an empty scheme code as a general rate.
                                dtSurgeryAmt = objPAdmission.GetSurgeryAmt(drSurg("SR_CODE").ToString, drSurg("RC_CODE").ToString, paramData("SchemCode"), HttpContext.Current.Session("HoCode"))
                                If dtSurgeryAmt.Rows.Count <= 0 Then
                                    dtSurgeryAmt = objPAdmission.GetSurgeryAmt(drSurg("SR_CODE").ToString, drSurg("RC_CODE").ToString, "", HttpContext.Current.Session("HoCode"))
                                End If
                                ' A surgery without a rate row in this hospital is listed at 0.
                                If dtSurgeryAmt.Rows.Count <= 0 Then dtSurgeryAmt.Rows.Add(0)
                                ' This runs once per surgery row, together with one or two rate
                                ' queries, so the number of database calls grows with the number
                                ' of matches.
                                decValue = objPAdmission.GetThatreAmount(drSurg("SR_CODE").ToString, drSurg("RC_CODE").ToString, paramData("SchemCode"))

                                strLstResult = drSurg("SRC_DESC").ToString + "(" + drSurg("ROOMCATEGORY").ToString + ")"

                                ' Val reads the leading number of the AMT text, so "1500.00"
                                ' becomes 1500 and an empty value becomes 0; this amount and
                                ' decValue are numbers, so they are concatenated without JsArg.
                                ' For a row "Appendectomy" in "General", the client receives
                                ' "Appendectomy(General) " while the label shows "Appendectomy
                                ' (General) ".
                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertSurgery('" + JsArg(strLstResult.Trim + " ") + "','" + JsArg(drSurg("SR_CODE")) + "','" & Val(dtSurgeryAmt.Rows(0)("AMT").ToString) & "','" + JsArg(drSurg("RC_CODE")) + "','" & decValue & "');"">" + HighlightMatch(drSurg("SRC_DESC").ToString + " (" + drSurg("ROOMCATEGORY").ToString & ") ", paramData("sFilter")) & "</a></li>")
                            Next
                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If

                    Case "Anesthesia"
                        ' Anaesthesia choices depend on the surgery, room and scheme codes already
                        ' chosen on the page, which the client sends as "SurCode", "RoomCode" and
                        ' "SchemCode".
                        objDs = objPAdmission.GetAnesthesiaTYpe(paramData("sFilter"), paramData("SurCode"), paramData("RoomCode"), paramData("SchemCode"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each objPL In objDs.Rows

                                ' AMT and PercentAmount reach the client as encoded strings, not
                                ' as numbers like the surgery amounts.
                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertAnesthesia('" + JsArg(objPL("ANC_DESC")) + "','" & JsArg(objPL("AN_CODE")) & "','" & JsArg(objPL("AMT")) & "','" & JsArg(objPL("PercentAmount")) & "');"">" & HighlightMatch(objPL("ANC_DESC").ToString + " (" + objPL("RCSHORTNAME").ToString + ") ", paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If

                    Case "Investigation"
                        ' This branch reads the scheme from "ScCode", while Surgery and Anesthesia
                        ' read "SchemCode", so the client must send the key that each Type
                        ' expects.
                        objDs = objPAdmission.GetInvestigation(paramData("sFilter"), paramData("sRoomCatCode"), paramData("ScCode"), HttpContext.Current.Session("HoCode"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each objRowInvs In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertInvestigation('" + JsArg(objRowInvs("PDC_DESC")) + "','" & JsArg(objRowInvs("PD_CODE")) & "','" & JsArg(objRowInvs("RATE")) & "');"">" & HighlightMatch(objRowInvs("PDC_DESC").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If

                    Case "RoomDet"
                        objDs = objPAdmission.GetRoomDet(paramData("sFilter"), paramData("sRoomCatCode"), paramData("ScCode"), HttpContext.Current.Session("HoCode"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each objPL In objDs.Rows
                                ' The trimmed text is converted implicitly to Double; a blank or
                                ' non-numeric rate throws, and the outer handler then replaces the
                                ' whole response with "Error Happens".
                                decAmt = objPL("AssessmentRoomRate").ToString.Trim()
                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertRoomDet('" + JsArg(objPL("AssessmentRoomDet")) + "','" & JsArg(objPL("AssessmentRoomCode")) & "','" & decAmt & "');"">" & HighlightMatch(objPL("AssessmentRoomDet").ToString, paramData("sFilter")) & "</a></li>")
                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If
                    Case "PatientType"
                        objPBLL = New PatientBLL
                        objDs = objPBLL.GetPatientType(paramData("sFilter"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each objPL In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertPatientType('" + JsArg(objPL("PTC_DESC")) + "','" & JsArg(objPL("PT_CODE")) & "');"">" & HighlightMatch(objPL("PTC_DESC").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If
                    Case "Scheme"
                        objAddRes = New PAssessmentBLL
                        objDs = objAddRes.GetInsurenceSchemes(paramData("sFilter"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each objSchm In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InserScheme('" + JsArg(objSchm("SCC_DESC")) + "','" & JsArg(objSchm("SC_CODE")) & "');"">" & HighlightMatch(objSchm("SCC_DESC").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If
                    Case "DIAGNOSIS"

                        objDia = New PAssessmentBLL()
                        objDs = objDia.GetDIagnosis(paramData("sFilter"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")
                            For Each objDiaRow In objDs.Rows

                                strBuildHTML.AppendLine("<li><a href=""javascript:InsertDiagnosis('" + JsArg(objDiaRow("ICC_DESC")) + "','" & JsArg(objDiaRow("IC_CODE")) & "');"">" & HighlightMatch(objDiaRow("ICC_DESC").ToString, paramData("sFilter")) & "</a></li>")

                            Next

                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If
                    Case "SURGEON"
                        objIPSurgeryRequestBLL = New IPSurgeryRequestBLL
                        ' The filter is trimmed and upper-cased only for the query; the label
                        ' highlight below still uses the filter as typed, which matches because
                        ' HighlightMatch ignores case.
                        objDs = objIPSurgeryRequestBLL.GetDoctorsList("S", paramData("sFilter").Trim.ToUpper, HttpContext.Current.Session("HoCode"))

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")

                            For Each dr2 In objDs.Rows
                                ' Unlike the other branches, the client call is placed in onclick
                                ' and the href only runs void(0).
                                strBuildHTML.AppendLine("<li><a href=""javascript:void(0)"" onclick=""javascript:InsertSurgenDoctor('" & JsArg(dr2("DOC_NAME")) & "','" & JsArg(dr2("DO_CODE")) & "');"">" & HighlightMatch(dr2("DOC_NAME").ToString, paramData("sFilter")) & "</a></li>")
                            Next
                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If
                    Case "Assessment"
                        ' objDs is still the empty table created at the top in this branch, so
                        ' columns are added and the five fixed assessment reasons are built in
                        ' memory without a database query.
                        objDs.Columns.Add("Ass_CODE")
                        objDs.Columns.Add("ASS_RSN")
                        ' The filter does not remove any of these rows; all five are always
                        ' listed, and the filter only affects which parts of each label are
                        ' highlighted.
                        For rowCnt = 1 To 5
                            dr1 = objDs.NewRow

                            If rowCnt = 1 Then
                                dr1("Ass_CODE") = "RC"
                                dr1("ASS_RSN") = "Room Change"
                            ElseIf rowCnt = 2 Then
                                dr1("Ass_CODE") = "LI"
                                dr1("ASS_RSN") = "Limit Increased"
                            ElseIf rowCnt = 3 Then
                                dr1("Ass_CODE") = "SI"
                                dr1("ASS_RSN") = "Stay Increased"
                            ElseIf rowCnt = 4 Then
                                dr1("Ass_CODE") = "SR"
                                dr1("ASS_RSN") = "Surgery Requisition"
                            ElseIf rowCnt = 5 Then
                                dr1("Ass_CODE") = "AD"
                                dr1("ASS_RSN") = "Admission"
                            End If

                            objDs.Rows.Add(dr1)
                        Next

                        If objDs.Rows.Count > 0 Then
                            strBuildHTML.AppendLine("<Ul>")

                            For Each dr2 In objDs.Rows
                                strBuildHTML.AppendLine("<li><a href=""javascript:void(0)"" onclick=""javascript:InsertAssReason('" & JsArg(dr2("ASS_RSN")) & "','" & JsArg(dr2("Ass_CODE")) & "');"">" & HighlightMatch(dr2("ASS_RSN").ToString, paramData("sFilter")) & "</a></li>")
                            Next
                            strBuildHTML.AppendLine("</Ul>")
                        Else
                            strBuildHTML.AppendLine("<Ul>")
                            strBuildHTML.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                            strBuildHTML.AppendLine("</Ul>")
                        End If
                End Select

                ' The list built by whichever branch ran is returned as one HTML fragment for the
                ' client to insert.
                StrRetValue = strBuildHTML.ToString
            Else
                strBuildHTML.AppendLine("<Ul>")
                strBuildHTML.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                strBuildHTML.AppendLine("</Ul>")

                StrRetValue = strBuildHTML.ToString
            End If

        Catch ex As Exception
            Dim objError As New GenFunction
            ' The log entry holds the method name obtained by reflection, the exception message
            ' and the raw URL of the request.
            objError.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

            ' The client receives this literal text in place of HTML, so it cannot tell an error
            ' from a list by shape alone.
            StrRetValue = "Error Happens"
        End Try

        Return StrRetValue

    End Function

    Private Shared Function JsArg(ByVal value As Object) As String
        Return HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(Convert.ToString(value)).Replace("%", "\u0025"))
    End Function

    ''' <summary>
    ''' Builds an HTML-encoded label in which every case-insensitive occurrence of the filter is
    ''' wrapped in a red span. Regex.Escape makes characters such as "(" or "." match literally.
    ''' </summary>
    Private Shared Function HighlightMatch(ByVal text As String, ByVal filter As String) As String
        Dim sbResult As New StringBuilder
        Dim lastIndex As Integer = 0
        ' An empty filter matches at every position with zero length, so "ab" becomes an empty red
        ' span, then "a", another empty span, "b" and a final empty span, which leaves the visible
        ' text unchanged.
        For Each m As Match In Regex.Matches(text, Regex.Escape(filter), RegexOptions.IgnoreCase)
            ' The text between the previous match and this one is HTML-encoded, so markup inside a
            ' database value is shown as text.
            sbResult.Append(HttpUtility.HtmlEncode(text.Substring(lastIndex, m.Index - lastIndex)))
            ' The span shows the filter as typed rather than the matched characters, so the text
            ' "SMITH" with the filter "sm" is displayed as a red "sm" followed by "ITH".
            sbResult.Append("<span style='color:red'>" & HttpUtility.HtmlEncode(filter) & "</span>")
            lastIndex = m.Index + m.Length
        Next
        ' This appends whatever follows the last match; when nothing matched, lastIndex is still 0
        ' and the whole text is encoded plainly.
        sbResult.Append(HttpUtility.HtmlEncode(text.Substring(lastIndex)))
        Return sbResult.ToString
    End Function

#End Region

End Class
