Imports System.Data.SqlClient
Imports Cylaza.CylazaFunctions
Imports Cylaza.CASObjectRegistry
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copies the row whose hidSlno matches CommandArg into the entry panel and rebuilds its batch
    ''' list. From "EB" selects the server-side batch reload path and skips the client-side
    ''' visibility and add-batch scripts.
    ''' </summary>
    Public Sub EditBatchDetails(ByVal CommandArg As Object, Optional ByVal From As String = "ED")
        ' The whole matching and copying pass sits in one Try, so the first cast or format error
        ' ends the pass at that point. Rows and batches after it are not processed.
        Try
            Dim i As Integer
            ' Running batch serial for the panel list. It is incremented once per batch row, so
            ' the first batch of the matched item gets 1.
            Dim BatchSlno As Integer = 0
            ' Holds the serial of the most recent batch added to the list.
            Dim Slno As Integer = 0
            Dim EditCases As Boolean = False
            Dim BatchListItems As New List(Of GrnItems)
            ' The list handed to rptDisplayEnteredBatch as its data source. Each entry carries one
            ' batch together with its own other-charges list.
            Dim BatchListItemsWithOtherCharges As New List(Of BatchListWithOtherCharges)
            ' Holds the other charges of the batch being read. It is replaced with a new list for
            ' every batch, so no batch shares a list with another.
            Dim ItemWiseOtherChargesList As New List(Of ItemWiseOtherCharges)
            Dim ItemWiseOtherChargesSlno As Integer = 0
            ' Counter that gives each other charge its serial within one batch. It is reset to 0
            ' before each batch's charges are read.
            Dim ItemWiseOtherChargesEachCount As Integer = 0
            ' Latch for the per-item discount lock. Once it is True, the discount fields and apply
            ' button keep the state set when it was raised, until the next matched row resets it.
            Dim TatalDisablePer As Boolean = False

            Dim blcDisable As Boolean = True
            ' Edit mode is set before any row is matched, so it stays "E" even when CommandArg
            ' matches nothing.
            hdnMode.Value = "E"

            ' Numbering starts from zero so the first batch copied gets serial 1.
            BatchSlno = 0
            ' There is no early exit, so all GRN item rows are compared against CommandArg, even
            ' after a match.
            For i = 0 To rptGrnItems.Items.Count - 1
                ' Every row whose hidSlno equals CommandArg is copied into the panel. BatchSlno is
                ' not reset between matches, so a second match would continue the batch numbering.
                If CommandArg = CType(rptGrnItems.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value Then

                    ' Both controls are looked up again for each matched row, so they always point
                    ' at the current row's data.
                    Dim RptBatchMainDIV As Control
                    Dim rptItemBatch As Repeater
                    ' The entry panel is the repeater's last child control, which is its footer
                    ' when a footer template exists. Adding a trailing template or control would
                    ' redirect every FindControl below.
                    RptBatchMainDIV = rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0)
                    ' Each panel field is filled from the matched row's hidden input with the
                    ' corresponding role. If FindControl finds no control with an ID, CType yields
                    ' Nothing and reading or setting .Value throws, which sends control to the
                    ' Catch.
                    CType(RptBatchMainDIV.FindControl("txtFtypeName"), HtmlInputText).Value = CType(rptGrnItems.Items(i).FindControl("hidTypeName"), HtmlInputHidden).Value
                    ' txtFtypeCode is a hidden input despite its prefix. The cast here and in the
                    ' type checks below must stay HtmlInputHidden or it throws.
                    CType(RptBatchMainDIV.FindControl("txtFtypeCode"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidTypeCode"), HtmlInputHidden).Value
                    ' The display number of the document goes into both the visible txtDocNo and
                    ' the hidden hidFDocShowNo. The internal number hidDocNo goes to hidFDocNo on
                    ' the next line.
                    CType(RptBatchMainDIV.FindControl("txtDocNo"), HtmlInputText).Value = CType(rptGrnItems.Items(i).FindControl("hidDocShowNo"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFDocShowNo"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidDocShowNo"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFDocNo"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidDocNo"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("txtDocDate"), HtmlInputText).Value = CType(rptGrnItems.Items(i).FindControl("hidDocDt"), HtmlInputHidden).Value
                    ' The item name is written twice, to the visible box and to a hidden copy. The
                    ' hidden copy keeps the value even if the visible box is disabled below.
                    CType(RptBatchMainDIV.FindControl("txtFitemName"), HtmlInputText).Value = CType(rptGrnItems.Items(i).FindControl("hidItemName"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFitemName"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidItemName"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFItemAlias"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidItemAlias"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFPrate"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidPrate"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFMRP"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidMRP"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFOrgMRP"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidOrgMRP"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFBatchRequired"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                    ' The visible item code box shows the item alias, not the item code. The real
                    ' code is stored separately in hidFitemCode two lines down.
                    CType(RptBatchMainDIV.FindControl("txtFitemCode"), HtmlInputText).Value = CType(rptGrnItems.Items(i).FindControl("hidItemAlias"), HtmlInputHidden).Value
                    ' Records the item code of the row being edited, separately from the panel's
                    ' own item code field.
                    hdnLastEditItem.Value = CType(rptGrnItems.Items(i).FindControl("hidItemCode"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFitemCode"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidItemCode"), HtmlInputHidden).Value
                    ' The row's earlier item code is carried into the panel's matching hidden
                    ' field alongside the current one.
                    CType(RptBatchMainDIV.FindControl("PrehidFitemCode"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("PrehiditemCode"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("txtUnit"), HtmlInputText).Value = CType(rptGrnItems.Items(i).FindControl("hidItemUnit"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("txtFtaxTypeName"), HtmlInputText).Value = CType(rptGrnItems.Items(i).FindControl("hidTaxTypeName"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFtaxTypeName"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidTaxTypeName"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFtaxTypeCode"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidTaxTypeCode"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFPurTaxPer"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFMrpTaxPer"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFAlias"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidAlias"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFMarginRequired"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidMarginRequired"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFItemMarginPer"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidItemMarginPer"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFRangeMarginPer"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidRangeMarginPer"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFPurRateFor"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidPurRateFor"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFMrpRateFor"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidMrpRateFor"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFStripQty"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidStripQty"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFPackQty"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidPackQty"), HtmlInputHidden).Value
                    ' The panel remembers the serial of the row it was filled from, which is the
                    ' same value that was matched against CommandArg.
                    CType(RptBatchMainDIV.FindControl("hidFitemSlno"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value
                    ' Val turns a blank or non-numeric cess percent into 0 before it is stored.
                    CType(RptBatchMainDIV.FindControl("hidFCessPer"), HtmlInputHidden).Value = Val(CType(rptGrnItems.Items(i).FindControl("hiItemCessPer"), HtmlInputHidden).Value)


                    ' Type codes G and P lock item name and code; D unlocks them. Any other code
                    ' leaves their Disabled state as it already was.
                    If (CType(RptBatchMainDIV.FindControl("txtFtypeCode"), HtmlInputHidden).Value = "G" Or CType(RptBatchMainDIV.FindControl("txtFtypeCode"), HtmlInputHidden).Value = "P") Then
                        CType(RptBatchMainDIV.FindControl("txtFitemName"), HtmlInputText).Disabled = True
                        CType(RptBatchMainDIV.FindControl("txtFitemCode"), HtmlInputText).Disabled = True
                    ElseIf (CType(RptBatchMainDIV.FindControl("txtFtypeCode"), HtmlInputHidden).Value = "D") Then
                        CType(RptBatchMainDIV.FindControl("txtFitemName"), HtmlInputText).Disabled = False
                        CType(RptBatchMainDIV.FindControl("txtFitemCode"), HtmlInputText).Disabled = False
                    End If

                    ' The CGST and SGST ratios are copied as raw strings at item level. Each batch
                    ' also gets its own ratio values further down.
                    CType(RptBatchMainDIV.FindControl("hidFCGSTratio"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                    CType(RptBatchMainDIV.FindControl("hidFSGSTratio"), HtmlInputHidden).Value = CType(rptGrnItems.Items(i).FindControl("hidSGSTratio"), HtmlInputHidden).Value


                    ' The batch repeater is nested in the matched GRN row. If it is missing,
                    ' reading its Items below throws.
                    rptItemBatch = rptGrnItems.Items(i).FindControl("rptItemBatch")

                    ' The batch list and the discount lock flag start fresh for each matched row,
                    ' so one item's batches never carry over into another's.
                    BatchListItemsWithOtherCharges = New List(Of BatchListWithOtherCharges)
                    TatalDisablePer = False
                    ' A single variable is reused across batches, but it gets a fresh instance
                    ' each time round.
                    Dim datamodel As BatchListWithOtherCharges
                    ' Batches are read in repeater order. Zero batches leave the list empty, and
                    ' an empty list is still bound below.
                    For Batchcount As Integer = 0 To rptItemBatch.Items.Count - 1

                        ' A new object per batch is needed because the list stores references.
                        ' Reusing one instance would make every entry show the last batch's
                        ' values.
                        datamodel = New BatchListWithOtherCharges()
                        ' Batch serials run 1, 2, 3 in repeater order, and rptDisplayEnteredBatch
                        ' is bound in that order.
                        BatchSlno = BatchSlno + 1
                        datamodel.Slno = BatchSlno
                        ' These fields are copied as the raw hidden-input strings with no numeric
                        ' formatting.
                        datamodel.IsBSaved = CType(rptItemBatch.Items(Batchcount).FindControl("hidBSaved"), HtmlInputHidden).Value
                        ' The saved flag and the quantity-edit flag are copied as they stand. They
                        ' are not checked here.
                        datamodel.QtyEdit = CType(rptItemBatch.Items(Batchcount).FindControl("hidQtyEdit"), HtmlInputHidden).Value
                        datamodel.BatchNo = CType(rptItemBatch.Items(Batchcount).FindControl("hidBatchNo"), HtmlInputHidden).Value

                        ' Units are kept as plain strings. Only the quantity values themselves
                        ' pass through FormatNumber.
                        datamodel.PoQtyUnit = CType(rptItemBatch.Items(Batchcount).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value

                        ' A blank hidden value becomes zero at the same precision instead of an
                        ' empty string.
                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            ' FormatNumber rounds to hidTotalDecimal digits, so "5" with 2 digits
                            ' gives "5.00". Non-numeric text, or an empty hidTotalDecimal, throws.
                            ' The catch below then leaves the panel partly filled.
                            datamodel.PoQty = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                        Else
                            ' A blank PO quantity becomes a formatted zero. For example, with
                            ' hidTotalDecimal at 3 the result is "0.000".
                            datamodel.PoQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        End If

                        ' The free-quantity unit and amount follow the same pattern as the PO
                        ' quantity: the raw unit, then a formatted quantity or a formatted zero.
                        datamodel.PoFreeQtyUnit = CType(rptItemBatch.Items(Batchcount).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value

                        If CType(rptItemBatch.Items(Batchcount).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            datamodel.PoFreeQty = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                        Else
                            datamodel.PoFreeQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        End If

                        ' The actual received quantities use the same blank-to-zero rule. They
                        ' keep the hidTotalDecimal precision.
                        If CType(rptItemBatch.Items(Batchcount).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            datamodel.ActualQty = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("HidActualQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                        Else
                            datamodel.ActualQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        End If

                        If CType(rptItemBatch.Items(Batchcount).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            datamodel.ActualFreeQty = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                        Else
                            datamodel.ActualFreeQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        End If

                        ' An offer item always gets zero tax amount, whatever hidTaxAmt holds.
                        If CType(rptItemBatch.Items(Batchcount).FindControl("chkofferitem"), CheckBox).Checked = True Then
                            datamodel.offeritem = True
                            datamodel.TaxAmt = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        Else
                            datamodel.offeritem = False
                            If CType(rptItemBatch.Items(Batchcount).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                datamodel.TaxAmt = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                            Else
                                datamodel.TaxAmt = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                            End If
                        End If


                        ' This is the same hidItcFlag that the convert check reads for "N", so the
                        ' value is preserved when the batch list is rebuilt.
                        datamodel.ItcFlag = CType(rptItemBatch.Items(Batchcount).FindControl("hidItcFlag"), HtmlInputHidden).Value
                        datamodel.ItcSlno = CType(rptItemBatch.Items(Batchcount).FindControl("hidItcSlno"), HtmlInputHidden).Value

                        datamodel.PdcType = CType(rptItemBatch.Items(Batchcount).FindControl("hidPdcType"), HtmlInputHidden).Value

                        ' Batch-required, expiry date and quantity unit pass through untouched.
                        ' Date text is not parsed here.
                        datamodel.BatchRequired = CType(rptItemBatch.Items(Batchcount).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                        datamodel.ExpDate = CType(rptItemBatch.Items(Batchcount).FindControl("hidExpDate"), HtmlInputHidden).Value
                        datamodel.QtyUnit = CType(rptItemBatch.Items(Batchcount).FindControl("hidQtyUnit"), HtmlInputHidden).Value

                        ' FormatNumber follows the current culture, which may add thousands
                        ' separators. For example, "1234.5" at 2 digits becomes "1,234.50" under a
                        ' culture that groups by thousands.
                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            datamodel.Qty = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                        Else
                            datamodel.Qty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        End If


                        datamodel.FreeQtyUnit = CType(rptItemBatch.Items(Batchcount).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value


                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            datamodel.FreeQty = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidFreeQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                        Else
                            datamodel.FreeQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        End If


                        ' Rates and MRPs use hidAmtDecimal precision, while quantities, tax,
                        ' discount amount and calculated value use hidTotalDecimal.
                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            ' For example, a rate of "12.5" with hidAmtDecimal at 2 is stored as
                            ' "12.50".
                            datamodel.Rate = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidRate"), HtmlInputHidden).Value, CType(hidAmtDecimal.Value, Integer))
                        Else
                            datamodel.Rate = FormatNumber(0, CType(hidAmtDecimal.Value, Integer))
                        End If


                        ' The purchase, sale and MRP tax percentages and the tax-required flag are
                        ' copied as raw strings, without rounding.
                        datamodel.PurTaxPer = CType(rptItemBatch.Items(Batchcount).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                        datamodel.SaleTaxPer = CType(rptItemBatch.Items(Batchcount).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                        datamodel.MrpTaxPer = CType(rptItemBatch.Items(Batchcount).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                        datamodel.TAlias = CType(rptItemBatch.Items(Batchcount).FindControl("hidAlias"), HtmlInputHidden).Value
                        datamodel.TaxRequired = CType(rptItemBatch.Items(Batchcount).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value

                        datamodel.AmtSaleTax = CType(rptItemBatch.Items(Batchcount).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value


                        ' The discount percent is always fixed at 2 decimals, independent of
                        ' either decimal setting.
                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            ' For example, "7.456" is stored as "7.46" and a blank value as
                            ' "0.00".
                            datamodel.DisPer = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidDisPer"), HtmlInputHidden).Value, 2)
                        Else
                            datamodel.DisPer = FormatNumber(0, 2)
                        End If


                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            ' The discount amount is formatted before the lock test below, so that
                            ' test reads the formatted string through Val.
                            datamodel.DisAmt = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidDisAmt"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                        Else
                            datamodel.DisAmt = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        End If


                        ' Lock rule for the per-item discount fields: a batch with a discount
                        ' amount, while both txtEachDisAmt and txtEachDisPer read zero, disables
                        ' both fields and the apply button and sets TatalDisablePer. After that,
                        ' no later batch of the same item can re-enable them. Example with both
                        ' fields at 0: batch 1 with DisAmt 0 enables them, batch 2 with DisAmt 10
                        ' disables and locks, batch 3 with DisAmt 0 then changes nothing.
                        If (Val(datamodel.DisAmt) > 0 AndAlso (Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0)) Then
                            If TatalDisablePer = False Then
                                txtEachDisPer.Disabled = True
                                txtEachDisAmt.Disabled = True
                                BTNeachDiscountApply.Disabled = True
                                TatalDisablePer = True
                            End If
                        ElseIf (Val(datamodel.DisAmt) > 0 AndAlso (Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0)) Then
                            If TatalDisablePer = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False
                            End If
                        ElseIf (Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0) Then
                            If TatalDisablePer = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False
                            End If
                        End If

                        ' The original MRP and the MRP are rounded at amount precision. A blank
                        ' value becomes a zero at that same precision.
                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            datamodel.OrgMRP = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CType(hidAmtDecimal.Value, Integer))
                        Else
                            datamodel.OrgMRP = FormatNumber(0, CType(hidAmtDecimal.Value, Integer))
                        End If

                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            datamodel.MRP = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidMRP"), HtmlInputHidden).Value, CType(hidAmtDecimal.Value, Integer))
                        Else
                            datamodel.MRP = FormatNumber(0, CType(hidAmtDecimal.Value, Integer))
                        End If

                        ' The MRP unit comes from hidUnitMRP, so its property name differs from
                        ' the hidden input's ID.
                        datamodel.MRPqtyUnit = CType(rptItemBatch.Items(Batchcount).FindControl("hidUnitMRP"), HtmlInputHidden).Value

                        ' The calculated value uses total precision. The other-charges total on
                        ' the next line is copied raw, without formatting.
                        If CType(rptItemBatch.Items(Batchcount).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            datamodel.CalculatedValue = FormatNumber(CType(rptItemBatch.Items(Batchcount).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer))
                        Else
                            datamodel.CalculatedValue = FormatNumber(0, CType(hidTotalDecimal.Value, Integer))
                        End If

                        datamodel.OtherChargesCalculated = CType(rptItemBatch.Items(Batchcount).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value

                        ' The medicine stock quantity is copied as text from hdnmedstock.
                        datamodel.MedstockQty = CType(rptItemBatch.Items(Batchcount).FindControl("hdnmedstock"), HtmlInputHidden).Value

                        datamodel.BatchCess = CType(rptItemBatch.Items(Batchcount).FindControl("hidBatchCess"), HtmlInputHidden).Value

                        datamodel.CGSTratio = CType(rptItemBatch.Items(Batchcount).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                        datamodel.SGSTratio = CType(rptItemBatch.Items(Batchcount).FindControl("hidSGSTratio"), HtmlInputHidden).Value

                        ' The CGST and SGST percents and rates are raw strings, so they keep
                        ' whatever precision the batch row held.
                        datamodel.CGSTper = CType(rptItemBatch.Items(Batchcount).FindControl("hidCGSTper"), HtmlInputHidden).Value
                        datamodel.SGSTper = CType(rptItemBatch.Items(Batchcount).FindControl("hidSGSTper"), HtmlInputHidden).Value
                        datamodel.CGSTrate = CType(rptItemBatch.Items(Batchcount).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                        datamodel.SGSTrate = CType(rptItemBatch.Items(Batchcount).FindControl("hidSGSTrate"), HtmlInputHidden).Value


                        ' A blank or non-numeric cess percent becomes 0 here.
                        datamodel.MCN_CESSPER = Val(CType(rptItemBatch.Items(Batchcount).FindControl("hiItemCessPer"), HtmlInputHidden).Value)


                        ' Each batch row holds its own other-charges repeater. A batch row without
                        ' one would throw when its Items are enumerated.
                        Dim rptItemOtherCharges As Repeater
                        rptItemOtherCharges = rptItemBatch.Items(Batchcount).FindControl("rptItemOtherCharges")

                        ' Other charges are rebuilt per batch and their Slno restarts at 1 for
                        ' each batch.
                        ItemWiseOtherChargesList = New List(Of ItemWiseOtherCharges)
                        ItemWiseOtherChargesEachCount = 0

                        ' A batch with no charge rows gets an empty list, not Nothing.
                        For Each rptOtherCharge As RepeaterItem In rptItemOtherCharges.Items
                            ItemWiseOtherChargesEachCount = ItemWiseOtherChargesEachCount + 1

                            Dim EachOtherCharge As New ItemWiseOtherCharges
                            With EachOtherCharge
                                ' For example, a batch with three charges numbers them 1, 2 and 3.
                                ' The next batch starts again at 1.
                                .Slno = ItemWiseOtherChargesEachCount
                                .ChargesCode = CType(rptOtherCharge.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                .ChargesName = CType(rptOtherCharge.FindControl("hidChargesName"), HtmlInputHidden).Value
                                .ChargesAlias = CType(rptOtherCharge.FindControl("hidAlias"), HtmlInputHidden).Value
                                ' The charge amount is kept as the raw hidden string, with no
                                ' FormatNumber rounding.
                                .Amount = CType(rptOtherCharge.FindControl("hidAmount"), HtmlInputHidden).Value

                            End With
                            ItemWiseOtherChargesList.Add(EachOtherCharge)
                        Next

                        ' Each batch keeps its own charges list, so the rebuilt entries stay
                        ' independent of one another.
                        datamodel.OtherChargesList = ItemWiseOtherChargesList


                        ' After the loop this holds the serial of the last batch of the matched
                        ' row, which equals that row's batch count.
                        Slno = datamodel.Slno

                        ' Entries are appended in the order they were read, which keeps the
                        ' serials ascending in the list.
                        BatchListItemsWithOtherCharges.Add(datamodel)

                    Next

                    'For Saving to hidden control
                    rptDisplayEnteredBatch.DataSource = BatchListItemsWithOtherCharges
                    ' Binding replaces the earlier contents of rptDisplayEnteredBatch. If more
                    ' than one row matched, the list of the last match is the one left bound.
                    rptDisplayEnteredBatch.DataBind()

                    ' Registers the client-side total recalculation so the totals reflect the
                    ' rebound batch list.
                    _genFun.RunScript(Me, "TotalAmtAfDel();", True)

                    ' For From "EB" the batch details are reloaded on the server with "ED".
                    ' Otherwise the client clicks the batch button. In both cases this happens
                    ' only when hidEditBatchCliked is "Y".
                    If From <> "EB" Then
                        If hidEditBatchCliked.Value = "Y" Then
                            _genFun.RunScript(Me, "ClickBatchBtn();", True)
                        End If
                    Else
                        If hidEditBatchCliked.Value = "Y" Then
                            CallBatchDetails("ED")
                        End If
                    End If

                End If
            Next

            ' This runs once after all rows have been scanned, even when no row matched
            ' CommandArg.
            If From <> "EB" Then
                _genFun.RunScript(Me, "BatchinformationVisibility();", True)
                ' An add-batch click is triggered only when the popup batch mode is "B". Any other
                ' mode leaves the panel as filled.
                If hdnpopupbatchmode.Value = "B" Then
                    ' The selector depends on the client ID generated for the add-batch button
                    ' inside rptGrnItems. Changing the repeater ID or the ClientIDMode breaks this
                    ' click.
                    _genFun.RunScript(Me, "$('#rptGrnItems_BTNaddBatch').click();", True)
                End If
            End If


        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so the caller cannot tell a failed edit from
            ' a completed one, and none of the scripts below are registered.
            Dim GenFun As New GenFunction
            ' The log entry joins the method name found by reflection, the exception message and
            ' the request's raw URL, and the exception object is passed along with it.
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex)
        End Try

    End Sub


End Class
