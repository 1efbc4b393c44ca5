Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Partial Class PAssessment_Assessment
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Fills the surgery, investigation and room repeaters from the lists in the DTO, then writes
    ''' each section's subtotal label and the grand total. A list that is Nothing binds an empty
    ''' list instead. That clears the repeater but leaves its subtotal label as it was. Any
    ''' exception is logged and the function returns False; otherwise it returns True.
    ''' </summary>
    Public Function LoadRepeater(ByVal _PAssessmentDto As PAssessmentDto) As Boolean
        Dim pList As New List(Of AssessmentSurgeryDto)
        Dim AssInvestDtoList As New List(Of AssessmentInvestigationDto)
        Dim AssRoomDtoList As New List(Of AssessmentRoomsDto)
        Try
            ' Amounts are stored in the table as "0.00" text so the repeater shows them with two
            ' decimals. The totals below parse that text back into numbers.
            If Not IsNothing(_PAssessmentDto.AssSurgeryDtoList) Then
                pList = _PAssessmentDto.AssSurgeryDtoList
                Dim dtReportSurgery As New DataTable
                Dim row As DataRow
                dtReportSurgery.Columns.Add("AssSurgeryExptDate")
                dtReportSurgery.Columns.Add("SurgeryDesc")
                dtReportSurgery.Columns.Add("SurgeryCode")
                dtReportSurgery.Columns.Add("AnathesiaType")
                dtReportSurgery.Columns.Add("AnathesiaCode")
                dtReportSurgery.Columns.Add("TotalAmount")
                dtReportSurgery.Columns.Add("SurRmCode")
                dtReportSurgery.Columns.Add("DocName")
                dtReportSurgery.Columns.Add("DoCode")
                dtReportSurgery.Columns.Add("AnesthAmount")
                dtReportSurgery.Columns.Add("TheatAMount")
                dtReportSurgery.Columns.Add("BalenceAmount")
                Dim TheatreAmount As Double = 0.0
                Dim AnisthesiaAmount As Double = 0.0
                Dim BalenceAmount As Double = 0.0
                ' Three running sums are kept next to the rows, one each for theatre, anaesthesia
                ' and balance. After binding they fill the three charge labels.
                For Each Pdto As AssessmentSurgeryDto In pList
                    row = dtReportSurgery.NewRow()
                    If Not IsDBNull(Pdto.AssSurgeryExptDate) Then
                        row("AssSurgeryExptDate") = Pdto.AssSurgeryExptDate
                    End If
                    row("SurgeryDesc") = Pdto.SurgeryDesc
                    row("SurgeryCode") = Pdto.SurgeryCode
                    row("AnathesiaType") = Pdto.AnathesiaType
                    row("AnathesiaCode") = Pdto.AnathesiaCode
                    row("SurRmCode") = Pdto.RoomCatCode
                    row("DocName") = Pdto.SurgName
                    row("DoCode") = Pdto.SurgenCode
                    ' Example: a TotalAmount of 1234.5 is stored as "1234.50".
                    row("TotalAmount") = Format(Pdto.TotalAmount, "0.00")
                    row("TheatAMount") = Format(Pdto.TheatreCharge, "0.00")
                    TheatreAmount = TheatreAmount + Pdto.TheatreCharge
                    row("AnesthAmount") = Format(Pdto.AnesthesiaCharge, "0.00")
                    AnisthesiaAmount = AnisthesiaAmount + Pdto.AnesthesiaCharge

                    row("BalenceAmount") = Format(Pdto.SurgeryBalenceAmount, "0.00")
                    BalenceAmount = BalenceAmount + Pdto.SurgeryBalenceAmount

                    dtReportSurgery.Rows.Add(row)
                Next
                dtReportSurgery.AcceptChanges()
                rptSurgery.DataSource = dtReportSurgery
                rptSurgery.DataBind()
                LblAnesthesiaAmount.InnerText = Format(AnisthesiaAmount, "0.00")
                lblThatreCharge.InnerText = Format(TheatreAmount, "0.00")
                lblSurgeryCharge.InnerText = Format(BalenceAmount, "0.00")
                ' hidSurgeryCode is rebuilt from scratch as a comma-separated list in row order,
                ' so codes S1 then S2 give "S1,S2". Clearing it first stops codes from an earlier
                ' load from being kept.
                Dim TotalAmt As Double = 0.0
                hidSurgeryCode.Value = ""
                For i As Integer = 0 To dtReportSurgery.Rows.Count - 1
                    ' The surgery subtotal comes from each row's formatted TotalAmount text, not
                    ' from the theatre, anaesthesia and balance sums.
                    TotalAmt = TotalAmt + Convert.ToDouble(dtReportSurgery.Rows(i)("TotalAmount"))
                    hidSurgeryCode.Value = IIf(hidSurgeryCode.Value = "", dtReportSurgery.Rows(i)("SurgeryCode"), hidSurgeryCode.Value & "," & dtReportSurgery.Rows(i)("SurgeryCode"))
                Next
                lblSurgery.InnerText = Format(TotalAmt, "0.00")
            Else
                ' pList is still the empty list created at the top, so binding it renders no
                ' surgery rows.
                rptSurgery.DataSource = pList
                rptSurgery.DataBind()
            End If


            ' Same pattern as the surgery block: rows are stored as formatted text, bound, and
            ' then summed into lblInvestigation.
            If Not IsNothing(_PAssessmentDto.AssInvestDtoList) Then
                AssInvestDtoList = _PAssessmentDto.AssInvestDtoList
                Dim dtReportInvestigation As New DataTable
                Dim row As DataRow
                dtReportInvestigation.Columns.Add("InvestigationCode")
                dtReportInvestigation.Columns.Add("InvestigationDesc")
                dtReportInvestigation.Columns.Add("TotalAmount")
                For Each Pdto As AssessmentInvestigationDto In AssInvestDtoList
                    row = dtReportInvestigation.NewRow()
                    row("InvestigationCode") = Pdto.InvestigationCode
                    row("InvestigationDesc") = Pdto.InvestigationDesc
                    row("TotalAmount") = Format(Pdto.TotalAmount, "0.00")
                    dtReportInvestigation.Rows.Add(row)
                Next
                dtReportInvestigation.AcceptChanges()
                rptInvestigation.DataSource = dtReportInvestigation
                rptInvestigation.DataBind()
                Dim TotalAmt As Double = 0.0
                For i As Integer = 0 To dtReportInvestigation.Rows.Count - 1
                    TotalAmt = TotalAmt + Convert.ToDouble(dtReportInvestigation.Rows(i)("TotalAmount"))
                Next
                lblInvestigation.InnerText = Format(TotalAmt, "0.00")
            Else
                rptInvestigation.DataSource = AssInvestDtoList
                rptInvestigation.DataBind()
            End If

            ' Room rows follow the same pattern. The shown rate and the line total are formatted
            ' separately.
            If Not IsNothing(_PAssessmentDto.AssRoomDtoList) Then
                AssRoomDtoList = _PAssessmentDto.AssRoomDtoList
                Dim dtReportRooms As New DataTable
                Dim row As DataRow
                dtReportRooms.Columns.Add("AssessmentRoomDet")
                dtReportRooms.Columns.Add("AssessmentRoomCode")
                dtReportRooms.Columns.Add("AssessmentRoomDays")
                dtReportRooms.Columns.Add("AssessmentRoomRate")
                dtReportRooms.Columns.Add("TotalAmount")
                For Each Pdto As AssessmentRoomsDto In AssRoomDtoList
                    row = dtReportRooms.NewRow()
                    row("AssessmentRoomDet") = Pdto.AssessmentRoomDet
                    row("AssessmentRoomCode") = Pdto.AssessmentRoomCode
                    row("AssessmentRoomDays") = Pdto.AssessmentRoomDays
                    row("AssessmentRoomRate") = Format(Pdto.AssessmentRoomRate, "0.00")
                    ' The line total is the DTO's TotalAmount multiplied by the number of days, so
                    ' 1500 for 3 days gives "4500.00". The rate column shows AssessmentRoomRate on
                    ' its own.
                    row("TotalAmount") = Format(Pdto.TotalAmount * Pdto.AssessmentRoomDays, "0.00")
                    dtReportRooms.Rows.Add(row)
                Next
                dtReportRooms.AcceptChanges()
                rptRoomDet.DataSource = dtReportRooms
                rptRoomDet.DataBind()
                Dim TotalAmt As Double = 0.0
                For i As Integer = 0 To dtReportRooms.Rows.Count - 1
                    ' The running sum is passed through Val after each row's text amount is added.
                    TotalAmt = Val(TotalAmt + dtReportRooms.Rows(i)("TotalAmount"))
                Next
                ' TriState.False turns off digit grouping, so 4500 shows as "4500.00". Val stops
                ' reading at a comma, so a grouped "4,500.00" would count as 4 when the grand
                ' total reads this label below.
                lblRoom.InnerText = FormatNumber(TotalAmt, 2, , , TriState.False)
            Else
                rptRoomDet.DataSource = AssRoomDtoList
                rptRoomDet.DataBind()
            End If
            ' The grand total adds the three subtotal labels, lblImplant, lblDisposables and the
            ' two typed charge inputs. Each goes through Val, so blank or non-numeric text counts
            ' as 0. A label whose list was Nothing contributes whatever value it already held.
            lblTotal.InnerText = Val(lblSurgery.InnerText.Trim) + Val(lblInvestigation.InnerText.Trim) + Val(lblRoom.InnerText.Trim) + Val(lblImplant.InnerText.Trim) + Val(lblDisposables.InnerText.Trim) + Val(txtInvestigationCharges.Value.Trim) + Val(txtMedicationAndOtherCharges.Value.Trim)
            ' The sum is written, read back, and formatted to two decimals.
            lblTotal.InnerText = Format(Val(lblTotal.InnerText.Trim), "0.00")
            Return True
        Catch ex As Exception
            Dim _GenFunction As New GenFunction
            _GenFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message _
                                                                    & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the surgery and investigation repeaters from the values now held in their item
    ''' controls, so amounts kept in hidden fields carry over into the new binding. Investigation
    ''' amounts are fetched again for the room category in hidRooCatCode. Returns True when both
    ''' steps finish. If the surgery step fails, it logs the error, shows a warning and returns
    ''' False without running the investigation step.
    ''' </summary>
    Public Function LoadRepeaterSetting() As Boolean
        Dim _PAssessmentBLL As New PAssessmentBLL
        Dim dt As DataTable
        Dim _GenFunction As New GenFunction
        Dim Amt As Double = 0.0

        Try
            dt = New DataTable
            dt.Columns.Add("AssSurgeryExptDate")
            dt.Columns.Add("SurgeryDesc")
            dt.Columns.Add("SurgeryCode")
            dt.Columns.Add("AnathesiaType")
            dt.Columns.Add("AnathesiaCode")
            dt.Columns.Add("SurRmCode")
            dt.Columns.Add("TotalAmount")
            dt.Columns.Add("DocName")
            dt.Columns.Add("DoCode")
            dt.Columns.Add("AnesthAmount")
            dt.Columns.Add("TheatAMount")
            dt.Columns.Add("BalenceAmount")
            Dim DtSurgeryCharge As Date
            Dim Surgery As Double = 0.0
            Dim AnisthesiaAmount As Double = 0.0
            Dim TheatreAmount As Double = 0.0
            Dim BalanceAmount As Double = 0.0

            ' Items are iterated as Object, so FindControl is late-bound. If a control is missing
            ' from the item template, the variable is Nothing, reading its value throws, and the
            ' Catch handles it.
            For Each dtrow As Object In rptSurgery.Items
                Amt = 0.0
                Dim divlblExpDate As HtmlGenericControl = dtrow.FindControl("lblExpDate")
                Dim lblSurgery As HtmlGenericControl = dtrow.FindControl("lblSurgery")
                Dim hidSurgery As HtmlInputHidden = dtrow.FindControl("hidSurgery")
                Dim hidSurRomCatCode As HtmlInputHidden = dtrow.FindControl("hidSurRomCatCode")
                Dim lblAnathesia As HtmlGenericControl = dtrow.FindControl("lblAnesthesia")
                Dim hidAnathesia As HtmlInputHidden = dtrow.FindControl("hidAnesthesia")
                Dim lblTotalAmt As HtmlGenericControl = dtrow.FindControl("lblTotalAmt")
                ' Val turns a blank or non-numeric hidden value into 0.
                Amt = Val(CType(dtrow.FindControl("hidBalenceAmount"), HtmlInputHidden).Value.Trim)

                Dim AAmt As Double = 0.0
                AAmt = Val(CType(dtrow.FindControl("hidAnesthesiaAmt"), HtmlInputHidden).Value.Trim)
                Dim row As DataRow = Nothing
                row = dt.NewRow
                ' The expected date is kept only when the label text parses as dd/MM/yyyy.
                ' Otherwise the column is left empty.
                If (_GenFunction.ConvertToDate(divlblExpDate.InnerText.Trim, DtSurgeryCharge, "dd/MM/yyyy")) Then
                    row("AssSurgeryExptDate") = DtSurgeryCharge
                End If
                row("SurgeryDesc") = lblSurgery.InnerText.Trim
                row("SurgeryCode") = hidSurgery.Value.Trim
                row("AnathesiaType") = lblAnathesia.InnerText.Trim
                row("AnathesiaCode") = hidAnathesia.Value.Trim

                row("AnesthAmount") = AAmt
                AnisthesiaAmount = AnisthesiaAmount + AAmt

                Dim TAAmt As Double = 0.0
                TAAmt = Val(CType(dtrow.FindControl("hidThaterCharge"), HtmlInputHidden).Value.Trim)
                row("TheatAMount") = TAAmt
                TheatreAmount = TheatreAmount + TAAmt
                row("BalenceAmount") = Amt
                BalanceAmount = BalanceAmount + Amt

                ' Example: a balance of 1500, theatre 300 and anaesthesia 200 give 2000. When the
                ' three add up to 0 or less, the total already shown in lblTotalAmt is kept
                ' instead.
                Dim tamt As Double = Amt + TAAmt + AAmt
                If tamt > 0 Then
                    row("TotalAmount") = tamt
                Else
                    row("TotalAmount") = lblTotalAmt.InnerText
                End If

                row("SurRmCode") = hidSurRomCatCode.Value.Trim
                row("DocName") = CType(dtrow.FindControl("HidDocName"), HtmlInputHidden).Value
                row("DoCode") = CType(dtrow.FindControl("HidDocCode"), HtmlInputHidden).Value

                dt.Rows.Add(row)

                ' The surgery subtotal adds each row's TotalAmount, including any fallback text
                ' taken from the label.
                Surgery = Surgery + row("TotalAmount")
            Next

            ' The label is first set to the raw sum, then read back through Val and formatted to
            ' two decimals.
            lblSurgery.InnerText = ""
            lblSurgery.InnerText = Surgery
            lblSurgery.InnerText = Format(Val(lblSurgery.InnerText.Trim), "0.00")
            LblAnesthesiaAmount.InnerText = Format(Val(AnisthesiaAmount), "0.00")
            lblThatreCharge.InnerText = Format(Val(TheatreAmount), "0.00")
            lblSurgeryCharge.InnerText = Format(Val(BalanceAmount), "0.00")

            dt.AcceptChanges()
            rptSurgery.DataSource = dt
            rptSurgery.DataBind()
            ' total() runs here after the surgery labels are updated, and again after the
            ' investigation labels.
            total()
        Catch ex As Exception
            Dim _ErrGenFunction As New GenFunction
            _ErrGenFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message _
                                                                    & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to get surgery details  assessment.');", False)
            ' Returning here still runs Finally, and the investigation block below is never
            ' reached.
            Return False
        Finally
            ' dt is disposed at the end of each block and replaced by a new table at the start of
            ' the next.
            dt.Dispose()
        End Try

        Try
            dt = New DataTable
            dt.Columns.Add("InvestigationCode")
            dt.Columns.Add("InvestigationDesc")
            dt.Columns.Add("TotalAmount")
            For Each dtrow As Object In rptInvestigation.Items
                Amt = 0.0
                Dim lblInvestigation As HtmlGenericControl = dtrow.FindControl("lblInvestigation")
                Dim hidInvestigation As HtmlInputHidden = dtrow.FindControl("hidInvestigation")

                ' Each investigation's amount comes from GetInvestigationAmt for its code and the
                ' room category in hidRooCatCode, not from the value shown before. A changed room
                ' category therefore reprices every line.
                Amt = _PAssessmentBLL.GetInvestigationAmt(hidInvestigation.Value.Trim, hidRooCatCode.Value.Trim)
                Dim row As DataRow = Nothing
                row = dt.NewRow
                row("InvestigationCode") = hidInvestigation.Value.Trim
                row("InvestigationDesc") = lblInvestigation.InnerText.Trim
                row("TotalAmount") = Amt
                dt.Rows.Add(row)
            Next
            dt.AcceptChanges()
            rptInvestigation.DataSource = dt
            rptInvestigation.DataBind()
            ' The label is cleared and then used as a running accumulator: each pass reads it with
            ' Val, adds the row amount and writes the result back.
            lblInvestigation.InnerText = ""
            For i As Integer = 0 To dt.Rows.Count - 1
                lblInvestigation.InnerText = Val(lblInvestigation.InnerText.Trim) + Val(dt.Rows(i)("TotalAmount").ToString.Trim)
            Next

            lblInvestigation.InnerText = Format(Val(lblInvestigation.InnerText.Trim), "0.00")
            total()

            Return True
        Catch ex As Exception
            Dim _ErrGenFunction As New GenFunction
            _ErrGenFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message _
                                                                    & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' This warning text differs from the one in the surgery step, so the two failures can
            ' be told apart on screen.
            RunScript("ShowError('Warning','Failed to save patient assessment.');", False)
            Return False
        Finally
            dt.Dispose()
        End Try

    End Function
End Class
