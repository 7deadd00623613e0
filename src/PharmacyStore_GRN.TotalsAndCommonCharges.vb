' Computes the goods receipt summary totals from the item and batch repeaters, and runs the common
' charges grid that applies to the whole receipt rather than to one item. ShowUpdatedAmount walks
' the batch rows of every item not marked removed and sums values kept in hidden fields. It then
' writes the summary labels and applies the net rounding read from PharmacyStoreBLL for the
' session's store counter. Each common charges command rebuilds a DataTable from the rendered
' rows' hidden fields, changes it and rebinds the repeater, with the footer row acting as the
' entry form. Most handlers end by queuing client scripts such as cessUpdation and TotalAmtAfDel,
' so the browser-side figures refresh after the postback.
Imports System.Data
Imports System.Linq
Imports System.Reflection
Imports System.Data.DataTable
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sets whether one popup batch row's quantity, unit and other-charges controls can be used,
    ''' based on its offer checkbox. The three controls are usable only when the checkbox is enabled
    ''' and unchecked; a checked offer item or a disabled checkbox locks all three. i defaults to 0,
    ''' the first row, and an index outside the popup repeater's items throws.
    ''' </summary>
    Public Sub disableofferitem(Optional ByVal i As Integer = 0)
        If CType(rptPOPUPGrnBatches.Items(i).FindControl("chkofferitem"), CheckBox).Enabled = True Then
            If CType(rptPOPUPGrnBatches.Items(i).FindControl("chkofferitem"), CheckBox).Checked = True Then
                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtqty"), HtmlInputText).Disabled = True
                CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlqtyunit"), DropDownList).Enabled = False
                CType(rptPOPUPGrnBatches.Items(i).FindControl("BTNaddOtherCharges"), Button).Enabled = False

            Else
                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtqty"), HtmlInputText).Disabled = False
                CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlqtyunit"), DropDownList).Enabled = True
                CType(rptPOPUPGrnBatches.Items(i).FindControl("BTNaddOtherCharges"), Button).Enabled = True
            End If
        Else
            CType(rptPOPUPGrnBatches.Items(i).FindControl("txtqty"), HtmlInputText).Disabled = True
            CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlqtyunit"), DropDownList).Enabled = False
            CType(rptPOPUPGrnBatches.Items(i).FindControl("BTNaddOtherCharges"), Button).Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds every summary label from the hidden per-batch values and queues the client scripts
    ''' that refresh the totals in the browser.
    ''' </summary>
    Public Sub ShowUpdatedAmount()
        Dim repItems As Repeater = rptGrnItems
        Dim subRepItems As Repeater
        Dim DtotDiscount As Double = 0
        Dim DtotTax As Double = 0
        Dim totCess As Double = 0
        Dim totOtherChrg As Double = 0
        Dim batchCess As Double = 0
        Dim Dtot As Double = 0
        Dim CGSTrate As Double = 0
        Dim SGSTrate As Double = 0
        Dim i As Integer
        Dim ii As Integer
        Dim hidRemoved As String
        ' Items whose hidRemoved holds exactly "True" jump to NextRecord, so deleted items add
        ' nothing to any total.
        For i = 0 To repItems.Items.Count - 1
            subRepItems = repItems.Items(i).FindControl("rptItemBatch")
            hidRemoved = CType(repItems.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value
            If hidRemoved = "True" Then GoTo NextRecord
            For ii = 0 To subRepItems.Items.Count - 1
                ' A non-zero hidDiscAmt is the batch value after discount and stands in for
                ' hidCalculatedValue, as on save.
                If Val(Trim(CType(subRepItems.Items(ii).FindControl("hidDiscAmt"), HtmlInputHidden).Value)) = 0 Then
                    ' Each batch adds its value less its calculated other charges, so those
                    ' charges are counted once, in totOtherChrg; for example a value of 100 with 5
                    ' in charges adds 95.
                    DtotDiscount = DtotDiscount + Val(Trim(CType(subRepItems.Items(ii).FindControl("hidCalculatedValue"), HtmlInputHidden).Value)) - Val(Trim(CType(subRepItems.Items(ii).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value))
                Else
                    DtotDiscount = DtotDiscount + Val(Trim(CType(subRepItems.Items(ii).FindControl("hidDiscAmt"), HtmlInputHidden).Value)) - Val(Trim(CType(subRepItems.Items(ii).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value))
                End If
                ' Tax is summed only for batches not marked as offer items, so free goods carry no
                ' tax into LBLtax.
                If CType(subRepItems.Items(ii).FindControl("chkofferitem"), CheckBox).Checked = False Then
                    DtotTax = DtotTax + Val(Trim(CType(subRepItems.Items(ii).FindControl("hidTaxAmt"), HtmlInputHidden).Value))
                End If
                totOtherChrg = totOtherChrg + Val(Trim(CType(subRepItems.Items(ii).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value))
                ' Despite the names, these accumulate the per-batch hidden amounts, and the sums
                ' are shown as the CGST and SGST totals.
                CGSTrate = CGSTrate + Val(Trim(CType(subRepItems.Items(ii).FindControl("hidCGSTrate"), HtmlInputHidden).Value))
                SGSTrate = SGSTrate + Val(Trim(CType(subRepItems.Items(ii).FindControl("hidSGSTrate"), HtmlInputHidden).Value))
                batchCess = batchCess + Val(Trim(CType(subRepItems.Items(ii).FindControl("hidBatchCess"), HtmlInputHidden).Value))

                ' Dtot is reassigned from the running sum on every batch, so after the loop it is
                ' the full discounted value less the cash discount, with that discount taken off
                ' once; with no batch rows at all it stays 0.
                Dtot = DtotDiscount
                Dtot = Dtot - Val(txtCashDicountAmount.Value)
                ' Runs the common charge apply handler once for each batch row counted, passing
                ' Nothing for both sender and event arguments.
                BTNCommonChargeApply_Click(Nothing, Nothing)
            Next
NextRecord:
        Next
        hidITOtherCharge.Value = totOtherChrg
        ' Cess is shown only when the batch total is positive; a zero or negative sum leaves
        ' totCess at 0.
        If batchCess > 0 Then totCess = batchCess

        ' The amount label is the value before tax and cess: a discounted value of 950 with 50 tax
        ' and no cess shows 900. A zero or negative value shows 0 instead.
        If DtotDiscount > 0 Then
            LBLamount.Text = FormatNumber(DtotDiscount - (DtotTax + totCess), Val(hidTotalDecimal.Value), , , TriState.False)
        Else
            LBLamount.Text = FormatNumber(0, Val(hidTotalDecimal.Value), , , TriState.False)
        End If

        ' Common charges are added only when the items repeater has rows; removed items still
        ' count toward Items.Count here.
        If rptGrnItems.Items.Count > 0 Then
            totOtherChrg = totOtherChrg + Val(hidOtherChargeCommon.Value)
        End If
        ' Decimal places come from hidTotalDecimal, and an empty value gives Val 0, meaning no
        ' decimals. The last argument turns off digit grouping, so no thousands separators appear.
        LBLtax.Text = FormatNumber(DtotTax, Val(hidTotalDecimal.Value), , , TriState.False)
        LBLcess.Text = FormatNumber(totCess, Val(hidTotalDecimal.Value), , , TriState.False)
        LBLotherAmt.Text = FormatNumber(totOtherChrg, Val(hidTotalDecimal.Value), , , TriState.False)
        LBLvalueCGST.Text = FormatNumber(CGSTrate, Val(hidTotalDecimal.Value), , , TriState.False)
        LBLvalueSGST.Text = FormatNumber(SGSTrate, Val(hidTotalDecimal.Value), , , TriState.False)
        ' Grand total is discounted value minus cash discount plus item and common other charges;
        ' for example 950 - 10 + 25 gives 965.
        Dtot = Dtot + totOtherChrg
        Dim dtBll As New Data.DataTable
        Dim GrnNetRound As Integer

        ' Only the first returned row is read. A non-null PSN_GRN_NETROUND gives the number of
        ' decimals used for net rounding.
        dtBll = New PharmacyStoreBLL().GetGRNbasedParameters(Trim(Session("StoreCounter")))
        GrnNetRound = 0
        If Not IsDBNull(dtBll.Rows(0).Item("PSN_GRN_NETROUND")) Then
            GrnNetRound = dtBll.Rows(0).Item("PSN_GRN_NETROUND")
        End If
        ' When rounding is set, the unrounded total is kept in hidTotBeforeRound and Dtot is
        ' rounded with Math.Round's default to-even rule: 0.125 at 2 decimals becomes 0.12.
        ' Otherwise hidTotBeforeRound is 0, meaning no rounding was applied.
        If GrnNetRound > 0 Then
            hidTotBeforeRound.Value = Dtot
            Dtot = Math.Round(Dtot, GrnNetRound)
        Else
            hidTotBeforeRound.Value = 0
        End If
        LBLtotal.Text = FormatNumber(Dtot, Val(hidTotalDecimal.Value), , , TriState.False)
        ' cessUpdation is queued only when hidCess holds a positive number; TotalAmtAfDel is
        ' queued every time.
        If Val(Trim(hidCess.Value)) > 0 Then _genFun.RunScript(Me, "cessUpdation();", True)
        _genFun.RunScript(Me, "TotalAmtAfDel();", True)
    End Sub

    ''' <summary>
    ''' Turns a one-letter unit code into its display name after trimming and upper-casing it, so "
    ''' b " returns "Box". Empty or unknown codes return "No", the same as "N".
    ''' </summary>
    Public Function getUnitName(Optional ByVal unitName As String = "") As String
        Dim strretunit As String = ""
        Select Case UCase(Trim(unitName))
            Case "N"
                strretunit = "No"
            Case "B"
                strretunit = "Box"
            Case "P"
                strretunit = "Pack"
            Case Else
                strretunit = "No"
        End Select
        Return strretunit
    End Function

    ''' <summary>
    ''' Opens the common charges panel. The cess and total scripts are queued before the overlay
    ''' script, so the figures refresh before the panel is shown.
    ''' </summary>
    Protected Sub BTNforRetreiveData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNforRetreiveData.Click
        If Val(Trim(hidCess.Value)) > 0 Then _genFun.RunScript(Me, "cessUpdation();", True)
        divApplyCommonCharges.Visible = True

        _genFun.RunScript(Me, "TotalAmtAfDel();", True)
        _genFun.RunScript(Me, "showOverLayDiv(' BTNforRetreiveData');", True)
    End Sub

    ''' <summary>
    ''' Shows the offer items panel and queues the script that overlays it on the page.
    ''' </summary>
    Protected Sub btnForOfferItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnForOfferItems.Click
        divOfferItems.Visible = True
        _genFun.RunScript(Me, "showOverLayDiv('btnForOfferItems');", True)
    End Sub
    ''' <summary>
    ''' Binds an empty table so the repeater renders its template with no charge rows. Errors are
    ''' logged with the method name and request URL, and the function returns False.
    ''' </summary>
    Private Function InitializeOtherChargesCommonRepeater() As Boolean
        Try
            Dim dtCommon As New Data.DataTable
            dtCommon.Columns.Add("Slno")
            dtCommon.Columns.Add("ChargesName")
            dtCommon.Columns.Add("ChargesCode")
            dtCommon.Columns.Add("TypeName")
            dtCommon.Columns.Add("TypeCode")
            dtCommon.Columns.Add("Amount")
            dtCommon.Columns.Add("EXCLUDESTOCKVAL")
            rptCommonCharges.DataSource = dtCommon
            rptCommonCharges.DataBind()
            Return True
        Catch ex As Exception
            Dim _genFun As New GenFunction
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Handles the common charges grid commands AddRow, DeleteRow, ClearChrg and EditRow. Each
    ''' command reads the rendered rows' hidden fields, not any stored table, so the grid's state
    ''' lives in the page's controls between postbacks.
    ''' </summary>
    Protected Sub rptCommonCharges_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptCommonCharges.ItemCommand
        Try
            Dim dt As New Data.DataTable
            Dim dr As Data.DataRow
            Dim slno As Integer = 0
            Dim lastId As Integer = 0
            dt.Columns.Add("Slno")
            dt.Columns.Add("ChargesName")
            dt.Columns.Add("ChargesCode")
            dt.Columns.Add("TypeName")
            dt.Columns.Add("TypeCode")
            dt.Columns.Add("ChargesAlias")
            dt.Columns.Add("Amount")
            dt.Columns.Add("EXCLUDESTOCKVAL")
            Select Case e.CommandName
                Case "AddRow"
                    ' The repeater's last control is its footer item, whose first child holds the
                    ' entry fields used to add or edit a charge.
                    Dim ctl As Control = rptCommonCharges.Controls(rptCommonCharges.Controls.Count - 1).Controls(0)

                    ' A blank charge name or amount stops the command with a warning and focuses
                    ' that field, before any table is built.
                    If CType(ctl.FindControl("txtFCommonChargesName"), HtmlInputText).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Charge cannot be blank');", True)
                        CType(ctl.FindControl("txtFCommonChargesName"), HtmlInputText).Focus()
                        Exit Sub
                    ElseIf CType(ctl.FindControl("txtFamount"), HtmlInputText).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Amount cannot be blank');", True)
                        CType(ctl.FindControl("txtFamount"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    Dim reptr As Repeater = rptCommonCharges
                    Dim i As Integer

                    dt.Clear()
                    ' Copies the existing rows in display order and renumbers Slno from 1, so
                    ' serial numbers stay consecutive after earlier deletes.
                    For i = 0 To reptr.Items.Count - 1
                        dr = dt.NewRow
                        slno = slno + 1
                        dr.Item("Slno") = slno
                        dr.Item("ChargesName") = CType(reptr.Items(i).FindControl("hidChargesName"), HtmlInputHidden).Value
                        dr.Item("ChargesCode") = CType(reptr.Items(i).FindControl("hidChargesCode"), HtmlInputHidden).Value
                        dr.Item("TypeName") = CType(reptr.Items(i).FindControl("hidTypeName"), HtmlInputHidden).Value
                        dr.Item("TypeCode") = CType(reptr.Items(i).FindControl("hidTypeCode"), HtmlInputHidden).Value
                        dr.Item("ChargesAlias") = CType(reptr.Items(i).FindControl("hidAlias"), HtmlInputHidden).Value
                        dr.Item("Amount") = CType(reptr.Items(i).FindControl("hidAmount"), HtmlInputHidden).Value
                        dr.Item("EXCLUDESTOCKVAL") = CType(reptr.Items(i).FindControl("hidExcludeStkVal"), HtmlInputHidden).Value
                        lastId = dr.Item("Slno")
                        dt.Rows.Add(dr)
                    Next
                    Dim ctlF As Control = rptCommonCharges.Controls(rptCommonCharges.Controls.Count - 1).Controls(0)
                    ' In edit mode, with the footer's hidFitemSlno matching an existing row, that
                    ' row is reused and updated in place, and the mode is cleared. Otherwise a new
                    ' row is made only if no row has the same name. Single quotes are doubled for
                    ' the filter, so Loader's fee is matched as 'Loader''s fee'.
                    If ((dt.Select("Slno='" & CType(ctlF.FindControl("hidFitemSlno"), HtmlInputHidden).Value & "'").Count <> 0) And hdnOtherChargesForItemMode.Value = "E") Then
                        hdnOtherChargesForItemMode.Value = ""
                        dr = dt.Select("Slno='" & CType(ctlF.FindControl("hidFitemSlno"), HtmlInputHidden).Value & "'").FirstOrDefault
                    Else
                        If (dt.Select("ChargesName='" & CType(ctlF.FindControl("txtFCommonChargesName"), HtmlInputText).Value.Replace("'", "''") & "'").Count = 0) Then
                            dr = dt.NewRow
                            slno = slno + 1
                            dr.Item("Slno") = slno
                        Else
                            _genFun.RunScript(Me, "ShowError('Warning','Selected charge already added');", False)
                            CType(ctlF.FindControl("txtFCommonChargesName"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                    End If
                    dr.Item("ChargesCode") = CType(ctlF.FindControl("hidFChargesCode"), HtmlInputHidden).Value
                    dr.Item("ChargesName") = CType(ctlF.FindControl("txtFCommonChargesName"), HtmlInputText).Value

                    dr.Item("TypeCode") = CType(ctlF.FindControl("hidFCommonChageType"), HtmlInputHidden).Value
                    dr.Item("EXCLUDESTOCKVAL") = CType(ctlF.FindControl("hidFExcludeStkVal"), HtmlInputHidden).Value

                    dr.Item("TypeName") = CType(ctlF.FindControl("txtFCommonChageType"), HtmlInputText).Value
                    dr.Item("ChargesAlias") = CType(ctlF.FindControl("hidFAlias"), HtmlInputHidden).Value
                    dr.Item("Amount") = CType(ctlF.FindControl("txtFamount"), HtmlInputText).Value
                    lastId = dr.Item("Slno")
                    ' A new row passes this check and is attached here. An edited row that keeps
                    ' its name matches itself and is not added again, because it is already in dt.
                    If dt.Select("ChargesName='" & CType(ctlF.FindControl("txtFCommonChargesName"), HtmlInputText).Value.Replace("'", "''") & "'").Count = 0 Then
                        dt.Rows.Add(dr)
                    End If
                    dt.AcceptChanges()
                    rptCommonCharges.DataSource = dt
                    rptCommonCharges.DataBind()
                    ' Records in view state that a common charge was added, then returns focus to
                    ' the footer's name field for the next entry.
                    ViewState("Added") = "Y"
                    rptCommonCharges.Controls(rptCommonCharges.Controls.Count - 1).Controls(0).FindControl("txtFCommonChargesName").Focus()
                    _genFun.RunScript(Me, "$('#rptGrnItems_txtFChargesName').click();", False)

                Case "DeleteRow"
                    Dim reptr As Repeater = rptCommonCharges
                    Dim i As Integer
                    For i = 0 To reptr.Items.Count - 1
                        ' Keeps every row whose hidSlno differs from the command argument and
                        ' renumbers the survivors. Deleting row 2 of rows 1, 2 and 3 turns the old
                        ' row 3 into row 2.
                        If (e.CommandArgument <> CType(reptr.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value) Then
                            dr = dt.NewRow
                            slno = slno + 1
                            dr.Item("Slno") = slno
                            dr.Item("ChargesName") = CType(reptr.Items(i).FindControl("hidChargesName"), HtmlInputHidden).Value
                            dr.Item("ChargesCode") = CType(reptr.Items(i).FindControl("hidChargesCode"), HtmlInputHidden).Value
                            dr.Item("TypeName") = CType(reptr.Items(i).FindControl("hidTypeName"), HtmlInputHidden).Value
                            dr.Item("TypeCode") = CType(reptr.Items(i).FindControl("hidTypeCode"), HtmlInputHidden).Value
                            dr.Item("ChargesAlias") = CType(reptr.Items(i).FindControl("hidAlias"), HtmlInputHidden).Value
                            dr.Item("Amount") = CType(reptr.Items(i).FindControl("hidAmount"), HtmlInputHidden).Value
                            dr.Item("EXCLUDESTOCKVAL") = CType(reptr.Items(i).FindControl("hidExcludeStkVal"), HtmlInputHidden).Value
                            dt.Rows.Add(dr)
                        End If
                    Next
                    dt.AcceptChanges()
                    reptr.DataSource = dt
                    reptr.DataBind()
                ' Empties only the footer entry fields. The grid rows are untouched and there is
                ' no rebind.
                Case "ClearChrg"
                    Dim ctlF As Control = rptCommonCharges.Controls(rptCommonCharges.Controls.Count - 1).Controls(0)
                    CType(ctlF.FindControl("txtFCommonChargesName"), HtmlInputText).Value = ""
                    CType(ctlF.FindControl("hidFChargesName"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("hidFChargesCode"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("hidFAlias"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("txtFCommonChageType"), HtmlInputText).Value = ""
                    CType(ctlF.FindControl("hidFCommonChageType"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("hidFExcludeStkVal"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("txtFamount"), HtmlInputText).Value = ""
                    CType(ctlF.FindControl("hidFamount"), HtmlInputHidden).Value = ""
                ' Puts the grid in edit mode and copies the chosen row's hidden values into the
                ' footer. This includes hidFitemSlno, which makes the next AddRow update that row
                ' in place instead of adding a new one.
                Case "EditRow"
                    hdnOtherChargesForItemMode.Value = "E"
                    Dim i As Integer
                    dt.Clear()
                    For i = 0 To rptCommonCharges.Items.Count - 1
                        If (e.CommandArgument = CType(rptCommonCharges.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value) Then
                            Dim ctlF As Control = rptCommonCharges.Controls(rptCommonCharges.Controls.Count - 1).Controls(0)
                            If (dt.Select("ChargesName='" & CType(ctlF.FindControl("txtFCommonChargesName"), HtmlInputText).Value.Replace("'", "''") & "'").Count = 0) Then
                                CType(ctlF.FindControl("hidFChargesCode"), HtmlInputHidden).Value = CType(rptCommonCharges.Items(i).FindControl("hidChargesCode"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("hidFChargesName"), HtmlInputHidden).Value = CType(rptCommonCharges.Items(i).FindControl("hidChargesName"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("txtFCommonChargesName"), HtmlInputText).Value = CType(rptCommonCharges.Items(i).FindControl("hidChargesName"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("hidFAlias"), HtmlInputHidden).Value = CType(rptCommonCharges.Items(i).FindControl("hidAlias"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("txtFCommonChageType"), HtmlInputText).Value = CType(rptCommonCharges.Items(i).FindControl("hidTypeName"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("hidFCommonChageType"), HtmlInputHidden).Value = CType(rptCommonCharges.Items(i).FindControl("hidTypeCode"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("hidFAmount"), HtmlInputHidden).Value = CType(rptCommonCharges.Items(i).FindControl("hidAmount"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("txtFamount"), HtmlInputText).Value = CType(rptCommonCharges.Items(i).FindControl("hidAmount"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("hidFitemSlno"), HtmlInputHidden).Value = CType(rptCommonCharges.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value
                                CType(ctlF.FindControl("hidFExcludeStkVal"), HtmlInputHidden).Value = CType(rptCommonCharges.Items(i).FindControl("hidExcludeStkVal"), HtmlInputHidden).Value
                            End If
                        End If
                    Next
                    _genFun.RunScript(Me, "$('#rptCommonCharges_txtFCommonChargesName').focus();", True)
            End Select
            ' After any command, the cess script is queued when hidCess is positive, so cess shown
            ' in the browser follows the changed charges.
            If Val(Trim(hidCess.Value)) > 0 Then _genFun.RunScript(Me, "cessUpdation();", True)
        Catch ex As Exception
            ' Any failure shows one generic warning and is logged with the method name and request
            ' URL; the grid keeps whatever was last bound.
            _genFun.RunScript(Me, "ShowError('Warning','Unable to add/update item');", True)
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Closes the common charges panel and removes its overlay, first queuing the cess refresh when
    ''' hidCess is positive.
    ''' </summary>
    Protected Sub btnCloseApplyCommonCharges_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnCloseApplyCommonCharges.Click
        If Val(Trim(hidCess.Value)) > 0 Then
            _genFun.RunScript(Me, "cessUpdation();", True)
        End If
        divApplyCommonCharges.Visible = False
        _genFun.RunScript(Me, "hideOverLayDiv('btncloseapplycommoncharges');", True)
    End Sub

End Class
