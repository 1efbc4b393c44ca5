Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Partial Class PAssessment_Assessment

    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '#Surgery 

    Protected Sub rptSurgery_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptSurgery.ItemCommand
        ' Neither command edits rows in place: each builds a DataTable and rebinds the repeater
        ' from it. The summary labels are adjusted by adding or subtracting only the changed row's
        ' amounts, so they are never recomputed from the whole table.
        Try
            Dim dtSur As New DataTable
            Dim objGenFun As New GenFunction
            Dim dr As Data.DataRow
            Dim dt As DateTime
            ' The session check runs before any table, label or ViewState value is touched.
            _genfun.CheckSession()

            ' This flag is cleared on every command and set to "Y" only after a surgery row is
            ' actually added, so validation failures and deletions leave it empty.
            ViewState("Added") = ""

            Select Case e.CommandName

                Case "AddRow"

                    ' The rows already listed are read before the new row is built, so the
                    ' duplicate check below compares only against existing entries.
                    dtSur = GetSurgeryrpt()

                    ' The repeater's last child control (its footer row when a footer template is
                    ' present) holds the entry inputs, whereas Items holds only the listed rows.
                    Dim con As Control = rptSurgery.Controls(rptSurgery.Controls.Count - 1).Controls(0)
                    Dim hidsur As HtmlInputHidden = CType(con.FindControl("hidSurgery"), HtmlInputHidden)
                    ' Single quotes are doubled so that a code containing an apostrophe cannot
                    ' break the Select filter. An empty code fails the second test and reaches the
                    ' "Enter surgery" branch, and a code already in the table reaches "already
                    ' added".
                    If dtSur.Select("SurgeryCode='" + hidsur.Value.Replace("'", "''") + "'").Count = 0 And hidsur.Value <> "" Then
                        dr = dtSur.NewRow
                        ' The expected date must parse with the day-first dd/MM/yyyy pattern. It
                        ' is checked before the surgeon, and both checks exit before any label
                        ' total changes, so a rejected row leaves the totals untouched.
                        If Not objGenFun.ConvertToDate(CType(con.FindControl("txtExpDate"), HtmlInputText).Value.Trim, dt, "dd/MM/yyyy") Then
                            RunScript("ShowError('Warning','Enter expected date.');")
                            RunScript("ShowDate();", True)

                            RunScript("$('#rptSurgery_txtExpDate').focus();")
                            Exit Sub

                        Else
                            ' The column was added without a type, so it takes the default String
                            ' type and holds the date as text.
                            dr("AssSurgeryExptDate") = dt
                        End If

                        ' The surgeon's name and code hidden fields must both be non-blank after
                        ' trimming; if either one is empty, the row is rejected.
                        If CType(con.FindControl("HidDocName"), HtmlInputHidden).Value.Trim.Length <= 0 Or CType(con.FindControl("HidDocCode"), HtmlInputHidden).Value.Trim.Length <= 0 Then
                            RunScript("ShowError('Warning','Enter surgeon ');")
                            RunScript("$('#rptSurgery_txtDocName').focus();")
                            Exit Sub
                        Else
                            dr("SurgeryDesc") = CType(con.FindControl("txtSurgery"), HtmlInputText).Value.Trim
                            dr("SurgeryCode") = CType(con.FindControl("hidSurgery"), HtmlInputHidden).Value.Trim
                            dr("AnathesiaType") = CType(con.FindControl("txtAnesthesia"), HtmlInputText).Value.Trim
                            dr("AnathesiaCode") = CType(con.FindControl("hidAnesthesia"), HtmlInputHidden).Value.Trim

                            dr("SurRmCode") = CType(con.FindControl("hiRoomCatCode"), HtmlInputHidden).Value.Trim

                            dr("DocName") = CType(con.FindControl("HidDocName"), HtmlInputHidden).Value.Trim

                            dr("DoCode") = CType(con.FindControl("HidDocCode"), HtmlInputHidden).Value.Trim

                            ' Val reads the leading number and returns 0 for blank or non-numeric
                            ' text, so a missing amount adds nothing instead of throwing.
                            dr("AnesthAmount") = Val(CType(con.FindControl("hidAnesthesiaAmt"), HtmlInputHidden).Value.Trim)
                            ' TriState.False turns off digit grouping. The next add or delete
                            ' reads this label back with Val, which stops at a comma: "1,500.00"
                            ' would read as 1, while "1500.00" reads as 1500. For example, a label
                            ' of "1200.50" plus an amount of 300 gives "1500.50".
                            Me.LblAnesthesiaAmount.InnerText = FormatNumber(Val(Me.LblAnesthesiaAmount.InnerText.Trim) + Val(dr("AnesthAmount")), 2, , , TriState.False)

                            dr("TheatAMount") = Val(CType(con.FindControl("hidThaterCharge"), HtmlInputHidden).Value.Trim)
                            Me.lblThatreCharge.InnerText = FormatNumber(Val(Me.lblThatreCharge.InnerText.Trim) + Val(dr("TheatAMount")), 2, , , TriState.False)

                            dr("BalenceAmount") = Val(CType(con.FindControl("hidBalenceAmount"), HtmlInputHidden).Value.Trim)
                            Me.lblSurgeryCharge.InnerText = FormatNumber(Val(Me.lblSurgeryCharge.InnerText.Trim) + Val(dr("BalenceAmount")), 2, , , TriState.False)

                            ' The typed total is stored as text first and then replaced by its
                            ' Val, so "12.5x" becomes 12.5 and a blank becomes 0.
                            dr("TotalAmount") = CType(con.FindControl("txtTotalAmt"), HtmlInputText).Value.Trim
                            dr("TotalAmount") = Val(dr("TotalAmount"))

                            ' The row's total is added to the running surgery total, then
                            ' reformatted to two decimals without separators. For example, "250"
                            ' plus 100 becomes "350.00".
                            Me.lblSurgery.InnerText = Val(Me.lblSurgery.InnerText.Trim) + Val(dr("TotalAmount").ToString)
                            Me.lblSurgery.InnerText = Format(Val(Me.lblSurgery.InnerText.Trim), "0.00")
                            total()

                            ' The new row is appended after the existing ones, so it appears last
                            ' when the table is bound.
                            dtSur.Rows.Add(dr)
                        End If
                    Else
                        If hidsur.Value <> "" Then
                            RunScript("ShowError('Warning','Surgery already added.');")
                            CType(con.FindControl("txtSurgery"), HtmlInputText).Focus()
                        Else
                            RunScript("ShowError('Warning','Enter surgery.');")
                            CType(con.FindControl("txtSurgery"), HtmlInputText).Focus()
                        End If
                        Exit Sub
                    End If
                    con = Nothing
                    ViewState("Added") = "Y"
                    dtSur.AcceptChanges()
                    rptSurgery.DataSource = dtSur
                    ' Rebinding makes the new row part of Items, which is where GetSurgeryrpt and
                    ' the delete branch read it on the next postback.
                    rptSurgery.DataBind()

                    If dtSur.Rows.Count > 0 Then
                        ' hidSurgeryCode ends up as the table's codes joined by commas in row
                        ' order. For example, codes "A" then "B" give "A,B".
                        Me.hidSurgeryCode.Value = ""
                        For r As Integer = 0 To dtSur.Rows.Count - 1
                            Me.hidSurgeryCode.Value = IIf(Me.hidSurgeryCode.Value = "", dtSur.Rows(r)("SurgeryCode"), Me.hidSurgeryCode.Value & "," & dtSur.Rows(r)("SurgeryCode"))
                        Next
                    Else
                        ' An empty table leaves the list blank instead of keeping codes from
                        ' before.
                        Me.hidSurgeryCode.Value = ""
                    End If


                Case "DeleteRow"
                    ' This table is built here rather than through GetSurgeryrpt. Binding matches
                    ' columns by name, so the different column order has no effect on the
                    ' repeater.
                    dtSur.Columns.Add("AssSurgeryExptDate")
                    dtSur.Columns.Add("SurgeryDesc")
                    dtSur.Columns.Add("SurgeryCode")
                    dtSur.Columns.Add("AnathesiaType")
                    dtSur.Columns.Add("AnathesiaCode")
                    dtSur.Columns.Add("TotalAmount")

                    dtSur.Columns.Add("SurRmCode")
                    dtSur.Columns.Add("DocName")
                    dtSur.Columns.Add("DoCode")
                    dtSur.Columns.Add("AnesthAmount")
                    dtSur.Columns.Add("TheatAMount")
                    dtSur.Columns.Add("BalenceAmount")


                    With rptSurgery
                        For k As Integer = 0 To rptSurgery.Items.Count - 1
                            ' CommandArgument is compared with the untrimmed hidden value. Every
                            ' item that does not match is copied back into the table; any item
                            ' that matches is dropped and its amounts are subtracted.
                            If e.CommandArgument <> CType(.Items(k).FindControl("hidSurgery"), HtmlInputHidden).Value Then


                                dr = dtSur.NewRow
                                ' A date that fails to parse leaves the column empty instead of
                                ' rejecting the row.
                                If objGenFun.ConvertToDate(CType(.Items(k).FindControl("lblExpDate"), HtmlGenericControl).InnerText.Trim, dt, "dd/MM/yyyy") Then
                                    dr("AssSurgeryExptDate") = dt
                                End If
                                dr("SurgeryDesc") = CType(.Items(k).FindControl("lblSurgery"), HtmlGenericControl).InnerText.Trim
                                dr("SurgeryCode") = CType(.Items(k).FindControl("hidSurgery"), HtmlInputHidden).Value.Trim
                                dr("AnathesiaType") = CType(.Items(k).FindControl("lblAnesthesia"), HtmlGenericControl).InnerText.Trim
                                dr("AnathesiaCode") = CType(.Items(k).FindControl("hidAnesthesia"), HtmlInputHidden).Value.Trim
                                ' Unlike GetSurgeryrpt, this copies the total as the label's text
                                ' without reformatting it to two decimals.
                                dr("TotalAmount") = CType(.Items(k).FindControl("lblTotalAmt"), HtmlGenericControl).InnerText.Trim


                                dr("SurRmCode") = CType(.Items(k).FindControl("hidSurRomCatCode"), HtmlInputHidden).Value.Trim

                                dr("DocName") = CType(.Items(k).FindControl("HidDocName"), HtmlInputHidden).Value.Trim

                                dr("DoCode") = CType(.Items(k).FindControl("HidDocCode"), HtmlInputHidden).Value.Trim

                                dr("AnesthAmount") = Val(CType(.Items(k).FindControl("hidAnesthesiaAmt"), HtmlInputHidden).Value.Trim)
                                dr("TheatAMount") = Val(CType(.Items(k).FindControl("hidThaterCharge"), HtmlInputHidden).Value.Trim)
                                dr("BalenceAmount") = Val(CType(.Items(k).FindControl("hidBalenceAmount"), HtmlInputHidden).Value.Trim)

                                dtSur.Rows.Add(dr)
                            Else
                                ' Subtracting the removed row's own amounts reverses what the add
                                ' branch added. For example, "1500.00" minus 300 gives "1200.00",
                                ' and FormatNumber again keeps separators out so later Val reads
                                ' stay correct.
                                Me.LblAnesthesiaAmount.InnerText = FormatNumber(Val(Me.LblAnesthesiaAmount.InnerText.Trim) - Val(CType(.Items(k).FindControl("hidAnesthesiaAmt"), HtmlInputHidden).Value.Trim), 2, , , TriState.False)
                                Me.lblThatreCharge.InnerText = FormatNumber(Val(Me.lblThatreCharge.InnerText.Trim) - Val(CType(.Items(k).FindControl("hidThaterCharge"), HtmlInputHidden).Value.Trim), 2, , , TriState.False)
                                Me.lblSurgeryCharge.InnerText = FormatNumber(Val(Me.lblSurgeryCharge.InnerText.Trim) - Val(CType(.Items(k).FindControl("hidBalenceAmount"), HtmlInputHidden).Value.Trim), 2, , , TriState.False)

                                ' This reads the removed row's displayed total, the same value the
                                ' add branch added to this label.
                                Me.lblSurgery.InnerText = Val(Me.lblSurgery.InnerText.Trim) - Val(CType(.Items(k).FindControl("lblTotalAmt"), HtmlGenericControl).InnerText.Trim)
                                Me.lblSurgery.InnerText = Format(Val(Me.lblSurgery.InnerText.Trim), "0.00")
                                total()
                            End If
                        Next
                    End With

                    dtSur.AcceptChanges()
                    rptSurgery.DataSource = dtSur
                    ' Rebinding with only the kept rows removes the deleted item from the page.
                    rptSurgery.DataBind()

                    If dtSur.Rows.Count > 0 Then
                        ' The code list is rebuilt the same way as after an add, so it matches the
                        ' remaining rows.
                        Me.hidSurgeryCode.Value = ""
                        For r As Integer = 0 To dtSur.Rows.Count - 1
                            Me.hidSurgeryCode.Value = IIf(Me.hidSurgeryCode.Value = "", dtSur.Rows(r)("SurgeryCode"), Me.hidSurgeryCode.Value & "," & dtSur.Rows(r)("SurgeryCode"))
                        Next
                    Else
                        Me.hidSurgeryCode.Value = ""
                    End If

            End Select

            ' These scripts run only when a command finishes without an early exit; validation
            ' failures skip them.
            RunScript("ShowDate();", True)
            RunScript("$('#rptSurgery_txtExpDate').focus();")
        Catch ex As Exception
            Dim logGenFun As New GenFunction
            ' The log records the method name, the exception message and the requested URL, and
            ' the user sees a generic warning. Labels changed before the failure keep their new
            ' values.
            logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to add/remove details.');")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the listed surgeries from each repeater item's labels and hidden fields, in display
    ''' order; the footer inputs are not read. Any failure, such as an item without one of the
    ''' expected controls, makes the function return Nothing instead of a partial table.
    ''' </summary>
    Public Function GetSurgeryrpt() As DataTable
        Dim dtSur As New DataTable
        Dim objGenFun As New GenFunction
        Dim dr As Data.DataRow
        Dim dt As DateTime

        Try
            dtSur.Columns.Add("AssSurgeryExptDate")
            dtSur.Columns.Add("SurgeryDesc")
            dtSur.Columns.Add("SurgeryCode")
            dtSur.Columns.Add("SurRmCode")
            dtSur.Columns.Add("AnathesiaType")
            dtSur.Columns.Add("AnathesiaCode")
            dtSur.Columns.Add("TotalAmount")

            dtSur.Columns.Add("DoCode")
            dtSur.Columns.Add("DocName")
            dtSur.Columns.Add("AnesthAmount")
            dtSur.Columns.Add("TheatAMount")
            dtSur.Columns.Add("BalenceAmount")


            With rptSurgery
                For k As Integer = 0 To rptSurgery.Items.Count - 1
                    dr = dtSur.NewRow
                    ' A date that does not parse as dd/MM/yyyy leaves the column empty rather than
                    ' failing the whole read.
                    If objGenFun.ConvertToDate(CType(.Items(k).FindControl("lblExpDate"), HtmlGenericControl).InnerText.Trim, dt, "dd/MM/yyyy") Then
                        dr("AssSurgeryExptDate") = dt
                    End If
                    dr("SurgeryDesc") = CType(.Items(k).FindControl("lblSurgery"), HtmlGenericControl).InnerText.Trim
                    dr("SurgeryCode") = CType(.Items(k).FindControl("hidSurgery"), HtmlInputHidden).Value.Trim
                    dr("AnathesiaType") = CType(.Items(k).FindControl("lblAnesthesia"), HtmlGenericControl).InnerText.Trim
                    dr("AnathesiaCode") = CType(.Items(k).FindControl("hidAnesthesia"), HtmlInputHidden).Value.Trim
                    dr("TotalAmount") = CType(.Items(k).FindControl("lblTotalAmt"), HtmlGenericControl).InnerText.Trim


                    dr("SurRmCode") = CType(.Items(k).FindControl("hidSurRomCatCode"), HtmlInputHidden).Value.Trim

                    dr("DocName") = CType(.Items(k).FindControl("HidDocName"), HtmlInputHidden).Value.Trim

                    dr("DoCode") = CType(.Items(k).FindControl("HidDocCode"), HtmlInputHidden).Value.Trim

                    ' The three component amounts go through Val, so a blank hidden field is
                    ' stored as 0.
                    dr("AnesthAmount") = Val(CType(.Items(k).FindControl("hidAnesthesiaAmt"), HtmlInputHidden).Value.Trim)
                    dr("TheatAMount") = Val(CType(.Items(k).FindControl("hidThaterCharge"), HtmlInputHidden).Value.Trim)
                    dr("BalenceAmount") = Val(CType(.Items(k).FindControl("hidBalenceAmount"), HtmlInputHidden).Value.Trim)

                    ' The total is normalised to two decimals. For example, "250" becomes "250.00"
                    ' and a blank becomes "0.00".
                    dr("TotalAmount") = Format(Val(dr("TotalAmount")), "0.00")
                    dtSur.Rows.Add(dr)

                Next
            End With

            ' AcceptChanges marks every row as Unchanged, so the caller receives a table with no
            ' pending additions.
            dtSur.AcceptChanges()

            Return dtSur
        Catch ex As Exception

            Return Nothing
        End Try
    End Function

    '#Investigation

    Protected Sub rptInvestigation_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptInvestigation.ItemCommand
        ' Follows the same add and delete pattern as surgeries, but rows carry only a code, a
        ' description and a rate. There is no date or surgeon check, no code list is kept, and
        ' only the investigation total label is adjusted.
        Try
            _genfun.CheckSession()
            Dim dtInv As New DataTable
            Dim dr As Data.DataRow
            ' This flag is set to "Y" only after a successful add, as in the surgery handler.
            ViewState("Added") = ""
            Dim hidInv As HtmlInputHidden
            Select Case e.CommandName

                Case "AddRow"
                    dtInv = GetInvestigation()
                    ' The new investigation is read from the repeater's last child control, the
                    ' footer holding the entry inputs.
                    Dim con As Control = rptInvestigation.Controls(rptInvestigation.Controls.Count - 1).Controls(0)
                    hidInv = CType(con.FindControl("hidInvestigation"), HtmlInputHidden)
                    ' Single quotes are doubled for the Select filter. An empty code leads to
                    ' "Enter investigation", and a code already listed leads to "already added".
                    If dtInv.Select("InvestigationCode='" + hidInv.Value.Replace("'", "''") + "'").Count = 0 And hidInv.Value <> "" Then
                        dr = dtInv.NewRow
                        dr("InvestigationCode") = CType(con.FindControl("hidInvestigation"), HtmlInputHidden).Value.Trim
                        dr("InvestigationDesc") = CType(con.FindControl("txtInvestigation"), HtmlInputText).Value.Trim
                        ' The rate text is stored and then normalised with Val to two decimals, so
                        ' "75" is stored as "75.00".
                        dr("TotalAmount") = CType(con.FindControl("txtRate"), HtmlInputText).Value.Trim
                        dr("TotalAmount") = Format(Val(dr("TotalAmount")), "0.00")
                        dtInv.Rows.Add(dr)
                        ' The running total adds the same rate text through Val, so it matches the
                        ' stored amount. For example, a total of "100.00" plus a rate of "75"
                        ' gives "175.00".
                        Me.lblInvestigation.InnerText = Val(Me.lblInvestigation.InnerText.Trim) + Val(CType(con.FindControl("txtRate"), HtmlInputText).Value.Trim)
                        Me.lblInvestigation.InnerText = Format(Val(Me.lblInvestigation.InnerText.Trim), "0.00")
                        total()

                    Else
                        If hidInv.Value <> "" Then
                            RunScript("ShowError('Warning','Investigation already added.');")
                            RunScript("$('#rptInvestigation_txtInvestigation').focus();")
                            CType(con.FindControl("txtInvestigation"), HtmlInputText).Focus()
                        Else
                            RunScript("ShowError('Warning','Enter investigation.');")
                            RunScript("$('#rptInvestigation_txtInvestigation').focus();")
                            CType(con.FindControl("txtInvestigation"), HtmlInputText).Focus()
                        End If
                        Exit Sub
                    End If
                    con = Nothing
                    ViewState("Added") = "Y"
                    dtInv.AcceptChanges()
                    rptInvestigation.DataSource = dtInv
                    ' Rebinding puts the new row into Items, where GetInvestigation and the delete
                    ' branch read it later.
                    rptInvestigation.DataBind()

                Case "DeleteRow"
                    dtInv.Columns.Add("InvestigationCode")
                    dtInv.Columns.Add("InvestigationDesc")
                    dtInv.Columns.Add("TotalAmount")

                    With rptInvestigation
                        For k As Integer = 0 To rptInvestigation.Items.Count - 1
                            ' Items whose untrimmed hidden code differs from CommandArgument are
                            ' kept; a matching item is dropped and its rate is subtracted.
                            If e.CommandArgument <> CType(.Items(k).FindControl("hidInvestigation"), HtmlInputHidden).Value Then
                                dr = dtInv.NewRow
                                dr("InvestigationCode") = CType(.Items(k).FindControl("hidInvestigation"), HtmlInputHidden).Value
                                dr("InvestigationDesc") = CType(.Items(k).FindControl("lblInvestigation"), HtmlGenericControl).InnerText.Trim
                                dr("TotalAmount") = CType(.Items(k).FindControl("lblRate"), HtmlGenericControl).InnerText.Trim
                                dtInv.Rows.Add(dr)
                            Else
                                ' Subtracting the removed row's displayed rate reverses the
                                ' earlier add. For example, "175.00" minus 75 gives "100.00".
                                Me.lblInvestigation.InnerText = Val(Me.lblInvestigation.InnerText.Trim) - Val(CType(.Items(k).FindControl("lblRate"), HtmlGenericControl).InnerText.Trim)
                                Me.lblInvestigation.InnerText = Format(Val(Me.lblInvestigation.InnerText.Trim), "0.00")
                                total()
                            End If

                        Next
                    End With

                    dtInv.AcceptChanges()
                    rptInvestigation.DataSource = dtInv
                    rptInvestigation.DataBind()

            End Select
            ' This focus script runs only after a command finishes without an early exit.
            RunScript("  $('#rptInvestigation_txtInvestigation').focus();")
        Catch ex As Exception
            Dim logGenFun As New GenFunction
            ' Failures are logged with the method name, message and URL. Totals adjusted before
            ' the failure are not rolled back.
            logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Add/Remove Details.');")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the listed investigations from the repeater items into a three-column table, with each
    ''' rate formatted to two decimals. It returns Nothing if any item lacks an expected control or
    ''' the read otherwise fails.
    ''' </summary>
    Public Function GetInvestigation() As DataTable
        Dim dtInv As New DataTable
        Dim dr As Data.DataRow
        Try
            dtInv.Columns.Add("InvestigationCode")
            dtInv.Columns.Add("InvestigationDesc")
            dtInv.Columns.Add("TotalAmount")

            With rptInvestigation
                For k As Integer = 0 To rptInvestigation.Items.Count - 1

                    dr = dtInv.NewRow
                    ' The hidden code is stored untrimmed, matching how the delete branch copies
                    ' and compares it.
                    dr("InvestigationCode") = CType(.Items(k).FindControl("hidInvestigation"), HtmlInputHidden).Value
                    dr("InvestigationDesc") = CType(.Items(k).FindControl("lblInvestigation"), HtmlGenericControl).InnerText.Trim
                    dr("TotalAmount") = CType(.Items(k).FindControl("lblRate"), HtmlGenericControl).InnerText.Trim
                    dr("TotalAmount") = Format(Val(dr("TotalAmount")), "0.00")
                    dtInv.Rows.Add(dr)

                Next
            End With

            ' Rows are accepted so the returned table has no pending changes.
            dtInv.AcceptChanges()
            Return dtInv

        Catch ex As Exception

            Return Nothing
        End Try
    End Function

End Class
