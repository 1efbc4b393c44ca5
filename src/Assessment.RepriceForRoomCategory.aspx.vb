' Reprices the assessment's surgery and investigation lines for the room category in hidRooCatCode
' and the optional scheme in hidSchemeCode. Each recalculation reads the codes from the repeater
' items' hidden fields, fetches fresh rates through PAssessmentBLL with Session("HoCode"),
' rebuilds the rows as a DataTable, rebinds the repeater, writes two-decimal subtotals into labels
' and then calls total(). On any exception it logs, shows a client-side warning and returns False,
' leaving the labels as they were. A separate check looks up a blocking message for a patient and
' clears the patient ID field when one exists.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Sysatro.CAS.Domain

Partial Public Class PAssessment_Assessment
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Each surgery row's total is its surgery rate plus its anesthesia rate plus its theatre
    ''' charge. The three running sums feed the component labels, and the summed row totals feed
    ''' lblSurgery.
    ''' </summary>
    Private Function ReCalculateSurgeryNew() As Boolean

        '***************************************************************************************************
        '*****************TO CALCULATE TOTAL AMOUNT CATEGORY WISE*******************************************
        '***************************************************************************************************

        Dim Surgerydt As New DataTable
        ' Columns are added without a type, so every value is held as a string. After rebinding,
        ' the repeater template reads these names back, so renaming a column breaks the next
        ' recalculation.
        Surgerydt.Columns.Add("AssSurgeryExptDate")
        Surgerydt.Columns.Add("SurgeryDesc")
        Surgerydt.Columns.Add("SurgeryCode")
        Surgerydt.Columns.Add("AnathesiaType")
        Surgerydt.Columns.Add("AnathesiaCode")
        Surgerydt.Columns.Add("TotalAmount")
        Surgerydt.Columns.Add("SurRmCode")
        Surgerydt.Columns.Add("DocName")
        Surgerydt.Columns.Add("DoCode")
        Surgerydt.Columns.Add("AnesthAmount")
        Surgerydt.Columns.Add("TheatAMount")
        Surgerydt.Columns.Add("BalenceAmount")

        Dim dtTemp As New DataTable
        Dim PAssessmentBll As New PAssessmentBLL

        Dim dRow As DataRow
        Dim TotalAnesthesiaAmount As Double
        Dim Total_Theatre_Charge As Double
        Dim SurgeryCode As String
        Dim SurRMcode As String
        Dim SurgeryExpdate As Date
        Dim ExptDate As HtmlGenericControl
        Dim AnesthesiaAmount As Double
        Dim ThatreAmount As Double
        Dim dtAnesthesiaTemp As DataTable
        Dim dtAnesthesiaTypeTemp As DataTable

        Try
            Dim Total_Surgery_Charge As Double
            Dim totalAmt As Long = 0

            Dim _genfun As New GenFunction
            If rptSurgery.Items.Count > 0 Then
                TotalAnesthesiaAmount = 0
                Total_Theatre_Charge = 0
                Total_Surgery_Charge = 0
                For Each rItem As Object In rptSurgery.Items
                    dRow = Surgerydt.NewRow()
                    SurgeryCode = CType(rItem.FindControl("hidSurgery"), HtmlInputHidden).Value
                    SurRMcode = CType(rItem.FindControl("hidSurRomCatCode"), HtmlInputHidden).Value
                    ' With a scheme, the scheme rate is tried first. It falls back to the
                    ' non-scheme rate when no row comes back or the scheme AMT is 0.
                    If hidSchemeCode.Value.Trim().Length > 0 Then
                        dtTemp = PAssessmentBll.GetSurgeryAmt(SurgeryCode.Trim(), hidRooCatCode.Value.Trim(), hidSchemeCode.Value.Trim(), Session("HoCode"))
                        If dtTemp.Rows.Count <= 0 OrElse dtTemp.Rows(0)("AMT") = 0 Then
                            dtTemp = PAssessmentBll.GetSurgeryAmt(SurgeryCode.Trim(), hidRooCatCode.Value.Trim(), "", Session("HoCode"))
                        End If
                    Else
                        dtTemp = PAssessmentBll.GetSurgeryAmt(SurgeryCode.Trim(), hidRooCatCode.Value.Trim(), "", Session("HoCode"))
                    End If
                    ' A surgery without a rate row in this room category is priced at 0.
                    If dtTemp.Rows.Count <= 0 Then dtTemp.Rows.Add(0)

                    ExptDate = CType(rItem.FindControl("lblExpDate"), HtmlGenericControl)
                    ' The displayed expected date must parse as dd/MM/yyyy. Otherwise the throw
                    ' reaches the Catch, the method returns False and the repeater is not rebound,
                    ' so no row is repriced.
                    If (_genfun.ConvertToDate(ExptDate.InnerText.Trim(), SurgeryExpdate, "dd/MM/yyyy")) = False Then
                        Throw New Exception("Invalid Expected Date")
                    End If
                    dRow("AssSurgeryExptDate") = SurgeryExpdate
                    dRow("SurgeryDesc") = CType(rItem.FindControl("lblSurgery"), HtmlGenericControl).InnerText
                    dRow("SurgeryCode") = CType(rItem.FindControl("hidSurgery"), HtmlInputHidden).Value
                    dRow("AnathesiaType") = CType(rItem.FindControl("lblAnesthesia"), HtmlGenericControl).InnerText
                    dRow("AnathesiaCode") = CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value
                    dRow("DocName") = CType(rItem.FindControl("HidDocName"), HtmlInputHidden).Value
                    dRow("DoCode") = CType(rItem.FindControl("HidDocCode"), HtmlInputHidden).Value
                    AnesthesiaAmount = 0
                    ' Anesthesia price. With a scheme and a scheme-rate row, PercentSchemeAmount
                    ' is used when it is present and positive, otherwise AMT. With no scheme row,
                    ' or with no scheme at all, the surgery's anesthesia-type list is filtered by
                    ' the item's AN_CODE, and PercentAmount is used if above 0, else AMT. If
                    ' nothing matches, the amount stays 0.
                    If hidSchemeCode.Value.Trim().Length > 0 Then
                        dtAnesthesiaTemp = PAssessmentBll.getAnesthSchemeRate(CType(rItem.FindControl("hidSurgery"), HtmlInputHidden).Value, hidRooCatCode.Value.Trim(), CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value, hidSchemeCode.Value)
                        If dtAnesthesiaTemp.Rows.Count > 0 Then
                            If Not IsDBNull(dtAnesthesiaTemp.Rows(0)("PercentSchemeAmount")) Then
                                If (dtAnesthesiaTemp.Rows(0)("PercentSchemeAmount") > 0) Then
                                    AnesthesiaAmount = dtAnesthesiaTemp.Rows(0)("PercentSchemeAmount")
                                Else
                                    AnesthesiaAmount = dtAnesthesiaTemp.Rows(0)("AMT")
                                End If
                            Else
                                AnesthesiaAmount = dtAnesthesiaTemp.Rows(0)("AMT")
                            End If
                        Else

                            ' This is the same lookup as the no-scheme branch below, used when the
                            ' scheme has no anesthesia rate for this surgery and room category.
                            dtAnesthesiaTypeTemp = PAssessmentBll.GetAnesthesiaTYpe("", CType(rItem.FindControl("hidSurgery"), HtmlInputHidden).Value, hidRooCatCode.Value.Trim(), "")
                            If dtAnesthesiaTypeTemp.Rows.Count > 0 Then
                                If dtAnesthesiaTypeTemp.Select("AN_CODE='" & CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value & "'").Count > 0 Then
                                    ' Val turns a null or non-numeric PercentAmount into 0, so AMT
                                    ' is chosen in that case.
                                    AnesthesiaAmount = IIf(Val(dtAnesthesiaTypeTemp.Select("AN_CODE='" & CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value & "'").CopyToDataTable().Rows(0)("PercentAmount")) > 0, Val(dtAnesthesiaTypeTemp.Select("AN_CODE='" & CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value & "'").CopyToDataTable().Rows(0)("PercentAmount")), Val(dtAnesthesiaTypeTemp.Select("AN_CODE='" & CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value & "'").CopyToDataTable().Rows(0)("AMT")))

                                End If
                            End If
                        End If
                    Else
                        dtAnesthesiaTypeTemp = PAssessmentBll.GetAnesthesiaTYpe("", CType(rItem.FindControl("hidSurgery"), HtmlInputHidden).Value, hidRooCatCode.Value.Trim(), "")
                        If dtAnesthesiaTypeTemp.Rows.Count > 0 Then
                            If dtAnesthesiaTypeTemp.Select("AN_CODE='" & CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value & "'").Count > 0 Then
                                AnesthesiaAmount = IIf(Val(dtAnesthesiaTypeTemp.Select("AN_CODE='" & CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value & "'").CopyToDataTable().Rows(0)("PercentAmount")) > 0, Val(dtAnesthesiaTypeTemp.Select("AN_CODE='" & CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value & "'").CopyToDataTable().Rows(0)("PercentAmount")), Val(dtAnesthesiaTypeTemp.Select("AN_CODE='" & CType(rItem.FindControl("hidAnesthesia"), HtmlInputHidden).Value & "'").CopyToDataTable().Rows(0)("AMT")))

                            End If
                        End If
                    End If
                    dRow("AnesthAmount") = AnesthesiaAmount

                    TotalAnesthesiaAmount += AnesthesiaAmount


                    ' The scheme code is passed as it stands, an empty string when no scheme is
                    ' selected. Unlike the surgery rate, there is no fallback call here.
                    ThatreAmount = PAssessmentBll.GetThatreAmount(CType(rItem.FindControl("hidSurgery"), HtmlInputHidden).Value.Trim(), hidRooCatCode.Value.Trim(), hidSchemeCode.Value.Trim())

                    dRow("TheatAMount") = ThatreAmount

                    Total_Theatre_Charge += ThatreAmount

                    ' BalenceAmount holds the surgery's own rate, which is also what
                    ' Total_Surgery_Charge sums.
                    dRow("BalenceAmount") = dtTemp.Rows(0)("AMT")
                    Total_Surgery_Charge += dtTemp.Rows(0)("AMT")
                    dRow("SurRmCode") = SurRMcode.Trim()
                    ' Example: surgery AMT 5000, anesthesia 1200, theatre 800 gives a TotalAmount
                    ' of 7000. A zero-rate surgery still contributes its anesthesia and theatre
                    ' amounts.
                    dRow("TotalAmount") = (AnesthesiaAmount + dtTemp.Rows(0)("AMT")) + ThatreAmount

                    Surgerydt.Rows.Add(dRow)
                    Surgerydt.AcceptChanges()

                    ' totalAmt is a Long, so each row total is converted to a whole number before
                    ' it is added. lblSurgery can therefore differ in its decimals from the sum of
                    ' the component labels.
                    totalAmt += dRow("TotalAmount")
                Next


                ' Rebinding replaces the repeater items with the repriced rows. The page then
                ' shows the new amounts, and the next recalculation reads its inputs from these
                ' rows.
                rptSurgery.DataSource = Surgerydt
                rptSurgery.DataBind()


                lblSurgery.InnerText = ""
                lblSurgery.InnerText = totalAmt
                ' The whole-number total is re-read with Val and formatted, so 7000 is shown as
                ' "7000.00".
                lblSurgery.InnerText = Format(Val(lblSurgery.InnerText.Trim()), "0.00")
                Me.LblAnesthesiaAmount.InnerText = Format(Val(TotalAnesthesiaAmount), "0.00")
                Me.lblThatreCharge.InnerText = Format(Val(Total_Theatre_Charge), "0.00")
                Me.lblSurgeryCharge.InnerText = Format(Val(Total_Surgery_Charge), "0.00")
            Else
                ' With no surgery items, only lblSurgery is reset. The anesthesia, theatre and
                ' surgery-charge labels keep their earlier text.
                Me.lblSurgery.InnerText = "0.00"

            End If
            ' total() runs only after the labels are written and only on the success path. A
            ' failed recalculation leaves the grand total as it was.
            total()
            Return True
        Catch ex As Exception
            Dim _genfun As New GenFunction
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to recalculate surgery ');", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Investigations are priced by looking each code up in the rate list for the room category and
    ''' scheme. Codes without a rate are priced at 0, and the summed rates go into lblInvestigation.
    ''' </summary>
    Private Function ReCalculateInvestigationNew() As Boolean

        '***************************************************************************************************
        '*****************TO CALCULATE TOTAL AMOUNT CATEGORY WISE*******************************************
        '***************************************************************************************************

        Dim dtInvestigationTemp As New DataTable
        Dim Investigationdt As New DataTable

        Dim PAssessmentBll As New PAssessmentBLL
        Dim TotalAmount As Long = 0

        Dim dRow As DataRow

        Try
            Investigationdt.Columns.Add("InvestigationCode")
            Investigationdt.Columns.Add("InvestigationDesc")
            Investigationdt.Columns.Add("TotalAmount")

            ' The last control of the repeater is taken as the entry row. If it still holds an
            ' investigation code, the imgAdd command is raised through
            ' rptInvestigation_ItemCommand so that this pending entry is added to the items before
            ' repricing.
            If rptInvestigation.Controls.Count > 0 Then
                Dim dControl As Control = rptInvestigation.Controls(rptInvestigation.Controls.Count - 1).Controls(0)
                If CType(dControl.FindControl("hidInvestigation"), HtmlInputHidden).Value <> "" Then
                    Dim img As ImageButton = dControl.FindControl("imgAdd")
                    Dim commandArgs As New CommandEventArgs(img.CommandName, img.CommandArgument)
                    ' The event args are built from that last row and the add button's own
                    ' CommandName and CommandArgument. The handler therefore sees the same command
                    ' a real click would send.
                    Dim commandEventArgs As New RepeaterCommandEventArgs(rptInvestigation.Controls(rptInvestigation.Controls.Count - 1), img, commandArgs)
                    rptInvestigation_ItemCommand(img, commandEventArgs)
                End If
                dControl = Nothing
            End If

            If rptInvestigation.Items.Count > 0 Then

                For Each rItem As Object In rptInvestigation.Items
                    dRow = Investigationdt.NewRow()

                    If hidSchemeCode.Value.Trim().Length > 0 Then
                        ' The first argument is empty, so the whole rate list is fetched for each
                        ' item and then filtered by PD_CODE. With a scheme there is no fallback to
                        ' the non-scheme list, unlike the surgery rates.
                        dtInvestigationTemp = PAssessmentBll.GetInvestigation("", hidRooCatCode.Value.Trim(), hidSchemeCode.Value.Trim(), Session("HoCode").ToString().Trim())
                    Else
                        dtInvestigationTemp = PAssessmentBll.GetInvestigation("", hidRooCatCode.Value.Trim(), "", Session("HoCode").ToString().Trim())
                    End If
                    dRow("InvestigationCode") = CType(rItem.FindControl("hidInvestigation"), HtmlInputHidden).Value
                    dRow("InvestigationDesc") = CType(rItem.FindControl("lblInvestigation"), HtmlGenericControl).InnerText

                    Dim dtRow() As DataRow
                    ' The code is inserted into the filter expression as it stands and must match
                    ' PD_CODE exactly after trimming.
                    dtRow = dtInvestigationTemp.Select("PD_CODE='" & CType(rItem.FindControl("hidInvestigation"), HtmlInputHidden).Value.Trim() & "'")

                    If dtRow.Length > 0 Then
                        ' Only the first matching row's RATE is used, so duplicate codes in the
                        ' rate list are ignored.
                        dRow("TotalAmount") = dtRow(0)("RATE").ToString().Trim()
                    Else
                        dRow("TotalAmount") = 0
                    End If

                    Investigationdt.Rows.Add(dRow)
                    Investigationdt.AcceptChanges()

                    ' As with surgeries, each rate is added to a Long and loses its fractional
                    ' part, so a rate of 350.75 contributes 351.
                    TotalAmount += dRow("TotalAmount")
                Next

                rptInvestigation.DataSource = Investigationdt
                rptInvestigation.DataBind()

                lblInvestigation.InnerText = ""
                lblInvestigation.InnerText = TotalAmount
                lblInvestigation.InnerText = Format(Val(lblInvestigation.InnerText.Trim()), "0.00")
            Else
                ' With no investigation items, the subtotal is shown as zero and total() still
                ' runs.
                lblInvestigation.InnerText = "0.00"
            End If
            total()
            Return True

        Catch ex As Exception
            Dim _genfun As New GenFunction
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to recalculate investigation ');", False)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The method returns True when the patient has no message row or an empty DESCR. A non-empty
    ''' DESCR is shown as a warning, the patient ID field is cleared and focused, and the method
    ''' returns False.
    ''' </summary>
    Private Function CheckBlockPatient(ByVal PatientNo As String) As Boolean
        Dim objLinkingBLL As New MRDPatientLinkingBLL
        Dim dt As New DataTable
        Dim msgDescr As String = ""
        Try
            dt = objLinkingBLL.CheckPatientMessage(PatientNo)
            If dt.Rows.Count > 0 Then
                msgDescr = dt.Rows(0)("DESCR").ToString()
                If msgDescr <> "" Then
                    ' The message is JavaScript-string-encoded so that quotes or line breaks in
                    ' DESCR cannot break the ShowError call. This uses the class-level _genfun,
                    ' not the local one declared in the Catch.
                    _genfun.RunScript(Me, "ShowError('Warning() ','" + System.Web.HttpUtility.JavaScriptStringEncode(msgDescr) + "');", False)
                    txtPatientID.Value = ""
                    txtPatientID.Focus()
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Dim _genfun As New GenFunction
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to recalculate surgery ');", False)
            Return False
        End Try

    End Function

End Class
