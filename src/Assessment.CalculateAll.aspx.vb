' Code-behind logic for an assessment page that turns the entered surgeries, anesthesia choices,
' investigations and room days into money totals. Room repeater rows are re-priced from the
' room-rate table for the current room category, their rate × days sum is written to lblRoom, and
' total() runs afterwards. The calculate-all handler prices the same entries once for every room
' type of the patient type and saves all the per-room-type totals together. Saving requires the
' assessment to have a number already. Every filter built for DataTable.Select passes user values
' through FilterLiteral first.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports Cylaza.Framework.CAS
Imports System.Web.Script.Serialization
Imports System.Reflection
Imports System.IO
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Partial Class PAssessment_Assessment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted DataTable.Select literal, e.g.
    ''' O'Neil becomes O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function FilterLiteral(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds the room repeater's data from its own rows, adding each row's rate looked up by
    ''' room code for hidRooCatCode, hidSchemeCode and the session HoCode. Returns True on success,
    ''' or False after logging and showing a warning.
    ''' </summary>
    Private Function ReCalculateRooms() As Boolean
        Dim dtAssRoomDet As New DataTable
        Dim dtRoomList As DataTable
        Dim objtAss As New PAssessmentBLL
        dtRoomList = New DataTable
        Try
            dtRoomList.Columns.Add("AssessmentRoomDet")
            dtRoomList.Columns.Add("AssessmentRoomCode")
            dtRoomList.Columns.Add("AssessmentRoomDays")
            dtRoomList.Columns.Add("AssessmentRoomRate")
            Dim drowRoom As DataRow
            Dim drowArray() As DataRow
            Dim itm As Object
            Dim noOfDays As String
            ' Reset first so repeated calls do not add onto the previous total.
            Me.lblRoom.InnerText = "0.00"
            dtAssRoomDet = objtAss.GetRoomDet("", Me.hidRooCatCode.Value.Trim, Me.hidSchemeCode.Value.Trim, Session("HoCode").ToString.Trim())
            If Me.rptRoomDet.Items.Count > 0 Then
                For Each itm In Me.rptRoomDet.Items
                    drowRoom = dtRoomList.NewRow
                    ' Only the first rate row matching the repeater row's hidden room code is
                    ' used.
                    drowArray = dtAssRoomDet.Select("AssessmentRoomCode='" & FilterLiteral(CType(itm.FindControl("hidRoomDet"), HtmlInputHidden).Value.Trim) & "'")
                    If drowArray.Length > 0 Then
                        drowRoom("AssessmentRoomRate") = Val(drowArray(0).Item("AssessmentRoomRate").ToString.Trim)
                        ' An empty days box counts as "0" so CDbl does not fail; other non-numeric
                        ' text still throws into the Catch.
                        noOfDays = IIf(CType(itm.FindControl("txtDays"), HtmlInputText).Value.Trim = "", "0", CType(itm.FindControl("txtDays"), HtmlInputText).Value.Trim)
                        ' lblRoom holds the running total as text and is re-read with Val on each
                        ' row, e.g. 4500.00 + rate 1500 × 3 days gives 9000.
                        Me.lblRoom.InnerText = Val(Me.lblRoom.InnerText.Trim) + (Val(drowArray(0).Item("AssessmentRoomRate").ToString.Trim) * Val(CDbl(noOfDays.Trim)))
                        ' Digit grouping is off, so the text never contains a comma that would
                        ' stop the next Val at the separator and lose most of the total.
                        Me.lblRoom.InnerText = FormatNumber(Val(Me.lblRoom.InnerText), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        ' A room code with no rate keeps rate 0 and adds nothing, but its row is
                        ' still kept in the rebuilt list.
                        drowRoom("AssessmentRoomRate") = 0
                    End If
                    drowRoom("AssessmentRoomDet") = CType(itm.FindControl("lblRoomDet"), HtmlGenericControl).InnerText.Trim
                    drowRoom("AssessmentRoomCode") = CType(itm.FindControl("hidRoomDet"), HtmlInputHidden).Value.Trim
                    ' The days value is stored as typed, possibly empty, not the "0" used for the
                    ' sum.
                    drowRoom("AssessmentRoomDays") = CType(itm.FindControl("txtDays"), HtmlInputText).Value.Trim
                    dtRoomList.Rows.Add(drowRoom)
                    dtRoomList.AcceptChanges()
                Next
            Else
                Me.lblRoom.InnerText = "0.00"
            End If
            ' Rebinding shows the looked-up rates, and total() runs only after lblRoom holds the
            ' final room sum.
            Me.rptRoomDet.DataSource = dtRoomList
            Me.rptRoomDet.DataBind()
            Me.total()

            Return True
        Catch ex As Exception
            Dim logFun As GenFunction
            logFun = New GenFunction
            logFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to recalculate rooms ');", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebinds insurance data, then the client script switches tab and runs laodInsurance.
    ''' </summary>
    Protected Sub btnBindInsurance_ServerClick(sender As Object, e As System.EventArgs) Handles btnBindInsurance.ServerClick
        Me.BindInsurance()
        RunScript("ClickTab();laodInsurance();", False)
    End Sub

    ''' <summary>
    ''' Prices the assessment's entries for each room type of the patient type in hidPtcType,
    ''' collects one DTO per room type, and saves them all in a single call.
    ''' </summary>
    Protected Sub btnCalculateAll_ServerClick(sender As Object, e As System.EventArgs) Handles btnCalculateAll.ServerClick
        Try
            Dim objtAss As New PAssessmentBLL
            Dim dtAssRoomTypeTbl As New DataTable
            Dim dtAssRoomCalResult As New DataTable
            Dim assRecalculationDto As List(Of AssessmentRecalculateReferenceDto)
            assRecalculationDto = New List(Of AssessmentRecalculateReferenceDto)
            dtAssRoomTypeTbl = objtAss.GetRoomType("", "", Me.hidPtcType.Value.Trim())
            If dtAssRoomTypeTbl.Rows.Count > 0 Then
                ' 1-based sequence number given to each room type, only after all its charges are
                ' summed.
                Dim roomNo As Integer = 0
                For Each roomType As Object In dtAssRoomTypeTbl.Rows
                    Dim assRecalculation As AssessmentRecalculateReferenceDto = New AssessmentRecalculateReferenceDto
                    Dim hidSurgery As HtmlInputHidden
                    Dim hidAnesthesia As HtmlInputHidden
                    ' Reset per room type; it collects surgery, anesthesia, theatre, investigation
                    ' and room charges for that room category.
                    Dim totalAmount As Double = 0
                    Try
                        Dim theatreAmt As Double
                        For Each item As Object In Me.rptSurgery.Items
                            hidSurgery = CType(item.FindControl("hidSurgery"), HtmlInputHidden)
                            hidAnesthesia = CType(item.FindControl("hidAnesthesia"), HtmlInputHidden)
                            ' Surgery and theatre prices use hidSchCode, while room rates further
                            ' down use hidSchemeCode; a DBNull AMT adds nothing.
                            Dim dtAssSurgeryAmtTbl As DataTable = objtAss.GetSurgeryAmt(hidSurgery.Value.Trim, roomType("RC_CODE"), Me.hidSchCode.Value.Trim(), CStr(HttpContext.Current.Session("HoCode")))
                            If dtAssSurgeryAmtTbl.Rows.Count > 0 Then
                                If Not IsDBNull(dtAssSurgeryAmtTbl.Rows(0).Item("AMT")) Then
                                    totalAmount += dtAssSurgeryAmtTbl.Rows(0).Item("AMT")
                                End If
                            End If
                            Dim dtAssAnesthesiaAmtTbl As DataTable
                            dtAssAnesthesiaAmtTbl = objtAss.GetAnesthesiaTYpe("", hidSurgery.Value.Trim, roomType("RC_CODE"), "")
                            ' A positive PercentAmount on the first matching anesthesia row is
                            ' used, otherwise its AMT, e.g. PercentAmount 0 and AMT 800 adds 800.
                            If dtAssAnesthesiaAmtTbl.Select("AN_CODE='" & FilterLiteral(hidAnesthesia.Value.Trim) & "'").Count > 0 Then
                                totalAmount += IIf(Val((dtAssAnesthesiaAmtTbl.Select("AN_CODE='" & FilterLiteral(hidAnesthesia.Value.Trim) & "'").CopyToDataTable.Rows(0).Item("PercentAmount"))) > 0, Val((dtAssAnesthesiaAmtTbl.Select("AN_CODE='" & FilterLiteral(hidAnesthesia.Value.Trim) & "'").CopyToDataTable.Rows(0).Item("PercentAmount"))), Val((dtAssAnesthesiaAmtTbl.Select("AN_CODE='" & FilterLiteral(hidAnesthesia.Value.Trim) & "'").CopyToDataTable.Rows(0).Item("AMT"))))
                            End If
                            ' The theatre charge is added once per surgery row.
                            theatreAmt = objtAss.GetThatreAmount(hidSurgery.Value.Trim, roomType("RC_CODE"), Me.hidSchCode.Value.Trim())
                            totalAmount = totalAmount + theatreAmt
                        Next

                    Catch ex As Exception
                        ' A failure for any room type leaves the handler before the save, so no
                        ' room type's total is stored.
                        Dim logFun As New GenFunction
                        logFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
                        RunScript("ShowError('Warning','Error on recalculation');", False)
                        Exit Sub
                    Finally
                        dtAssRoomCalResult.Dispose()
                    End Try
                    Dim hidInvestigation As HtmlInputHidden
                    Try
                        For Each item As Object In Me.rptInvestigation.Items
                            hidInvestigation = CType(item.FindControl("hidInvestigation"), HtmlInputHidden)
                            ' Each investigation row adds its price for the room category being
                            ' costed.
                            totalAmount += objtAss.GetInvestigationAmt(hidInvestigation.Value.Trim, roomType("RC_CODE"))
                        Next
                    Catch ex As Exception
                        Dim logFun As New GenFunction
                        logFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
                        RunScript("ShowError('Warning','Error on recalculation');", False)
                        Exit Sub
                    Finally
                        dtAssRoomCalResult.Dispose()
                    End Try

                    Dim hidRoomDet As HtmlInputHidden
                    Dim txtRoomDays As HtmlInputText
                    Try
                        For Each item As Object In Me.rptRoomDet.Items
                            hidRoomDet = CType(item.FindControl("hidRoomDet"), HtmlInputHidden)
                            txtRoomDays = CType(item.FindControl("txtDays"), HtmlInputText)
                            ' Rates come from the room type being costed, not the patient's chosen
                            ' category, and the table is fetched again for each repeater row; days
                            ' use Val, so empty counts as 0, e.g. rate 2000 × "2" adds 4000.
                            dtAssRoomCalResult = objtAss.GetRoomDet("", roomType("RC_CODE"), Me.hidSchemeCode.Value.Trim(), CStr(Session("HoCode")))
                            If dtAssRoomCalResult.Rows.Count > 0 Then
                                If dtAssRoomCalResult.Select("ASSESSMENTROOMCODE='" & FilterLiteral(hidRoomDet.Value.Trim) & "'").Count > 0 Then
                                    totalAmount = totalAmount + (CDbl(dtAssRoomCalResult.Select("ASSESSMENTROOMCODE='" & FilterLiteral(hidRoomDet.Value.Trim) & "'").CopyToDataTable().Rows(0)("AssessmentRoomRate")) * Val(txtRoomDays.Value.Trim))
                                End If
                            End If
                        Next

                    Catch ex As Exception
                        Dim logFun As New GenFunction
                        logFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
                        RunScript("ShowError('Warning','Error on recalculation');", False)
                        Exit Sub
                    Finally
                        dtAssRoomCalResult.Dispose()
                    End Try

                    ' Checked inside the loop after the first room type is priced; an unsaved
                    ' assessment stops the handler before any DTO is added.
                    If Me.lblAssessmentNo.InnerText.Trim().Length <= 0 Then
                        RunScript("ShowError('Warning','Assessment not yet saved, please save assessment ');", True)
                        Exit Sub
                    End If
                    roomNo = roomNo + 1
                    ' The assessment number shown on the page becomes the numeric key through Val.
                    assRecalculation.AssessmentCode = Val(Me.lblAssessmentNo.InnerText.Trim)
                    assRecalculation.AssessmentRoomCode = roomType("RC_CODE")
                    assRecalculation.TotalAmount = Val(totalAmount)
                    assRecalculation.MultiHospitalCode = CStr(Session("HoCode"))
                    assRecalculation.UserCode = CStr(Session("UserCode"))
                    assRecalculation.AssRoomSlNo = roomNo
                    assRecalculationDto.Add(assRecalculation)
                Next

                If assRecalculationDto.Count > 0 Then
                    Dim isSaved As Boolean = False
                    ' All room types are saved together; a False result is thrown so the outer
                    ' Catch logs it and shows the generic warning.
                    isSaved = objtAss.SaveRecalculateWithAllRooms(assRecalculationDto)
                    If isSaved Then
                        RunScript("ShowError('Info','Recalculated successfully  ');", True)
                        ' On success the print-all section appears with all-rate printing ticked
                        ' and focus on the print button.
                        Divprintall.Visible = True
                        chkPrintWithAllRate.Checked = True
                        btnPrint.Focus()
                    Else
                        Throw New Exception("Error on save")
                    End If
                Else
                    RunScript("ShowError('Warning','No data found for calculation');", True)
                End If

            End If
        Catch ex As Exception
            ' Catches the save failure raised above and any error outside the per-charge blocks,
            ' such as GetRoomType failing.
            _genfun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to recalculate  ');", False)
        End Try
    End Sub

    ''' <summary>
    ''' Surgery is recalculated before investigation; if the surgery step throws, the investigation
    ''' step is skipped and one warning is shown.
    ''' </summary>
    Protected Sub btnRoomCalc_ServerClick(sender As Object, e As System.EventArgs) Handles btnRoomCalc.ServerClick
        Try
            Me.ReCalculateSurgeryNew()
            Me.ReCalculateInvestigationNew()
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to recalculate  ');", False)
        End Try
    End Sub

End Class
