' Builds the batch-entry popup for the item in the footer of rptGrnItems. Every batch row held in
' rptDisplayEnteredBatch is read from its hidden fields into BatchListWithOtherCharges objects,
' along with that row's other charges. The list is bound to rptPOPUPGrnBatches, and then each
' bound row gets its unit drop-downs, its other charges, and the state of its batch, delete, offer
' and discount inputs. The footer item code is used to prefill the popup footer with the latest
' batch for the session's store counter. It is also used to build a last-purchase summary that
' client scripts read. The page-level discount fields txtEachDisPer, txtEachDisAmt and
' BTNeachDiscountApply decide which row and footer discount inputs stay editable, and
' ContainsSavedKey decides which rows count as already saved.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Web

Imports Microsoft.VisualBasic
Imports System.Web.Services
Imports System.Web.Script.Services

Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Steps run in a fixed order: show the overlay, reset the popup, copy and bind the rows,
    ''' adjust each row, prefill the footer, publish the last-purchase summary, set the footer
    ''' discount state, then choose focus. Later steps find popup controls by ID in the rows created
    ''' by the bind, so they depend on it running first. Any exception stops the remaining steps and
    ''' is logged and swallowed, so the popup can be left half built with no error reaching the
    ''' caller.
    ''' </summary>
    Sub CallBatchDetails(Optional ByVal From As String = "CB")
        Try
            Dim hidfirstbatchupdate As Boolean = True
            ' Running counter that gives each copied batch a 1-based Slno in repeater order,
            ' whatever numbering the stored row had.
            Dim itc_slno As Integer = 0
            Dim temp_itc_slno As Integer = 0
            Dim BatchAdded As Boolean = False
            Dim dtGrnItems As New List(Of GrnItems)
            Dim dtBatchDetails As New List(Of BatchListWithOtherCharges)
            Dim lstAllOtherCharges As New List(Of ItemWiseOtherCharges)
            Dim iRowCharges As Integer = 0
            Dim CountRowItemOtherCharges As Integer = 0
            ' Latch for the discount check below: once the first row with a discount amount
            ' disables the page-level discount inputs, no later row may re-enable them.
            Dim disamtvalidate As Boolean = False
            ' Registers the client call showOverLayDiv('rptGrnItem_command') before the popup is
            ' rebuilt on the server.
            _genFun.RunScript(Me, "showOverLayDiv('rptGrnItem_command');", True)
            ' Runs before anything is read, so the copy and bind below start from the popup state
            ' this call sets up.
            InitializeBatchPopupRepeater("N")
            disamtvalidate = False
            With rptDisplayEnteredBatch
                ' With no entered batches, nothing is bound and only the footer prefill runs (when
                ' hidexpbatch is "Y"). The last-purchase and focus steps after this block still
                ' run.
                If rptDisplayEnteredBatch.Items.Count > 0 Then
                    dtBatchDetails = New List(Of BatchListWithOtherCharges)
                    For ctr As Integer = 0 To .Items.Count - 1
                        Dim dtGrnBatchDetails As New BatchListWithOtherCharges
                        itc_slno = itc_slno + 1
                        dtGrnBatchDetails.Slno = itc_slno
                        ' CBool on an empty or non-boolean hidden value throws. The outer Catch
                        ' then ends the whole popup build at this row.
                        dtGrnBatchDetails.IsBSaved = CBool(CType(.Items(ctr).FindControl("hidBSaved"), HtmlInputHidden).Value)
                        dtGrnBatchDetails.QtyEdit = CBool(CType(.Items(ctr).FindControl("hidQtyEdit"), HtmlInputHidden).Value)
                        dtGrnBatchDetails.BatchNo = CType(.Items(ctr).FindControl("hidBatchNo"), HtmlInputHidden).Value
                        dtGrnBatchDetails.PoQtyUnit = CType(.Items(ctr).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value
                        ' A blank or whitespace quantity becomes zero. FormatNumber uses
                        ' hidTotalDecimal digits and no digit grouping, so "1234.5" with 2
                        ' decimals becomes "1234.50", not "1,234.50", and can be parsed back
                        ' later. Non-numeric text throws and is caught by the outer handler.
                        If CType(.Items(ctr).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.PoQty = FormatNumber(CType(.Items(ctr).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        End If
                        dtGrnBatchDetails.PoFreeQtyUnit = CType(.Items(ctr).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value
                        If CType(.Items(ctr).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.PoFreeQty = FormatNumber(CType(.Items(ctr).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        End If
                        If CType(.Items(ctr).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.ActualQty = FormatNumber(CType(.Items(ctr).FindControl("HidActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        End If
                        If CType(.Items(ctr).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.ActualFreeQty = FormatNumber(CType(.Items(ctr).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        End If
                        ' A checked offer item forces TaxAmt to zero whatever hidTaxAmt holds.
                        ' hidTaxAmt is read only for rows that are not offer items.
                        If CType(.Items(ctr).FindControl("chkofferitem"), CheckBox).Checked = True Then
                            dtGrnBatchDetails.offeritem = True
                            dtGrnBatchDetails.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.offeritem = False
                            If CType(.Items(ctr).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                dtGrnBatchDetails.TaxAmt = FormatNumber(CType(.Items(ctr).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                dtGrnBatchDetails.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If
                        End If
                        dtGrnBatchDetails.ItcFlag = CType(.Items(ctr).FindControl("hidItcFlag"), HtmlInputHidden).Value
                        dtGrnBatchDetails.ItcSlno = CType(.Items(ctr).FindControl("hidItcSlno"), HtmlInputHidden).Value
                        dtGrnBatchDetails.PdcType = CType(.Items(ctr).FindControl("hidPdcType"), HtmlInputHidden).Value
                        dtGrnBatchDetails.BatchRequired = CType(.Items(ctr).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                        dtGrnBatchDetails.ExpDate = CType(.Items(ctr).FindControl("hidExpDate"), HtmlInputHidden).Value
                        dtGrnBatchDetails.QtyUnit = CType(.Items(ctr).FindControl("hidQtyUnit"), HtmlInputHidden).Value
                        If CType(.Items(ctr).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.Qty = FormatNumber(CType(.Items(ctr).FindControl("hidQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        End If
                        dtGrnBatchDetails.FreeQtyUnit = CType(.Items(ctr).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value

                        If CType(.Items(ctr).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.FreeQty = FormatNumber(CType(.Items(ctr).FindControl("hidFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        End If
                        ' Rate, OrgMRP and MRP are rounded with hidAmtDecimal, while quantities,
                        ' tax and discount amounts use hidTotalDecimal.
                        If CType(.Items(ctr).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.Rate = FormatNumber(CType(.Items(ctr).FindControl("hidRate"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.Rate = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
                        End If
                        dtGrnBatchDetails.PurTaxPer = CType(.Items(ctr).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                        dtGrnBatchDetails.SaleTaxPer = CType(.Items(ctr).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                        dtGrnBatchDetails.MrpTaxPer = CType(.Items(ctr).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                        dtGrnBatchDetails.TAlias = CType(.Items(ctr).FindControl("hidAlias"), HtmlInputHidden).Value
                        dtGrnBatchDetails.TaxRequired = CType(.Items(ctr).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                        dtGrnBatchDetails.AmtSaleTax = CType(.Items(ctr).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value

                        ' The discount percentage is always kept to 2 decimals, independent of
                        ' both decimal settings.
                        If CType(.Items(ctr).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.DisPer = FormatNumber(CType(.Items(ctr).FindControl("hidDisPer"), HtmlInputHidden).Value, 2, , , TriState.False)
                        Else
                            dtGrnBatchDetails.DisPer = FormatNumber(0, 2, , , TriState.False)
                        End If
                        If CType(.Items(ctr).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.DisAmt = FormatNumber(CType(.Items(ctr).FindControl("hidDisAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        End If

                        ' Val treats a blank page-level field as 0. Take rows with DisAmt 5 then
                        ' 0, and both page fields 0. Row one disables txtEachDisPer, txtEachDisAmt
                        ' and the apply button and sets the latch. Row two would take the
                        ' re-enable branch, but the latch blocks it, so the inputs stay disabled.
                        If Val(dtGrnBatchDetails.DisAmt) > 0 AndAlso (Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0) Then
                            If disamtvalidate = False Then
                                txtEachDisPer.Disabled = True
                                txtEachDisAmt.Disabled = True
                                BTNeachDiscountApply.Disabled = True
                                disamtvalidate = True
                            End If
                        Else
                            ' A row discount with a page-level discount already entered keeps the
                            ' page-level inputs usable, unless an earlier row has latched them
                            ' off.
                            If Val(dtGrnBatchDetails.DisAmt) > 0 Then
                                If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                                    If disamtvalidate = False Then
                                        txtEachDisPer.Disabled = False
                                        txtEachDisAmt.Disabled = False
                                        BTNeachDiscountApply.Disabled = False
                                    End If
                                End If
                            Else
                                ' With no row discount, the page-level inputs are re-enabled when
                                ' either page field is zero. OrElse means both need not be zero.
                                If Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                                    If disamtvalidate = False Then
                                        txtEachDisPer.Disabled = False
                                        txtEachDisAmt.Disabled = False
                                        BTNeachDiscountApply.Disabled = False
                                    End If
                                End If
                            End If
                        End If

                        If CType(.Items(ctr).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.OrgMRP = FormatNumber(CType(.Items(ctr).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.OrgMRP = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
                        End If
                        If CType(.Items(ctr).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.MRP = FormatNumber(CType(.Items(ctr).FindControl("hidMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.MRP = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
                        End If
                        dtGrnBatchDetails.MRPqtyUnit = CType(.Items(ctr).FindControl("hidUnitMRP"), HtmlInputHidden).Value
                        If CType(.Items(ctr).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            dtGrnBatchDetails.CalculatedValue = FormatNumber(CType(.Items(ctr).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                        Else
                            dtGrnBatchDetails.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        End If
                        ' These tax and charge fields are copied as raw strings without
                        ' formatting. Only the cess percentage goes through Val, so a blank cess
                        ' becomes 0.
                        dtGrnBatchDetails.OtherChargesCalculated = CType(.Items(ctr).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value
                        dtGrnBatchDetails.MedstockQty = CType(.Items(ctr).FindControl("hdnmedstock"), HtmlInputHidden).Value
                        dtGrnBatchDetails.BatchCess = CType(.Items(ctr).FindControl("hidBatchCess"), HtmlInputHidden).Value
                        dtGrnBatchDetails.CGSTratio = CType(.Items(ctr).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                        dtGrnBatchDetails.SGSTratio = CType(.Items(ctr).FindControl("hidSGSTratio"), HtmlInputHidden).Value
                        dtGrnBatchDetails.CGSTper = CType(.Items(ctr).FindControl("hidCGSTper"), HtmlInputHidden).Value
                        dtGrnBatchDetails.SGSTper = CType(.Items(ctr).FindControl("hidSGSTper"), HtmlInputHidden).Value
                        dtGrnBatchDetails.CGSTrate = CType(.Items(ctr).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                        dtGrnBatchDetails.SGSTrate = CType(.Items(ctr).FindControl("hidSGSTrate"), HtmlInputHidden).Value
                        dtGrnBatchDetails.MCN_CESSPER = Val(CType(.Items(ctr).FindControl("hiItemCessPer"), HtmlInputHidden).Value)
                        ' This is the other-charges repeater nested inside the entered-batch row.
                        ' A fresh list per batch keeps rows from sharing one charges list.
                        Dim rpt As Repeater = CType(.Items(ctr).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                        lstAllOtherCharges = New List(Of ItemWiseOtherCharges)
                        CountRowItemOtherCharges = 0
                        For Each rowOtherCharges As RepeaterItem In rpt.Items
                            CountRowItemOtherCharges = CountRowItemOtherCharges + 1
                            Dim dtItemOtherCharges As New ItemWiseOtherCharges
                            With dtItemOtherCharges
                                ' Charge Slno restarts at 1 for each batch row.
                                .Slno = CountRowItemOtherCharges
                                .ChargesCode = CType(rowOtherCharges.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                .ChargesName = CType(rowOtherCharges.FindControl("hidChargesName"), HtmlInputHidden).Value
                                .ChargesAlias = CType(rowOtherCharges.FindControl("hidAlias"), HtmlInputHidden).Value
                                .Amount = CType(rowOtherCharges.FindControl("hidAmount"), HtmlInputHidden).Value
                            End With
                            lstAllOtherCharges.Add(dtItemOtherCharges)
                        Next
                        dtGrnBatchDetails.OtherChargesList = lstAllOtherCharges
                        temp_itc_slno = CInt(dtGrnBatchDetails.Slno)
                        dtBatchDetails.Add(dtGrnBatchDetails)
                    Next
                    ' DataBind creates one popup item per list entry in the same order, so index
                    ' ctr in the loop below refers to the same batch as dtBatchDetails(ctr).
                    rptPOPUPGrnBatches.DataSource = dtBatchDetails
                    rptPOPUPGrnBatches.DataBind()

                    ' The last child of a repeater with a footer template is its footer item.
                    ' FindControl on that item's first child searches the footer's naming
                    ' container. Type "GRN" hides the lsterow footer row, and "PO" shows it. Both
                    ' focus the first popup row, which exists because at least one row was bound.
                    ' Any other type shows the row without setting focus.
                    If Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeName"), HtmlInputText).Value) = "GRN" Then
                        CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("lsterow"), HtmlTableRow).Visible = False
                        CType(rptPOPUPGrnBatches.Items(0).FindControl("txtbatch"), HtmlInputText).Focus()
                    ElseIf Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeName"), HtmlInputText).Value) = "PO" Then
                        CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("lsterow"), HtmlTableRow).Visible = True
                        CType(rptPOPUPGrnBatches.Items(0).FindControl("txtbatch"), HtmlInputText).Focus()
                    Else
                        CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("lsterow"), HtmlTableRow).Visible = True
                    End If
                    Dim dtf As New Data.DataTable

                    Dim itemfcode As String = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value)
                    ' Only the first row of the result is used, reading columns itc_batchno and
                    ' itd_expdate. The store counter comes from the session value "StoreCounter".
                    dtf = (New Cylaza.Mediware.CAS.Domain.PharmacyStoreBLL).GetLatestBachDetails(itemfcode, Trim(HttpContext.Current.Session("StoreCounter")))

                    ' The footer prefill runs only when hidexpbatch is "Y" and the lookup returned
                    ' at least one row. Otherwise the footer batch fields keep their current
                    ' values.
                    If hidexpbatch.Value = "Y" Then
                        With rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0)
                            If dtf.Rows.Count > 0 Then
                                CType(.FindControl("hidFbatchNo"), HtmlInputHidden).Value = Trim(dtf.Rows(0).Item("itc_batchno"))
                                ' A null expiry date stores an empty hidden value and leaves the
                                ' visible expiry text untouched.
                                CType(.FindControl("hidFexpDate"), HtmlInputHidden).Value = If(IsDBNull(dtf.Rows(0).Item("itd_expdate")), "", Trim(dtf.Rows(0).Item("itd_expdate")))
                                CType(.FindControl("txtFbatchNo"), HtmlInputText).Value = Trim(dtf.Rows(0).Item("itc_batchno"))
                                If Not IsDBNull(dtf.Rows(0).Item("itd_expdate")) Then
                                    Dim gf As New GenFunction
                                    ' The visible expiry is formatted as day/month/four-digit
                                    ' year, while the hidden copy above keeps the raw trimmed
                                    ' value.
                                    CType(.FindControl("txtFexpDate"), HtmlInputText).Value = gf.GetDateString(dtf.Rows(0).Item("itd_expdate"), "dd/MM/yyyy")
                                End If
                            End If
                        End With
                    End If
                    If rptPOPUPGrnBatches.Items.Count > 0 Then
                        BTNselectBatches.Attributes.Remove("disabled")
                    Else
                        BTNselectBatches.Attributes.Add("disabled", "disabled")
                    End If

                    ' Lookup of the three unit codes N, B and P with display names No, Box and
                    ' Pack, shared by all three unit drop-downs of every row.
                    Dim dtUnit As New Data.DataTable
                    dtUnit.Columns.Add("Unit")
                    dtUnit.Columns.Add("Uname")
                    Dim datacols(1) As String
                    datacols(0) = "N"
                    datacols(1) = "No"
                    dtUnit.Rows.Add(datacols)
                    ' Rows.Add copies the array's values into the new row, so the same array can
                    ' be cleared and reused for the next unit.
                    Array.Clear(datacols, 0, datacols.Length)
                    datacols(0) = "B"
                    datacols(1) = "Box"
                    dtUnit.Rows.Add(datacols)
                    Array.Clear(datacols, 0, datacols.Length)
                    datacols(0) = "P"
                    datacols(1) = "Pack"
                    dtUnit.Rows.Add(datacols)
                    Array.Clear(datacols, 0, datacols.Length)

                    With rptPOPUPGrnBatches
                        For ctr As Integer = 0 To rptPOPUPGrnBatches.Items.Count - 1
                            Dim ddlQtyUnit As New DropDownList
                            ddlQtyUnit = CType(rptPOPUPGrnBatches.Items(ctr).FindControl("ddlqtyunit"), DropDownList)
                            ddlQtyUnit.DataSource = dtUnit
                            ddlQtyUnit.DataTextField = "Uname"
                            ddlQtyUnit.DataValueField = "Unit"
                            ddlQtyUnit.DataBind()
                            ' SelectedValue throws when the value is not in the bound list. An
                            ' empty string also throws. So hidQtyUnit, hidFreeQtyUnit and
                            ' hidUnitMRP must each be N, B or P, or the catch ends the setup at
                            ' this row.
                            ddlQtyUnit.SelectedValue = CType(rptPOPUPGrnBatches.Items(ctr).FindControl("hidQtyUnit"), HtmlInputHidden).Value

                            Dim ddlfreeQtyUnit As New DropDownList
                            ddlfreeQtyUnit = CType(rptPOPUPGrnBatches.Items(ctr).FindControl("ddlfreeqtyunit"), DropDownList)
                            ddlfreeQtyUnit.DataSource = dtUnit
                            ddlfreeQtyUnit.DataTextField = "Uname"
                            ddlfreeQtyUnit.DataValueField = "Unit"
                            ddlfreeQtyUnit.DataBind()
                            ddlfreeQtyUnit.SelectedValue = CType(rptPOPUPGrnBatches.Items(ctr).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value

                            Dim ddlRateUnit As New DropDownList
                            ddlRateUnit = CType(rptPOPUPGrnBatches.Items(ctr).FindControl("ddlmrpqtyunit"), DropDownList)
                            ddlRateUnit.DataSource = dtUnit
                            ddlRateUnit.DataTextField = "Uname"
                            ddlRateUnit.DataValueField = "Unit"
                            ddlRateUnit.DataBind()
                            ddlRateUnit.SelectedValue = CType(rptPOPUPGrnBatches.Items(ctr).FindControl("hidUnitMRP"), HtmlInputHidden).Value

                            ' Rebuilds the charges list from the nested repeater of the bound
                            ' popup row, numbered from 1, so it can be shown in that row's
                            ' rptotherchargesitemwise repeater.
                            Dim rptOtherCharges As Repeater = CType(.Items(ctr).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                            lstAllOtherCharges = New List(Of ItemWiseOtherCharges)
                            CountRowItemOtherCharges = 0
                            For Each rowOtherCharges As RepeaterItem In rptOtherCharges.Items
                                CountRowItemOtherCharges = CountRowItemOtherCharges + 1
                                Dim dtItemOtherCharges As New ItemWiseOtherCharges
                                With dtItemOtherCharges
                                    .Slno = CountRowItemOtherCharges
                                    .ChargesCode = CType(rowOtherCharges.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                    .ChargesName = CType(rowOtherCharges.FindControl("hidChargesName"), HtmlInputHidden).Value
                                    .ChargesAlias = CType(rowOtherCharges.FindControl("hidAlias"), HtmlInputHidden).Value
                                    .Amount = CType(rowOtherCharges.FindControl("hidAmount"), HtmlInputHidden).Value
                                End With
                                lstAllOtherCharges.Add(dtItemOtherCharges)
                            Next

                            ' Batch not required: batch and expiry are cleared in both the text
                            ' and hidden fields, so no batch number is carried forward, and the
                            ' inputs are locked. PdcType "G" locks the inputs but keeps their
                            ' values. Every other row stays editable.
                            If CType(.Items(ctr).FindControl("hidBatchRequired"), HtmlInputHidden).Value = "N" Then
                                CType(.Items(ctr).FindControl("txtbatch"), HtmlInputText).Disabled = True
                                CType(.Items(ctr).FindControl("txtexpdate"), HtmlInputText).Disabled = True
                                CType(.Items(ctr).FindControl("txtbatch"), HtmlInputText).Value = ""
                                CType(.Items(ctr).FindControl("txtexpdate"), HtmlInputText).Value = ""
                                CType(.Items(ctr).FindControl("hidBatchNo"), HtmlInputHidden).Value = ""
                                CType(.Items(ctr).FindControl("hidExpDate"), HtmlInputHidden).Value = ""
                            ElseIf CType(.Items(ctr).FindControl("hidPdcType"), HtmlInputHidden).Value = "G" Then
                                CType(.Items(ctr).FindControl("txtbatch"), HtmlInputText).Disabled = True
                                CType(.Items(ctr).FindControl("txtexpdate"), HtmlInputText).Disabled = True
                            Else
                                CType(.Items(ctr).FindControl("txtbatch"), HtmlInputText).Disabled = False
                                CType(.Items(ctr).FindControl("txtexpdate"), HtmlInputText).Disabled = False
                            End If

                            ' Rows without other charges leave rptotherchargesitemwise unbound.
                            If lstAllOtherCharges.Count > 0 Then
                                CType(rptPOPUPGrnBatches.Items(ctr).FindControl("rptotherchargesitemwise"), Repeater).DataSource = lstAllOtherCharges
                                CType(rptPOPUPGrnBatches.Items(ctr).FindControl("rptotherchargesitemwise"), Repeater).DataBind()
                            End If

                            ' Runs once per row after the batch fields are set. The saved-batch
                            ' check below runs later, so its setting of chkofferitem.Enabled is
                            ' the one that remains.
                            disableofferitem(ctr)

                            Dim itemRow As RepeaterItem = rptPOPUPGrnBatches.Items(ctr)
                            ' Builds the key as item code, a hyphen, then batch number. For
                            ' example, item "I100" with batch "B7" gives "I100-B7", which is then
                            ' looked up in hdnSavedBatches.
                            Dim strItemNBatchNo As String = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value) & "-"
                            strItemNBatchNo = strItemNBatchNo & CType(itemRow.FindControl("hidBatchNo"), HtmlInputHidden).Value
                            ' Val of a blank value is 0, so the saved-batch check also runs when
                            ' hdnHeldPucSlNo is empty. Otherwise the delete icon and offer
                            ' checkbox keep whatever state they already had.
                            If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
                                If ContainsSavedKey(hdnSavedBatches.Value, strItemNBatchNo) Then
                                    ' A saved batch keeps its row: the delete icon is hidden with
                                    ' display:none and the offer flag cannot be changed.
                                    CType(itemRow.FindControl("imgDelete"), ImageButton).Style.Add("display", "none")
                                    CType(itemRow.FindControl("chkofferitem"), CheckBox).Enabled = False
                                Else
                                    CType(itemRow.FindControl("imgDelete"), ImageButton).Style.Remove("display")
                                    CType(itemRow.FindControl("chkofferitem"), CheckBox).Enabled = True
                                End If
                            End If

                            ' Row discount inputs are locked only when the page-level apply button
                            ' is enabled (as left by the checks above) and a page-level percentage
                            ' or amount is above zero. In every other case they stay editable.
                            If BTNeachDiscountApply.Disabled = False Then
                                If Val(txtEachDisPer.Value) > 0 OrElse Val(txtEachDisAmt.Value) > 0 Then
                                    CType(itemRow.FindControl("txtdisper"), HtmlInputText).Disabled = True
                                    CType(itemRow.FindControl("txtdisamt"), HtmlInputText).Disabled = True
                                Else
                                    CType(itemRow.FindControl("txtdisper"), HtmlInputText).Disabled = False
                                    CType(itemRow.FindControl("txtdisamt"), HtmlInputText).Disabled = False
                                End If
                            Else
                                CType(itemRow.FindControl("txtdisper"), HtmlInputText).Disabled = False
                                CType(itemRow.FindControl("txtdisamt"), HtmlInputText).Disabled = False
                            End If
                        Next
                    End With

                ElseIf hidexpbatch.Value = "Y" Then
                    ' Same footer prefill as in the bound branch, used when no batch has been
                    ' entered yet. Here the expiry is formatted through the page's _genFun.
                    Dim dtf As New Data.DataTable
                    Dim itemfcode As String = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value)
                    dtf = (New Cylaza.Mediware.CAS.Domain.PharmacyStoreBLL).GetLatestBachDetails(itemfcode, Trim(HttpContext.Current.Session("StoreCounter")))
                    With rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0)
                        If dtf.Rows.Count > 0 Then
                            CType(.FindControl("hidFbatchNo"), HtmlInputHidden).Value = Trim(dtf.Rows(0).Item("itc_batchno"))
                            CType(.FindControl("hidFexpDate"), HtmlInputHidden).Value = If(IsDBNull(dtf.Rows(0).Item("itd_expdate")), "", Trim(dtf.Rows(0).Item("itd_expdate")))
                            CType(.FindControl("txtFbatchNo"), HtmlInputText).Value = Trim(dtf.Rows(0).Item("itc_batchno"))
                            If Not IsDBNull(dtf.Rows(0).Item("itd_expdate")) Then
                                CType(.FindControl("txtFexpDate"), HtmlInputText).Value = _genFun.GetDateString(dtf.Rows(0).Item("itd_expdate"), "dd/MM/yyyy")
                            End If
                        End If
                    End With
                End If
            End With

            Dim dtLastThreePurchaseDetails As New Data.DataTable
            Dim str As String = ""
            Dim itemfcode1 As String = ""
            ' The item code is read from the rptGrnItems footer. A blank code skips the lookup,
            ' and the summary falls back to "Not Available".
            itemfcode1 = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value)
            If Len(Trim(itemfcode1)) > 0 Then
                ' Only the first returned row is used. Each of stkvalue, mrp and free is added
                ' only when it is not null.
                dtLastThreePurchaseDetails = (New Cylaza.Mediware.CAS.Domain.PharmacyStoreBLL).GetlastThreePurchaseDetailsGRN(itemfcode1, True)
                If Not IsNothing(dtLastThreePurchaseDetails) AndAlso dtLastThreePurchaseDetails.Rows.Count > 0 Then
                    If Not IsDBNull(dtLastThreePurchaseDetails.Rows(0).Item("stkvalue")) Then
                        ' Rate and MRP are rounded with Val(hidTotalDecimal), so a blank setting
                        ' gives 0 decimals instead of throwing. With stkvalue 12.5, mrp 20, free 2
                        ' and 2 decimals, the summary is "Rate : @@12.50/@@ | MRP : @@20.00/@@ |
                        ' Free Qty : @@2/@@".
                        str = str & "Rate : @@" & FormatNumber(dtLastThreePurchaseDetails.Rows(0).Item("stkvalue"), CInt(Val(hidTotalDecimal.Value)), , , TriState.False).ToString() & "/@@"
                    End If

                    If Not IsDBNull(dtLastThreePurchaseDetails.Rows(0).Item("mrp")) Then
                        str = str & " | MRP : @@" & FormatNumber(dtLastThreePurchaseDetails.Rows(0).Item("mrp"), CInt(Val(hidTotalDecimal.Value)), , , TriState.False).ToString() & "/@@"
                    End If

                    If Not IsDBNull(dtLastThreePurchaseDetails.Rows(0).Item("free")) Then
                        ' The free quantity is appended as raw text with no rounding.
                        str = str & " | Free Qty : @@" & dtLastThreePurchaseDetails.Rows(0).Item("free").ToString() & "/@@"
                    End If
                End If
            End If
            ' If every column was null, or the lookup returned nothing, the summary is the text
            ' "Not Available".
            If Len(Trim(str)) <= 0 Then
                str = "Not Available"
            End If
            ' When the rate is null, the summary starts with " | MRP", and Trim leaves it as "|
            ' MRP ...". The @@ markers are kept as they are for callBatchInfo, which is registered
            ' just after.
            hdnLastPurchaseData.Value = Trim(str)
            _genFun.RunScript(Me, "callBatchInfo();", True)
            divBatchInfo.Visible = True
            _genFun.RunScript(Me, "BatchinformationVisibility();", True)

            ' The footer discount inputs follow the same rule as the row inputs. When a page-level
            ' percentage is above zero, it is copied into the footer text and hidden fields and
            ' the footer amount is zeroed: "5" becomes "5.00" and the amount becomes "0.00" with 2
            ' decimals. A page-level amount alone locks the footer without copying anything.
            If BTNeachDiscountApply.Disabled = False Then
                If Val(txtEachDisPer.Value) > 0 OrElse Val(txtEachDisAmt.Value) > 0 Then
                    CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFdisPer"), HtmlInputText).Disabled = True
                    CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFdisAmt"), HtmlInputText).Disabled = True
                    If Val(txtEachDisPer.Value) > 0 Then
                        CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFdisPer"), HtmlInputText).Value = FormatNumber(Val(txtEachDisPer.Value), 2, , , TriState.False)
                        CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("hidFdisPer"), HtmlInputHidden).Value = FormatNumber(Val(txtEachDisPer.Value), 2, , , TriState.False)
                        CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFdisAmt"), HtmlInputText).Value = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.True, TriState.False, TriState.False)
                        CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("hidFdisAmt"), HtmlInputHidden).Value = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.True, TriState.False, TriState.False)
                    End If
                    ' Row discount inputs are also locked through the raw disabled attribute, on
                    ' top of the Disabled property set in the row loop.
                    For ctr As Integer = 0 To rptPOPUPGrnBatches.Items.Count - 1
                        CType(rptPOPUPGrnBatches.Items(ctr).FindControl("txtdisPer"), HtmlInputText).Attributes.Add("disabled", "disabled")
                        CType(rptPOPUPGrnBatches.Items(ctr).FindControl("txtdisAmt"), HtmlInputText).Attributes.Add("disabled", "disabled")
                    Next
                Else
                    CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFdisPer"), HtmlInputText).Disabled = False
                    CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFdisAmt"), HtmlInputText).Disabled = False
                End If
            Else
                CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFdisPer"), HtmlInputText).Disabled = False
                CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFdisAmt"), HtmlInputText).Disabled = False
            End If

            ' Focus goes to the footer quantity when the item needs no batch. Otherwise it goes to
            ' the first popup row with an empty batch number, or to the footer batch number when
            ' every row has one. Only the last Focus call in a request takes effect, so this
            ' choice replaces the earlier one.
            If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFBatchRequired"), HtmlInputHidden).Value = "N" Then
                rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFqty").Focus()
            Else
                Dim blnBatchEntered As String = "N"
                For ctr As Integer = 0 To rptPOPUPGrnBatches.Items.Count - 1
                    If CType(rptPOPUPGrnBatches.Items(ctr).FindControl("txtbatch"), HtmlInputText).Value.Trim = "" Then
                        CType(rptPOPUPGrnBatches.Items(ctr).FindControl("txtbatch"), HtmlInputText).Focus()
                        blnBatchEntered = "Y"
                        Exit For
                    End If
                Next
                If blnBatchEntered = "N" Then
                    rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFbatchNo").Focus()
                End If
            End If
        Catch ex As Exception
            Dim gn As New GenFunction
            ' Logs the method name, the message and the raw request URL. The exception is not
            ' rethrown, so the partially built popup is still rendered.
            gn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>Whether key is a whole entry of the ", "-separated list of saved "itemcode-batchno" keys.</summary>
    Private Function ContainsSavedKey(ByVal saved As String, ByVal key As String) As Boolean
        ' A leading ", " is added to the list and the key is wrapped in ", " on both sides, so
        ' only whole entries match. Each entry, including the last, must be followed by ", ". For
        ' example, "I1-B1, I1-B2, " matches "I1-B2" but not "I1-B", and an empty list matches
        ' nothing.
        Return (", " & saved).Contains(", " & key & ", ")
    End Function
End Class
