' Recalculates the surgery and investigation charges on an assessment page. Each row in the two
' repeaters is priced again from lookups, the repeaters are rebound with the priced tables, and
' the summary labels are rewritten. Before pricing, each method checks the repeater's last child
' control for a chosen but not yet added entry and adds it through the repeater's own ItemCommand
' handler. Prices depend on the scheme code in hidSchemeCode, the room category and the session's
' HoCode. Both methods finish by calling total(); on an exception they log it, show a warning and
' return False.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core

Partial Public Class PAssessment_Assessment
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region "Surgery & Investigation"
    ''' <summary>
    ''' Returns True once every surgery row has been priced and rebound. Returns False when the
    ''' expected-date check stops it or when any exception is raised.
    ''' </summary>
    Private Function ReCalculateSurgery() As Boolean
        Dim objAssBll As New PAssessmentBLL
        Dim dtSurgery As New DataTable
        Dim dtSurAmount As New DataTable

        Dim objGen As GenFunction
        Dim blnSuccess As Boolean
        Dim liSurgery As Long = 0

        Dim dtExpDate As DateTime
        Dim objGeneral As New GenFunction
        Dim drSurgery As DataRow
        Try
            ' Exit Function below returns this value, so a stop on the missing expected date
            ' yields False without reaching blnSuccess.
            ReCalculateSurgery = False

            ' Columns added without a type hold strings, so the parsed date and all amounts are
            ' stored as text and read back as text when the repeater is rebound.
            dtSurgery.Columns.Add("AssSurgeryExptDate")
            dtSurgery.Columns.Add("SurgeryDesc")
            dtSurgery.Columns.Add("SurgeryCode")
            dtSurgery.Columns.Add("AnathesiaType")
            dtSurgery.Columns.Add("AnathesiaCode")
            dtSurgery.Columns.Add("TotalAmount")
            dtSurgery.Columns.Add("SurRmCode")
            dtSurgery.Columns.Add("DocName")
            dtSurgery.Columns.Add("DoCode")
            dtSurgery.Columns.Add("AnesthAmount")
            dtSurgery.Columns.Add("TheatAMount")
            dtSurgery.Columns.Add("BalenceAmount")
            ' A filled hidSurgery in the last child control means a surgery was selected but not
            ' yet added. The expected date is required first, and the row is then added before
            ' pricing so it is included in the totals.
            If rptSurgery.Controls.Count > 0 Then
                With rptSurgery.Controls.Item(rptSurgery.Controls.Count - 1).Controls.Item(0)
                    If CType(.FindControl("hidSurgery"), HtmlInputHidden).Value <> "" Then
                        If CType(.FindControl("txtExpDate"), HtmlInputText).Value.Trim = "" Then
                            RunScript("ShowError('Warning','Enter expected date.');", True)
                            Exit Function
                        End If
                        Dim imgAdd As ImageButton = CType(.FindControl("imgAdd"), ImageButton)
                        Dim commandArgs As CommandEventArgs = New CommandEventArgs(imgAdd.CommandName, imgAdd.CommandArgument)
                        ' Builds a RepeaterCommandEventArgs from the last child item and its
                        ' imgAdd button, so rptSurgery_ItemCommand runs as though the button had
                        ' been clicked.
                        Dim commandEventArgs As RepeaterCommandEventArgs = New RepeaterCommandEventArgs(CType(rptSurgery.Controls.Item(rptSurgery.Controls.Count - 1), RepeaterItem), imgAdd, commandArgs)
                        rptSurgery_ItemCommand(imgAdd, commandEventArgs)
                    End If
                End With
            End If
            ' Repeater.Items holds only data items, so the entry controls in the last child are
            ' not priced here.
            If rptSurgery.Items.Count > 0 Then
                Dim SurgeryTotal As Double = 0
                Dim AnathesiaTotal As Double = 0
                Dim TheatreTotal As Double = 0
                For Each itm As Object In rptSurgery.Items
                    Dim dblAnesthAmount As Double = 0
                    Dim strSurCode As String
                    Dim strSurRoomCode As String
                    drSurgery = dtSurgery.NewRow()

                    strSurCode = CType(itm.FindControl("hidSurgery"), HtmlInputHidden).Value
                    strSurRoomCode = CType(itm.FindControl("hidSurRomCatCode"), HtmlInputHidden).Value
                    ' With a scheme, the scheme rate is tried first. The code falls back to the
                    ' rate without a scheme when the lookup returns no row or its AMT is 0. OrElse
                    ' keeps Rows(0) from being read when the table is empty.
                    If Me.hidSchemeCode.Value.Trim.Length > 0 Then

                        dtSurAmount = objAssBll.GetSurgeryAmt(strSurCode.Trim, strSurRoomCode.Trim, Me.hidSchemeCode.Value.Trim, Session("HoCode"))
                        If (dtSurAmount.Rows.Count <= 0) OrElse (dtSurAmount.Rows(0)("AMT") = 0) Then
                            dtSurAmount = objAssBll.GetSurgeryAmt(strSurCode.Trim, strSurRoomCode.Trim, "", Session("HoCode"))
                        End If
                    Else
                        dtSurAmount = objAssBll.GetSurgeryAmt(strSurCode.Trim, strSurRoomCode.Trim, "", Session("HoCode"))
                    End If
                    ' A surgery without a rate row in this hospital is priced at 0.
                    If dtSurAmount.Rows.Count <= 0 Then dtSurAmount.Rows.Add(0)

                    Dim lblExpDate = CType(itm.FindControl("lblExpDate"), HtmlGenericControl)
                    ' The expected date is read back from the row label as dd/MM/yyyy. A value
                    ' that fails to parse throws, which is caught below, so nothing is rebound and
                    ' the method returns False.
                    If objGeneral.ConvertToDate(lblExpDate.InnerText.Trim, dtExpDate, "dd/MM/yyyy") = False Then
                        Throw New Exception("Invalid Expected Date")
                    End If

                    drSurgery("AssSurgeryExptDate") = dtExpDate
                    drSurgery("SurgeryDesc") = CType(itm.FindControl("lblSurgery"), HtmlGenericControl).InnerText
                    drSurgery("SurgeryCode") = CType(itm.FindControl("hidSurgery"), HtmlInputHidden).Value

                    drSurgery("AnathesiaType") = CType(itm.FindControl("lblAnesthesia"), HtmlGenericControl).InnerText
                    drSurgery("AnathesiaCode") = CType(itm.FindControl("hidAnesthesia"), HtmlInputHidden).Value
                    'add doc name & doc code
                    drSurgery("DocName") = CType(itm.FindControl("HidDocName"), HtmlInputHidden).Value
                    drSurgery("DoCode") = CType(itm.FindControl("HidDocCode"), HtmlInputHidden).Value
                    If Me.hidSchemeCode.Value.Trim.Length > 0 Then
                        Dim dtAnesthSchemeRate As New DataTable
                        ' This lookup uses the page-level room category in hidRooCatCode and the
                        ' chosen scheme in hidSchemeCode. The surgery charge uses the row's own room category.
                        dtAnesthSchemeRate = objAssBll.getAnesthSchemeRate(CType(itm.FindControl("hidSurgery"), HtmlInputHidden).Value, Me.hidRooCatCode.Value.Trim, CType(itm.FindControl("hidAnesthesia"), HtmlInputHidden).Value, Me.hidSchemeCode.Value)
                        ' A scheme anesthesia rate uses PercentSchemeAmount when it is non-null
                        ' and positive, and AMT otherwise. For example, PercentSchemeAmount 0 and
                        ' AMT 1500 give 1500. With no scheme row, the general anesthesia list for
                        ' the surgery and page room category is used instead.
                        If dtAnesthSchemeRate.Rows.Count > 0 Then
                            If Not IsDBNull(dtAnesthSchemeRate.Rows(0)("PercentSchemeAmount")) Then
                                If dtAnesthSchemeRate.Rows(0)("PercentSchemeAmount") > 0 Then
                                    dblAnesthAmount = dtAnesthSchemeRate.Rows(0)("PercentSchemeAmount")
                                Else
                                    dblAnesthAmount = dtAnesthSchemeRate.Rows(0)("AMT")
                                End If
                            Else
                                dblAnesthAmount = dtAnesthSchemeRate.Rows(0)("AMT")
                            End If

                        Else
                            Dim AnesthesiaTypeDt As New DataTable
                            AnesthesiaTypeDt = objAssBll.GetAnesthesiaTYpe("", CType(itm.FindControl("hidSurgery"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, Me.hidRooCatCode.Value.Trim, "")
                            If AnesthesiaTypeDt.Rows.Count > 0 Then
                                ' The list is filtered to the row's anesthesia code, with
                                ' FilterLiteral applied to the value inside the quoted filter. IIf
                                ' evaluates both branches, so every Select runs. Val turns an
                                ' empty PercentAmount into 0, which selects AMT. If the code is
                                ' absent, the amount stays 0.
                                If AnesthesiaTypeDt.Select("AN_CODE='" & FilterLiteral(CType(itm.FindControl("hidAnesthesia"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "'").Count > 0 Then
                                    dblAnesthAmount = IIf(Val(AnesthesiaTypeDt.Select("AN_CODE='" & FilterLiteral(CType(itm.FindControl("hidAnesthesia"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "'").CopyToDataTable.Rows(0)("PercentAmount")) > 0, Val(AnesthesiaTypeDt.Select("AN_CODE='" & FilterLiteral(CType(itm.FindControl("hidAnesthesia"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "'").CopyToDataTable.Rows(0)("PercentAmount")), Val(AnesthesiaTypeDt.Select("AN_CODE='" & FilterLiteral(CType(itm.FindControl("hidAnesthesia"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "'").CopyToDataTable.Rows(0)("AMT")))

                                End If
                            End If
                        End If
                    Else
                        ' Without a scheme, only the general anesthesia list is consulted, with
                        ' the same PercentAmount-over-AMT choice as the scheme fallback above.
                        Dim AnesthesiaTypeDt As New DataTable
                        AnesthesiaTypeDt = objAssBll.GetAnesthesiaTYpe("", CType(itm.FindControl("hidSurgery"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, Me.hidRooCatCode.Value.Trim, "")
                        If AnesthesiaTypeDt.Rows.Count > 0 Then
                            If AnesthesiaTypeDt.Select("AN_CODE='" & FilterLiteral(CType(itm.FindControl("hidAnesthesia"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "'").Count > 0 Then
                                dblAnesthAmount = IIf(Val(AnesthesiaTypeDt.Select("AN_CODE='" & FilterLiteral(CType(itm.FindControl("hidAnesthesia"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "'").CopyToDataTable.Rows(0)("PercentAmount")) > 0, Val(AnesthesiaTypeDt.Select("AN_CODE='" & FilterLiteral(CType(itm.FindControl("hidAnesthesia"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "'").CopyToDataTable.Rows(0)("PercentAmount")), Val(AnesthesiaTypeDt.Select("AN_CODE='" & FilterLiteral(CType(itm.FindControl("hidAnesthesia"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "'").CopyToDataTable.Rows(0)("AMT")))

                            End If
                        End If
                    End If

                    drSurgery("AnesthAmount") = dblAnesthAmount
                    AnathesiaTotal += dblAnesthAmount

                    Dim dblTheatreAmt As Double = 0
                    ' The theatre charge uses the row's own room category and the scheme code,
                    ' which is passed even when empty.
                    dblTheatreAmt = objAssBll.GetThatreAmount(CType(itm.FindControl("hidSurgery"), HtmlInputHidden).Value.Trim, strSurRoomCode.Trim, Me.hidSchemeCode.Value.Trim)

                    drSurgery("TheatAMount") = dblTheatreAmt
                    TheatreTotal += dblTheatreAmt

                    ' This reads the first row of whichever surgery lookup ran last.
                    drSurgery("BalenceAmount") = dtSurAmount.Rows(0)("AMT")
                    SurgeryTotal += dtSurAmount.Rows(0)("AMT")
                    drSurgery("SurRmCode") = strSurRoomCode.Trim

                    ' The total is anesthesia plus surgery plus theatre. For example, 1500 + 8000
                    ' + 2000 gives 11500. If the sum is 0 or less, the total text already shown on
                    ' the row's label is kept.
                    Dim total = dblAnesthAmount + dtSurAmount.Rows(0)("AMT") + dblTheatreAmt
                    If total > 0 Then
                        drSurgery("TotalAmount") = total
                    Else
                        drSurgery("TotalAmount") = CType(itm.FindControl("lblTotalAmt"), HtmlGenericControl).InnerText
                    End If

                    dtSurgery.Rows.Add(drSurgery)
                    dtSurgery.AcceptChanges()

                    ' The running sum is a Long, so each addition is rounded to a whole number.
                    ' For example, adding "1200.75" to 0 gives 1201.
                    liSurgery += drSurgery("TotalAmount")
                Next

                ' Rebinding replaces every repeater row with dtSurgery, so only the values copied
                ' into its columns survive.
                rptSurgery.DataSource = dtSurgery
                rptSurgery.DataBind()
                lblSurgery.InnerText = ""
                ' The label gets the rounded Long sum and is then formatted with two decimals,
                ' e.g. "1201.00". The three component labels below use unrounded Double sums, so
                ' they may not add up exactly to it.
                lblSurgery.InnerText = liSurgery
                lblSurgery.InnerText = Format(Val(lblSurgery.InnerText.Trim), "0.00")

                LblAnesthesiaAmount.InnerText = Format(Val(AnathesiaTotal), "0.00")
                lblThatreCharge.InnerText = Format(Val(TheatreTotal), "0.00")
                lblSurgeryCharge.InnerText = Format(Val(SurgeryTotal), "0.00")
            Else
                lblSurgery.InnerText = "0.00"
            End If
            ' total() runs in both branches, so the overall figures follow the labels just
            ' written, including the "0.00" case.
            total()
            blnSuccess = True
        Catch ex As Exception
            ' The log entry carries the method name, the exception message and the request URL.
            ' The user sees only a generic warning.
            objGen = New GenFunction
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to recalculate surgery ');", False)
            blnSuccess = False
        End Try
        Return blnSuccess
    End Function


    ''' <summary>
    ''' Prices each investigation row at the RATE for its code in a single lookup keyed on the page
    ''' room category, the scheme (or empty) and HoCode. There is no fallback to the rate without a
    ''' scheme, so a code missing from the lookup is priced at 0.
    ''' </summary>
    Private Function ReCalculateInvestigation() As Boolean
        Dim objAssBll As New PAssessmentBLL
        Dim dtInvestigation As New DataTable
        Dim dtIvgtAmount As New DataTable
        Dim objGen As GenFunction
        Dim blnSuccess As Boolean
        Dim liInvestigation As Long = 0
        Try
            ' These columns are strings too, so RATE is stored as its trimmed text.
            dtIvgtAmount.Columns.Add("InvestigationCode")
            dtIvgtAmount.Columns.Add("InvestigationDesc")
            dtIvgtAmount.Columns.Add("TotalAmount")
            ' A pending investigation in the last child control is added before pricing, with no
            ' date check.
            If rptInvestigation.Controls.Count > 0 Then
                With rptInvestigation.Controls.Item(rptInvestigation.Controls.Count - 1).Controls.Item(0)
                    If CType(.FindControl("hidInvestigation"), HtmlInputHidden).Value <> "" Then
                        Dim imgAdd As ImageButton = CType(.FindControl("imgAdd"), ImageButton)
                        Dim commandArgs As CommandEventArgs = New CommandEventArgs(imgAdd.CommandName, imgAdd.CommandArgument)
                        Dim commandEventArgs As RepeaterCommandEventArgs = New RepeaterCommandEventArgs(CType(rptInvestigation.Controls.Item(rptInvestigation.Controls.Count - 1), RepeaterItem), imgAdd, commandArgs)
                        rptInvestigation_ItemCommand(imgAdd, commandEventArgs)
                    End If
                End With
            End If
            If rptInvestigation.Items.Count > 0 Then
                For Each itm As Object In rptInvestigation.Items
                    Dim drInvestigation As DataRow

                    drInvestigation = dtIvgtAmount.NewRow()

                    ' The lookup arguments do not depend on the row, so each iteration fetches the
                    ' same table.
                    If Me.hidSchemeCode.Value.Trim.Length > 0 Then
                        dtInvestigation = objAssBll.GetInvestigation("", Me.hidRooCatCode.Value.Trim, Me.hidSchemeCode.Value.Trim, Session("HoCode").ToString.Trim)
                    Else
                        dtInvestigation = objAssBll.GetInvestigation("", Me.hidRooCatCode.Value.Trim, "", Session("HoCode").ToString.Trim)

                    End If

                    drInvestigation("InvestigationCode") = CType(itm.FindControl("hidInvestigation"), HtmlInputHidden).Value
                    drInvestigation("InvestigationDesc") = CType(itm.FindControl("lblInvestigation"), HtmlGenericControl).InnerText
                    ' The first row whose PD_CODE equals the trimmed hidden code supplies the
                    ' rate. Extra matches are ignored.
                    Dim drArray As DataRow() = dtInvestigation.Select("PD_CODE='" + FilterLiteral(CType(itm.FindControl("hidInvestigation"), HtmlInputHidden).Value.Trim) + "'")
                    If drArray.Length > 0 Then
                        drInvestigation("TotalAmount") = drArray(0)("RATE").ToString.Trim
                    Else
                        drInvestigation("TotalAmount") = 0
                    End If


                    dtIvgtAmount.Rows.Add(drInvestigation)
                    dtIvgtAmount.AcceptChanges()

                    ' Adding the text rate to the Long sum rounds it. For example, "350.50" then
                    ' "99.50" gives 350 and then 450.
                    liInvestigation += drInvestigation("TotalAmount")
                Next

                rptInvestigation.DataSource = dtIvgtAmount
                rptInvestigation.DataBind()
                lblInvestigation.InnerText = ""
                lblInvestigation.InnerText = liInvestigation
                ' The rounded sum is shown with two decimals, e.g. 450 becomes "450.00".
                lblInvestigation.InnerText = Format(Val(lblInvestigation.InnerText.Trim), "0.00")
            Else
                lblInvestigation.InnerText = "0.00"
            End If
            ' total() refreshes the overall figures after the investigation label changes.
            total()
            blnSuccess = True
        Catch ex As Exception
            objGen = New GenFunction
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            ' On failure the repeater keeps its previous rows and the method returns False.
            RunScript("ShowError('Warning','Failed to recalculate investigation ');", False)
            blnSuccess = False
        End Try
        Return blnSuccess
    End Function
#End Region

End Class
