Imports System.Data
Imports System.IO
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.UI
Imports System.Web.Script.Serialization
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' This handles every command raised from the GRN item grid. It first rebuilds the full item
    ''' list, with batches and per-batch other charges, from the hidden inputs posted in each row.
    ''' It then acts on CommandName. Afterwards it refreshes totals, the discount controls and the
    ''' stock locks, and restyles the rows. Any exception shows one generic warning and is logged.
    ''' </summary>
    Protected Sub rptGrnItems_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles rptGrnItems.ItemCommand
        ' Every step below runs inside this Try, including the validation exits. An Exit Sub taken
        ' before the Select ends skips the shared refresh steps that follow it: ShowUpdatedAmount,
        ' the footer and stock locks, the delete-button pass, the discount pass and the row
        ' styling. Those steps run only for commands that reach the end of the Select.
        Try

            Dim dtDisplayEnteredBatch As New DataTable
            ' This stays True unless a delete leaves only flagged rows, or no rows at all; then
            ' the batch entry area is cleared at the end.
            Dim isUpdateBatchDataTable As Boolean = True
            ' This ends as the Slno of the last grid row; new item and batch numbers are taken
            ' after it.
            Dim FinalSlno = 0
            Dim FinalBatchListSlno = 0
            ' The footer's item code is read once, before any command is handled and before any
            ' rebind. Both duplicate checks therefore compare the grid rows with the item code
            ' posted in the footer, not with anything this request later writes into the footer.
            Dim refItemcode As String
            ' This flag is shared by the each-discount checks in all four batch passes. Each pass
            ' resets it before it starts, so a disable decided in one pass does not carry into the
            ' next.
            Dim EachDisabled As Boolean = False
            ' This list is filled from the posted grid in display order. AddRow then appends to it
            ' or edits one entry in it, and DeleteRow filters it. The result is what gets rebound
            ' to rptGrnItems, so its order decides the order of the rows shown after the postback.
            Dim listGrnItems As New List(Of GrnItems)
            ' A new list is assigned before each item's batches are read. Each GrnItems.BatchList
            ' therefore refers to its own list, and batches of one item never appear under
            ' another.
            Dim listBatch As New List(Of BatchListWithOtherCharges)
            ' This is replaced for each batch in the same way, so every batch's OtherChargesList
            ' holds only the charges read from that batch's nested repeater.
            Dim listOtherit As New List(Of ItemWiseOtherCharges)
            ' During the rebuild this is set to each row's Slno in turn, so after the loop it
            ' holds the same number as FinalSlno.
            Dim editSlno As Integer = 0
            Dim addrowSIno As Integer

            ' The footer is taken as the last child of rptGrnItems. Every footer lookup in this
            ' method relies on that; if no footer is rendered, a lookup fails and the Catch
            ' reports it.
            refItemcode = CType(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden), HtmlInputHidden).Value

            ' This runs before the command is looked at, so in edit mode it can stop any command,
            ' not only AddRow. The item named in hdnLastEditItem is skipped, so the row being
            ' edited is not a duplicate of itself. Only rows whose type code is D are compared.
            If Trim(hdnLastEditItem.Value) <> Trim(refItemcode) AndAlso hdnMode.Value = "E" Then
                ' This walks the rendered rows directly, because the item list has not been
                ' rebuilt yet at this point. It stops at the first matching row.
                For Each item As RepeaterItem In rptGrnItems.Items
                    If Trim(CType(item.FindControl("hidItemCode"), HtmlInputHidden).Value) = Trim(refItemcode) AndAlso UCase(Trim(CType(item.FindControl("hidTypeCode"), HtmlInputHidden).Value) = "D") Then
                        ' The item name is JavaScript-encoded so that quotes or backslashes in it
                        ' cannot break the ShowError call.
                        _genFun.RunScript(Me, "ShowError('Warning','Item \'" & HttpUtility.JavaScriptStringEncode(UCase(Trim(CType(item.FindControl("hidItemName"), HtmlInputHidden).Value))) & "\' already added');", True)
                        ' Leaving here skips the rebuild and every rebind. The only effect of this
                        ' postback is the queued warning.
                        Exit Sub
                    End If
                Next
            End If


            EachDisabled = False

            ' The grid keeps no server-side list, so each postback rebuilds the items from the
            ' hidden inputs of every rendered row, in display order.
            For i As Integer = 0 To rptGrnItems.Items.Count - 1

                ' Each rendered row gives one GrnItems object. Every field is copied as the posted
                ' text, except TaxAmount and TotalAmount, which are recomputed from the row's
                ' batches below.
                Dim objItems As New GrnItems

                FinalSlno = FinalSlno + 1

                ' Slno is kept as the exact posted text. DeleteRow compares it with the command
                ' argument, and the edit branch compares it with the footer's hidFitemSlno, so its
                ' exact form decides which row a command reaches.
                objItems.Slno = CType(rptGrnItems.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value
                ' FinalSlno is overwritten with the row's own Slno, so the increment above has no
                ' lasting effect. After the loop it holds the Slno of the last row, not the row
                ' count: with rows numbered 1, 2 and 5 it ends at 5. A non-numeric Slno makes CInt
                ' throw, and the Catch shows the generic warning.
                FinalSlno = CInt(objItems.Slno)

                ' The type, document number, document show number and document date are copied as
                ' text. The add and edit branches fill the same fields from the footer instead,
                ' where the type code sits in a hidden input named txtFtypeCode.
                objItems.TypeCode = CType(rptGrnItems.Items(i).FindControl("hidTypeCode"), HtmlInputHidden).Value
                objItems.TypeName = CType(rptGrnItems.Items(i).FindControl("hidTypeName"), HtmlInputHidden).Value
                objItems.DocNo = CType(rptGrnItems.Items(i).FindControl("hidDocNo"), HtmlInputHidden).Value
                objItems.DocShowNo = CType(rptGrnItems.Items(i).FindControl("hidDocShowNo"), HtmlInputHidden).Value
                objItems.DocDt = CType(rptGrnItems.Items(i).FindControl("hidDocDt"), HtmlInputHidden).Value
                ' The item code is the key for the duplicate test a few lines below. It is also
                ' the key for the saved-items test near the end of the method, which decides
                ' whether a row's delete button is hidden.
                objItems.ItemCode = CType(rptGrnItems.Items(i).FindControl("hidItemCode"), HtmlInputHidden).Value
                ' PreItemCode is copied only here, from PrehiditemCode. The add and edit branches
                ' never set it, so only rows rebuilt from the posted grid carry a value in this
                ' field.
                objItems.PreItemCode = CType(rptGrnItems.Items(i).FindControl("PrehiditemCode"), HtmlInputHidden).Value

                objItems.ItemName = CType(rptGrnItems.Items(i).FindControl("hidItemName"), HtmlInputHidden).Value
                ' In add mode a second direct (type D) row for the same item code is refused. Rows
                ' of other types with that code do not block it. The check sits inside the rebuild
                ' loop, so nothing has been rebound when it exits.
                If Trim(refItemcode) = Trim(objItems.ItemCode) AndAlso hdnMode.Value <> "E" AndAlso e.CommandName = "AddRow" AndAlso UCase(Trim(objItems.TypeCode)) = "D" Then
                    ' The item name comes from the grid row being compared, not from the footer.
                    ' The warning therefore names the item exactly as it already appears in the
                    ' grid.
                    _genFun.RunScript(Me, "ShowError('Warning','Item \'" & HttpUtility.JavaScriptStringEncode(UCase(Trim(objItems.ItemName))) & "\' already added');", True)
                    ' Rows after this one are never read. No rebind has taken place yet, so the
                    ' rendered grid is left exactly as it was posted.
                    Exit Sub
                End If
                objItems.ItemUnit = CType(rptGrnItems.Items(i).FindControl("hidItemUnit"), HtmlInputHidden).Value
                objItems.ItemAlias = CType(rptGrnItems.Items(i).FindControl("hidItemAlias"), HtmlInputHidden).Value
                ' The item-level rate, MRP and original MRP are stored as posted. Unlike the batch
                ' values below, they get no decimal formatting.
                objItems.Prate = CType(rptGrnItems.Items(i).FindControl("hidPrate"), HtmlInputHidden).Value
                objItems.MRP = CType(rptGrnItems.Items(i).FindControl("hidMRP"), HtmlInputHidden).Value
                objItems.OrgMRP = CType(rptGrnItems.Items(i).FindControl("hidOrgMRP"), HtmlInputHidden).Value
                ' The item's BatchRequired text is rendered back into the row's hidBatchRequired.
                ' The colouring loop at the end reads that field and shows rows holding N in blue.
                objItems.BatchRequired = CType(rptGrnItems.Items(i).FindControl("hidBatchRequired"), HtmlInputHidden).Value

                ' The tax type and the purchase, sale and MRP tax percentages are copied
                ' unchanged. Nothing in this method recalculates them.
                objItems.TaxTypeCode = CType(rptGrnItems.Items(i).FindControl("hidTaxTypeCode"), HtmlInputHidden).Value
                objItems.TaxTypeName = CType(rptGrnItems.Items(i).FindControl("hidTaxTypeName"), HtmlInputHidden).Value
                objItems.PurTaxPer = CType(rptGrnItems.Items(i).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                objItems.SaleTaxPer = CType(rptGrnItems.Items(i).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                objItems.MrpTaxPer = CType(rptGrnItems.Items(i).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                objItems.TAlias = CType(rptGrnItems.Items(i).FindControl("hidAlias"), HtmlInputHidden).Value
                ' TaxRequired is read from the control named hidFreeQtyTaxRequired. The footer and
                ' the batch rows use the same name for their own copies of this value.
                objItems.TaxRequired = CType(rptGrnItems.Items(i).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                objItems.MarginRequired = CType(rptGrnItems.Items(i).FindControl("hidMarginRequired"), HtmlInputHidden).Value
                objItems.ItemMarginPer = CType(rptGrnItems.Items(i).FindControl("hidItemMarginPer"), HtmlInputHidden).Value
                objItems.RangeMarginPer = CType(rptGrnItems.Items(i).FindControl("hidRangeMarginPer"), HtmlInputHidden).Value
                objItems.PurRateFor = CType(rptGrnItems.Items(i).FindControl("hidPurRateFor"), HtmlInputHidden).Value
                objItems.MrpRateFor = CType(rptGrnItems.Items(i).FindControl("hidMrpRateFor"), HtmlInputHidden).Value
                ' These strip and pack counts are the ones the final styling loop reads back from
                ' each row. That loop uses them to convert B and P quantities to the smallest
                ' unit.
                objItems.StripQty = CType(rptGrnItems.Items(i).FindControl("hidStripQty"), HtmlInputHidden).Value
                objItems.PackQty = CType(rptGrnItems.Items(i).FindControl("hidPackQty"), HtmlInputHidden).Value
                ' The CGST and SGST ratios are carried through at item level without any
                ' arithmetic.
                objItems.CGSTRatio = CType(rptGrnItems.Items(i).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                objItems.SGSTRatio = CType(rptGrnItems.Items(i).FindControl("hidSGSTratio"), HtmlInputHidden).Value
                ' The edited, saved and removed flags arrive as text and are assigned to the
                ' object as they are. DeleteRow and the edit branch both decide what to do by
                ' testing IsSaved.
                Dim Edited = CType(rptGrnItems.Items(i).FindControl("hidEdited"), HtmlInputHidden).Value
                objItems.IsEdited = Edited
                Dim Saved = CType(rptGrnItems.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value
                objItems.IsSaved = Saved
                Dim Removed = CType(rptGrnItems.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value
                objItems.IsRemoved = Removed
                ' Val returns 0 for an empty or non-numeric value, so a missing cess percent never
                ' throws here.
                objItems.MCN_CESSPER = Val(CType(rptGrnItems.Items(i).FindControl("hiItemCessPer"), HtmlInputHidden).Value)

                editSlno = FinalSlno


                'Nested repeater batch case
                EachDisabled = False


                ' These are the per-item running sums, restarted for every grid row. TotalTaxAmt
                ' collects the batch tax amounts and TotTotAmtAdd collects the batch calculated
                ' values.
                Dim TotalTaxAmt As Double = 0
                Dim TotalAmount As Double = 0

                ' Each grid row holds its own nested rptItemBatch. Its rendered rows are the
                ' batches read below, in the order they appear.
                Dim rptItemBatch As Repeater = CType(rptGrnItems.Items(i).FindControl("rptItemBatch"), Repeater)
                ' A fresh list for every item keeps batch lists from being shared between items.
                listBatch = New List(Of BatchListWithOtherCharges)
                Dim TotTacAmtAdd As Double = 0
                Dim TotTotAmtAdd As Double = 0
                ' An item with no rendered batches skips this loop. Its tax and total then come
                ' out as zero, formatted with hidTotalDecimal places.
                For k As Integer = 0 To rptItemBatch.Items.Count - 1

                    Dim objBatch As New BatchListWithOtherCharges

                    ' Batch Slno is renumbered 1..n within each item, whatever number it was given
                    ' when added.
                    objBatch.Slno = k + 1

                    ' IsBSaved and QtyEdit are copied as text. QtyEdit is the flag that later
                    ' decides whether a popup batch whose quantity does not match stock is locked.
                    objBatch.IsBSaved = CType(rptItemBatch.Items(k).FindControl("hidBSaved"), HtmlInputHidden).Value

                    objBatch.QtyEdit = CType(rptItemBatch.Items(k).FindControl("hidQtyEdit"), HtmlInputHidden).Value

                    ' The batch number is copied as posted. No uniqueness or blank check is made
                    ' on it here.
                    objBatch.BatchNo = CType(rptItemBatch.Items(k).FindControl("hidBatchNo"), HtmlInputHidden).Value


                    ' The PO quantity and PO free quantity each keep their own unit text, separate
                    ' from the numeric values.
                    objBatch.PoQtyUnit = CType(rptItemBatch.Items(k).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value


                    If CType(rptItemBatch.Items(k).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        ' Digit grouping is off so the stored text can be read back with Val,
                        ' which stops at the first comma. With hidTotalDecimal at 2, "1234.5" is
                        ' stored as "1234.50", whereas "1,234.50" would read back as 1. An empty
                        ' field is stored as zero with the same number of decimals. A non-numeric
                        ' posted value or decimal count throws and ends in the Catch.
                        objBatch.PoQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    objBatch.PoFreeQtyUnit = CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value

                    ' This follows the same pattern as the PO quantity. Text that trims to empty
                    ' becomes zero with hidTotalDecimal places, and any other text is reformatted
                    ' to that many places.
                    If CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.PoFreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    ' The actual quantity and actual free quantity are treated the same way. Blank
                    ' values become formatted zeros rather than staying empty.
                    If CType(rptItemBatch.Items(k).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.ActualQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    If CType(rptItemBatch.Items(k).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.ActualFreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If


                    ' An offer batch carries zero tax whatever hidTaxAmt holds, so it adds nothing
                    ' to the item's TaxAmount.
                    If CType(rptItemBatch.Items(k).FindControl("chkofferitem"), CheckBox).Checked = True Then
                        objBatch.offeritem = True
                        objBatch.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.offeritem = False
                        ' For a batch that is not an offer, the posted tax text is reformatted to
                        ' hidTotalDecimal places, or becomes a formatted zero when it is blank.
                        If CType(rptItemBatch.Items(k).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            objBatch.TaxAmt = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            objBatch.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                    End If

                    ' Tax is summed from the already rounded text, so rounding happens per batch.
                    ' With two decimals, two batches of 0.333 each add up to 0.66, not the 0.67 a
                    ' single rounding of 0.666 would give.
                    TotalTaxAmt += Val(objBatch.TaxAmt)

                    ' The ITC flag, ITC serial number and PDC type are copied as text and are not
                    ' interpreted here.
                    objBatch.ItcFlag = CType(rptItemBatch.Items(k).FindControl("hidItcFlag"), HtmlInputHidden).Value
                    objBatch.ItcSlno = CType(rptItemBatch.Items(k).FindControl("hidItcSlno"), HtmlInputHidden).Value
                    objBatch.PdcType = CType(rptItemBatch.Items(k).FindControl("hidPdcType"), HtmlInputHidden).Value

                    objBatch.BatchRequired = CType(rptItemBatch.Items(k).FindControl("hidBatchRequired"), HtmlInputHidden).Value

                    ' The expiry date is kept as the posted text. It is not parsed or checked in
                    ' this method.
                    objBatch.ExpDate = CType(rptItemBatch.Items(k).FindControl("hidExpDate"), HtmlInputHidden).Value

                    objBatch.QtyUnit = CType(rptItemBatch.Items(k).FindControl("hidQtyUnit"), HtmlInputHidden).Value

                    ' Qty and FreeQty are formatted with hidTotalDecimal places and keep their
                    ' units separately. These quantity and unit fields are the values the stock
                    ' tests near the end convert and compare with hdnmedstock.
                    If CType(rptItemBatch.Items(k).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.Qty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    objBatch.FreeQtyUnit = CType(rptItemBatch.Items(k).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
                    If CType(rptItemBatch.Items(k).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.FreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    If CType(rptItemBatch.Items(k).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        ' Rates and MRP values use hidAmtDecimal, while quantities, tax, discount
                        ' amount and calculated value use hidTotalDecimal.
                        objBatch.Rate = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidRate"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.Rate = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    ' The batch's own tax percentages and alias are copied as posted. They may
                    ' differ from the item-level values copied above, and neither set is used to
                    ' recompute tax here.
                    objBatch.PurTaxPer = CType(rptItemBatch.Items(k).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                    objBatch.SaleTaxPer = CType(rptItemBatch.Items(k).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                    objBatch.MrpTaxPer = CType(rptItemBatch.Items(k).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                    objBatch.TAlias = CType(rptItemBatch.Items(k).FindControl("hidAlias"), HtmlInputHidden).Value
                    objBatch.TaxRequired = CType(rptItemBatch.Items(k).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                    ' AmtSaleTax is copied as posted, with no formatting.
                    objBatch.AmtSaleTax = CType(rptItemBatch.Items(k).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value
                    ' In the grid rebuild the discount percent uses hidTotalDecimal places. The
                    ' add branch instead uses the regional default, and the edit branch always
                    ' uses two decimals, so the same percent can appear with a different number of
                    ' places depending on the path that stored it.
                    If CType(rptItemBatch.Items(k).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.DisPer = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidDisPer"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.DisPer = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' DisAmt is what the each-discount checks right after this read. They read it
                    ' with Val, which is why it is formatted without digit grouping.
                    If CType(rptItemBatch.Items(k).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.DisAmt = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidDisAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' The first batch that has a discount amount while both each-discount boxes
                    ' are zero disables the each-discount inputs and button. EachDisabled then
                    ' stops later batches of the same item from enabling them again. The flag is
                    ' reset for every item, and the final pass over rptDisplayEnteredBatch runs
                    ' after this one and can overwrite the state set here.
                    If Val(objBatch.DisAmt) > 0 AndAlso Val(txtEachDisAmt.Value) = 0.0 And Val(txtEachDisPer.Value) = 0.0 Then
                        If EachDisabled = False Then
                            txtEachDisPer.Disabled = True
                            txtEachDisAmt.Disabled = True
                            BTNeachDiscountApply.Disabled = True
                            EachDisabled = True
                        End If
                    ElseIf Val(objBatch.DisAmt) > 0 AndAlso (Val(txtEachDisAmt.Value) <> 0.0 Or Val(txtEachDisPer.Value) <> 0.0) Then

                        ' A batch with its own discount, while at least one each-discount box is
                        ' non-zero, enables the controls. This happens only if an earlier batch of
                        ' the same item has not already disabled them.
                        If EachDisabled = False Then
                            txtEachDisPer.Disabled = False
                            txtEachDisAmt.Disabled = False
                            BTNeachDiscountApply.Disabled = False
                        End If

                    ElseIf Val(txtEachDisAmt.Value) = 0.0 OrElse Val(txtEachDisPer.Value) = 0.0 Then
                        ' This branch is reached only for batches with no positive discount
                        ' amount. It enables the controls when either each-discount box reads
                        ' zero. When both boxes are non-zero and the batch has no discount, no
                        ' branch changes the controls.
                        If EachDisabled = False Then
                            txtEachDisPer.Disabled = False
                            txtEachDisAmt.Disabled = False
                            BTNeachDiscountApply.Disabled = False

                        End If
                    End If


                    ' The original MRP and the MRP are formatted with hidAmtDecimal places, and a
                    ' blank becomes a formatted zero.
                    If CType(rptItemBatch.Items(k).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.OrgMRP = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.OrgMRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If CType(rptItemBatch.Items(k).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.MRP = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.MRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' The MRP quantity unit comes from hidUnitMRP and is copied as text.
                    objBatch.MRPqtyUnit = CType(rptItemBatch.Items(k).FindControl("hidUnitMRP"), HtmlInputHidden).Value

                    ' The calculated value uses hidTotalDecimal places. It is added to the item's
                    ' total only after this rounding.
                    If CType(rptItemBatch.Items(k).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatch.CalculatedValue = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatch.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    ' The item's TotalAmount is the sum of its batches' calculated values, rounded
                    ' per batch as with tax.
                    TotTotAmtAdd += Val(objBatch.CalculatedValue)

                    ' The calculated other charges are copied as text without formatting, unlike
                    ' the calculated value above.
                    objBatch.OtherChargesCalculated = CType(rptItemBatch.Items(k).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value

                    ' The stock value is carried along so the batch can later be checked against
                    ' its converted quantity plus free quantity.
                    objBatch.MedstockQty = CType(rptItemBatch.Items(k).FindControl("hdnmedstock"), HtmlInputHidden).Value

                    'S 17-12-2019
                    objBatch.BatchCess = CType(rptItemBatch.Items(k).FindControl("hidBatchCess"), HtmlInputHidden).Value
                    ' The CGST and SGST ratio, percent and rate are copied per batch as posted. No
                    ' arithmetic is done on them in this method.
                    objBatch.CGSTratio = CType(rptItemBatch.Items(k).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                    objBatch.SGSTratio = CType(rptItemBatch.Items(k).FindControl("hidSGSTratio"), HtmlInputHidden).Value
                    objBatch.CGSTper = CType(rptItemBatch.Items(k).FindControl("hidCGSTper"), HtmlInputHidden).Value
                    objBatch.SGSTper = CType(rptItemBatch.Items(k).FindControl("hidSGSTper"), HtmlInputHidden).Value
                    objBatch.CGSTrate = CType(rptItemBatch.Items(k).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                    objBatch.SGSTrate = CType(rptItemBatch.Items(k).FindControl("hidSGSTrate"), HtmlInputHidden).Value


                    ' The batch cess percent, like the item's, goes through Val, so blank or
                    ' non-numeric text becomes 0 instead of throwing.
                    objBatch.MCN_CESSPER = Val(CType(rptItemBatch.Items(k).FindControl("hiItemCessPer"), HtmlInputHidden).Value)
                    ' Each grid batch row nests its own rptItemOtherCharges repeater. Its rendered
                    ' rows are the charges that belong to this batch.
                    Dim rptItemOtherCharges As Repeater = CType(rptItemBatch.Items(k).FindControl("rptItemOtherCharges"), Repeater)
                    listOtherit = New List(Of ItemWiseOtherCharges)
                    Dim slNo As Integer = 0

                    ' Other charges are renumbered 1..n within each batch, in the order the nested
                    ' repeater renders them.
                    For Each sItem As RepeaterItem In rptItemOtherCharges.Items
                        ' The counter restarts for each batch, so every batch's charges are
                        ' numbered from 1.
                        slNo = slNo + 1
                        Dim objOtherit As New ItemWiseOtherCharges
                        With objOtherit
                            .Slno = slNo
                            .ChargesCode = CType(sItem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                            .ChargesName = CType(sItem.FindControl("hidChargesName"), HtmlInputHidden).Value
                            .ChargesAlias = CType(sItem.FindControl("hidAlias"), HtmlInputHidden).Value
                            ' Each charge amount is kept as the posted text, with no decimal
                            ' formatting or summing here.
                            .Amount = CType(sItem.FindControl("hidAmount"), HtmlInputHidden).Value
                        End With
                        listOtherit.Add(objOtherit)
                    Next
                    objBatch.OtherChargesList = listOtherit
                    'E 17-12-2019


                    FinalBatchListSlno = CInt(objBatch.Slno)
                    ' Batches are added in the order the nested repeater rendered them, matching
                    ' the renumbered Slno.
                    listBatch.Add(objBatch)
                Next

                ' Item totals are always recomputed from the batches, so any item-level total that
                ' was posted is not used.
                objItems.TaxAmount = FormatNumber(TotalTaxAmt, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                ' The item total is formatted with hidTotalDecimal places from the sum of the
                ' already rounded batch values.
                objItems.TotalAmount = FormatNumber(TotTotAmtAdd, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)

                ' The item keeps the list built for it. Because listBatch is replaced before the
                ' next item, later items never append to this list.
                objItems.BatchList = listBatch

                ' Items are appended in display order. Before any add or delete, positions in
                ' listGrnItems therefore match the grid rows.
                listGrnItems.Add(objItems)
            Next
            ' This becomes "Y" only when an AddRow runs to the end. Every other command leaves it
            ' empty, as does any AddRow that stops at a validation message after this point. The
            ' two duplicate-item exits above leave before this line, so they leave it unchanged.
            Me.ViewState("Added") = ""

            ' Only the commands named below do anything. Any other CommandName falls through to
            ' the shared refresh steps after the Select.
            Select Case e.CommandName
                ' AddRow either appends a new item built from the footer or, in edit mode,
                ' overwrites one existing item. In both cases the batches come from the entry
                ' area.
                Case "AddRow"
                    ' This only warns and does not exit; the add goes on to the checks below.
                    If txtInvoiceNo.Value.Trim = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Invoice# cannot be blank');", True)
                        txtInvoiceNo.Focus()
                        ' Save stays enabled alongside the warning. The add itself carries on to
                        ' the checks below.
                        BTNSave.Disabled = False
                    End If
                    ' The duplicate-invoice check is skipped when hdnEditMode is Y. It applies for
                    ' any other value, including a blank one.
                    If hdnEditMode.Value <> "Y" Then

                        ' The business-layer objects are created for this one check and not kept.
                        Dim objBLL As New PharmacyStoreBLL
                        Dim objSetBLL As New SettingsBLL
                        ' The duplicate test uses the financial year of today's server date, not
                        ' the document date, together with the supplier, the trimmed invoice
                        ' number and the selected type. Any positive result counts as a duplicate.
                        Dim result = objBLL.ConfirmInvoiceDuplication(objSetBLL.GetFinancialYear(CType(System.DateTime.Now, DateTime).Date), Trim(hidSupplierCode.Value), Trim(txtInvoiceNo.Value), DRPtype.SelectedValue, "N")
                        If result > 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning','Invoice# duplication');", True)
                            ' When hidCess holds a positive number, cessUpdation is run again on
                            ' the client.
                            If Val(Trim(hidCess.Value)) > 0 Then
                                _genFun.RunScript(Me, "cessUpdation();", True)
                            End If
                            ' On a duplicate, the invoice box is cleared, Save is re-enabled and
                            ' nothing is added. ViewState("Added") stays empty.
                            txtInvoiceNo.Value = ""
                            BTNSave.Disabled = False
                            Exit Sub
                        End If
                    End If
                    ' Item name, item code and tax type must all be filled. Each failure focuses
                    ' the field, restores the batch panel and exits without adding anything.
                    Dim footerControlItemName As Control = rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0)
                    ' The visible name box is tested as typed, without trimming, so a name made
                    ' only of spaces passes this test. The new item takes its name from
                    ' hidFitemName, not from this box.
                    If CType(footerControlItemName.FindControl("txtFitemName"), HtmlInputText).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item Name cannot be blank');", True)
                        CType(footerControlItemName.FindControl("txtFitemName"), HtmlInputText).Focus()
                        ' BatchinformationVisibility runs on the client after each failed check,
                        ' so the batch area shows as it did before the add was tried.
                        _genFun.RunScript(Me, "BatchinformationVisibility();", True)
                        Exit Sub
                    End If

                    ' The check reads the visible txtFitemCode box. The code actually stored on
                    ' the new item comes from the hidden hidFitemCode.
                    If CType(footerControlItemName.FindControl("txtFitemCode"), HtmlInputText).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item code does not found');", False)
                        CType(footerControlItemName.FindControl("txtFitemCode"), HtmlInputText).Focus()
                        _genFun.RunScript(Me, "BatchinformationVisibility();", True)
                        Exit Sub

                    End If
                    ' The tax type test also reads the visible box. The stored tax type comes from
                    ' hidFtaxTypeCode and hidFtaxTypeName.
                    If CType(footerControlItemName.FindControl("txtFtaxTypeName"), HtmlInputText).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Tax type does not found');", False)
                        CType(footerControlItemName.FindControl("txtFtaxTypeName"), HtmlInputText).Focus()
                        _genFun.RunScript(Me, "BatchinformationVisibility();", True)
                        Exit Sub

                    End If

                    ' This is the Slno of the row to highlight, used as a 1-based position. If the
                    ' edit branch finds no matching row it stays 0, so UpdateBottomRepeater
                    ' receives -1 and jQuery's eq(-1) picks the last table row.
                    Dim AddedRowIndex = 0


                    ' Any hdnMode other than E adds a new item. E updates the existing row whose
                    ' Slno matches the footer's hidFitemSlno.
                    If hdnMode.Value <> "E" Then
                        ' The new item is built entirely from footer fields and entered batches.
                        ' None of the posted grid rows contribute to it.
                        Dim newObjItems As New GrnItems


                        ' New numbers continue from the last row's Slno. The new item takes the
                        ' next number and each of its batches takes one after that. With a last
                        ' row of 3, the item is 4 and its two batches are 5 and 6. When the grid
                        ' is read back on a later postback, batch Slno is reset to 1..n per item.
                        FinalSlno = FinalSlno + 1
                        ' The new row goes last in the list, so the highlight lands on it only
                        ' while the grid's Slnos run 1..n without gaps. With rows numbered 1, 2
                        ' and 5, the new row is given 6 but sits fourth, so eq(5) matches no row.
                        AddedRowIndex = FinalSlno
                        ' The number is stored as text, like the Slnos read from the grid, so
                        ' later text comparisons treat both the same way.
                        newObjItems.Slno = CType(FinalSlno, String)

                        ' These footer lookups run before the rebind further down, so they read
                        ' what the user posted in the footer. The type code comes from a hidden
                        ' input even though its ID begins with txt.
                        newObjItems.TypeCode = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeCode"), HtmlInputHidden).Value
                        newObjItems.TypeName = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeName"), HtmlInputText).Value
                        newObjItems.DocNo = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFDocNo"), HtmlInputHidden).Value
                        newObjItems.DocShowNo = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFDocShowNo"), HtmlInputHidden).Value

                        If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtDocDate"), HtmlInputText).Value.Trim = "" Then
                            ' An empty document date defaults to today as dd/MM/yyyy in the
                            ' invariant culture, so the separator is always "/" whatever the
                            ' server culture. The edit branch copies txtDocDate as typed, with no
                            ' default.
                            newObjItems.DocDt = CType(System.DateTime.Today, Date).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) 'Current date
                        Else
                            newObjItems.DocDt = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtDocDate"), HtmlInputText).Value
                        End If

                        ' The code and name come from the hidden footer fields. Those are the
                        ' values the duplicate check in the rebuild loop compared against.
                        newObjItems.ItemCode = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value

                        newObjItems.ItemName = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemName"), HtmlInputHidden).Value


                        newObjItems.ItemAlias = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFItemAlias"), HtmlInputHidden).Value
                        ' The unit is read from the visible txtUnit box. The neighbouring values
                        ' are read from hidden footer fields.
                        newObjItems.ItemUnit = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Value
                        newObjItems.Prate = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPrate"), HtmlInputHidden).Value
                        newObjItems.MRP = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMRP"), HtmlInputHidden).Value
                        newObjItems.OrgMRP = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFOrgMRP"), HtmlInputHidden).Value
                        newObjItems.BatchRequired = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFBatchRequired"), HtmlInputHidden).Value

                        newObjItems.TaxTypeCode = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFtaxTypeCode"), HtmlInputHidden).Value
                        newObjItems.TaxTypeName = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFtaxTypeName"), HtmlInputHidden).Value
                        ' The tax percentages, margin settings, rate-for values and strip and pack
                        ' counts are copied from their hidden footer fields as text.
                        newObjItems.PurTaxPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPurTaxPer"), HtmlInputHidden).Value
                        newObjItems.SaleTaxPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value
                        newObjItems.MrpTaxPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMrpTaxPer"), HtmlInputHidden).Value
                        newObjItems.TAlias = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFAlias"), HtmlInputHidden).Value
                        newObjItems.TaxRequired = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value
                        newObjItems.MarginRequired = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMarginRequired"), HtmlInputHidden).Value
                        newObjItems.ItemMarginPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFItemMarginPer"), HtmlInputHidden).Value
                        newObjItems.RangeMarginPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFRangeMarginPer"), HtmlInputHidden).Value
                        newObjItems.PurRateFor = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPurRateFor"), HtmlInputHidden).Value
                        newObjItems.MrpRateFor = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMrpRateFor"), HtmlInputHidden).Value
                        newObjItems.StripQty = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value
                        newObjItems.PackQty = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value
                        ' The GST ratios are read from hidFCGSTRatio and hidFSGSTRatio here. The
                        ' edit branch looks up hidFCGSTratio and hidFSGSTratio, spelled with a
                        ' lower-case ratio.
                        newObjItems.CGSTRatio = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFCGSTRatio"), HtmlInputHidden).Value
                        newObjItems.SGSTRatio = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFSGSTRatio"), HtmlInputHidden).Value

                        'Save Added Batch
                        listBatch = New List(Of BatchListWithOtherCharges)
                        ' The each-discount state is worked out again from the entered batches of
                        ' the new item.
                        EachDisabled = False


                        ' The tax and total sums start at zero for the new item. They are filled
                        ' only from the entered batches below.
                        Dim TotalTaxAmt As Double = 0
                        Dim TotTotAmtAdd As Double = 0

                        ' A new item's batches come from rptDisplayEnteredBatch, the batch entry
                        ' area, not from the footer. With no entered batches, the item is added
                        ' with an empty batch list and zero totals.
                        Dim rptItemBatch As Repeater = CType(rptDisplayEnteredBatch, Repeater)
                        For k As Integer = 0 To rptItemBatch.Items.Count - 1

                            Dim newObjBatch As New BatchListWithOtherCharges
                            ' Each entered batch takes the next number after the item's,
                            ' continuing the same counter. The item's own number was taken just
                            ' before this loop.
                            FinalSlno = FinalSlno + 1
                            newObjBatch.Slno = CType(FinalSlno, String)

                            ' From here on the batch fields are read the same way as in the grid
                            ' rebuild, from the entry area's hidden inputs. The exceptions are the
                            ' discount percent format and the other-charges repeater ID.
                            newObjBatch.IsBSaved = CType(rptItemBatch.Items(k).FindControl("hidBSaved"), HtmlInputHidden).Value

                            newObjBatch.QtyEdit = CType(rptItemBatch.Items(k).FindControl("hidQtyEdit"), HtmlInputHidden).Value

                            newObjBatch.BatchNo = CType(rptItemBatch.Items(k).FindControl("hidBatchNo"), HtmlInputHidden).Value
                            newObjBatch.PoQtyUnit = CType(rptItemBatch.Items(k).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value

                            ' A blank PO quantity becomes a formatted zero, and any other text is
                            ' reformatted to hidTotalDecimal places.
                            If CType(rptItemBatch.Items(k).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.PoQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                            newObjBatch.PoFreeQtyUnit = CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value
                            If CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.PoFreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If

                            ' The actual quantities follow the same blank-to-zero rule as in the
                            ' grid rebuild.
                            If CType(rptItemBatch.Items(k).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.ActualQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                            If CType(rptItemBatch.Items(k).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.ActualFreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If

                            ' An offer batch again carries zero tax, whatever its tax field holds.
                            If CType(rptItemBatch.Items(k).FindControl("chkofferitem"), CheckBox).Checked = True Then
                                newObjBatch.offeritem = True
                                newObjBatch.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.offeritem = False
                                If CType(rptItemBatch.Items(k).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                    newObjBatch.TaxAmt = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                Else
                                    newObjBatch.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                End If
                            End If

                            ' The new item's tax is the sum of its batches' rounded tax amounts.
                            TotalTaxAmt += Val(newObjBatch.TaxAmt)

                            newObjBatch.ItcFlag = CType(rptItemBatch.Items(k).FindControl("hidItcFlag"), HtmlInputHidden).Value
                            newObjBatch.ItcSlno = CType(rptItemBatch.Items(k).FindControl("hidItcSlno"), HtmlInputHidden).Value
                            newObjBatch.PdcType = CType(rptItemBatch.Items(k).FindControl("hidPdcType"), HtmlInputHidden).Value

                            newObjBatch.BatchRequired = CType(rptItemBatch.Items(k).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                            newObjBatch.ExpDate = CType(rptItemBatch.Items(k).FindControl("hidExpDate"), HtmlInputHidden).Value
                            newObjBatch.QtyUnit = CType(rptItemBatch.Items(k).FindControl("hidQtyUnit"), HtmlInputHidden).Value

                            ' Qty and FreeQty use hidTotalDecimal places and keep their unit text
                            ' separately.
                            If CType(rptItemBatch.Items(k).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.Qty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                            newObjBatch.FreeQtyUnit = CType(rptItemBatch.Items(k).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
                            If CType(rptItemBatch.Items(k).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.FreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If


                            ' The rate uses hidAmtDecimal places, the same as in the rebuild.
                            If CType(rptItemBatch.Items(k).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.Rate = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidRate"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.Rate = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If

                            newObjBatch.PurTaxPer = CType(rptItemBatch.Items(k).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                            newObjBatch.SaleTaxPer = CType(rptItemBatch.Items(k).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                            newObjBatch.MrpTaxPer = CType(rptItemBatch.Items(k).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                            newObjBatch.TAlias = CType(rptItemBatch.Items(k).FindControl("hidAlias"), HtmlInputHidden).Value
                            newObjBatch.TaxRequired = CType(rptItemBatch.Items(k).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                            newObjBatch.AmtSaleTax = CType(rptItemBatch.Items(k).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value
                            If CType(rptItemBatch.Items(k).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                ' A decimal count of -1 makes FormatNumber use the regional
                                ' default number of decimals. An empty percent falls back to
                                ' exactly two decimals, so a blank and a filled percent can be
                                ' stored with different numbers of places.
                                newObjBatch.DisPer = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidDisPer"), HtmlInputHidden).Value, -1, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.DisPer = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                            If CType(rptItemBatch.Items(k).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                ' The discount amount uses hidTotalDecimal places, so Val can read
                                ' it back for the checks below.
                                newObjBatch.DisAmt = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidDisAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If

                            ' The same three-way each-discount test as in the grid rebuild is
                            ' applied to the new item's entered batches.
                            If Val(newObjBatch.DisAmt) > 0 AndAlso Val(txtEachDisAmt.Value) = 0.0 And Val(txtEachDisPer.Value) = 0.0 Then
                                If EachDisabled = False Then
                                    txtEachDisPer.Disabled = True
                                    txtEachDisAmt.Disabled = True
                                    BTNeachDiscountApply.Disabled = True
                                    EachDisabled = True
                                End If
                            ElseIf Val(newObjBatch.DisAmt) > 0 AndAlso (Val(txtEachDisAmt.Value) <> 0.0 Or Val(txtEachDisPer.Value) <> 0.0) Then
                                If EachDisabled = False Then
                                    txtEachDisPer.Disabled = False
                                    txtEachDisAmt.Disabled = False
                                    BTNeachDiscountApply.Disabled = False
                                End If
                            ElseIf Val(txtEachDisAmt.Value) = 0.0 OrElse Val(txtEachDisPer.Value) = 0.0 Then
                                If EachDisabled = False Then
                                    txtEachDisPer.Disabled = False
                                    txtEachDisAmt.Disabled = False
                                    BTNeachDiscountApply.Disabled = False

                                End If
                            End If

                            ' The original MRP and MRP use hidAmtDecimal places, and blanks become
                            ' formatted zeros.
                            If CType(rptItemBatch.Items(k).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.OrgMRP = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.OrgMRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If

                            If CType(rptItemBatch.Items(k).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.MRP = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.MRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                            newObjBatch.MRPqtyUnit = CType(rptItemBatch.Items(k).FindControl("hidUnitMRP"), HtmlInputHidden).Value

                            ' The calculated value uses hidTotalDecimal places before it is added
                            ' to the item total.
                            If CType(rptItemBatch.Items(k).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                newObjBatch.CalculatedValue = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                newObjBatch.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If

                            ' The new item's total is the sum of its batches' rounded calculated
                            ' values.
                            TotTotAmtAdd += Val(newObjBatch.CalculatedValue)

                            ' The calculated other charges and the stock value are copied as text.
                            ' The stock value is what the lock tests near the end compare against.
                            newObjBatch.OtherChargesCalculated = CType(rptItemBatch.Items(k).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value

                            newObjBatch.MedstockQty = CType(rptItemBatch.Items(k).FindControl("hdnmedstock"), HtmlInputHidden).Value


                            'S 17-12-2019
                            newObjBatch.BatchCess = CType(rptItemBatch.Items(k).FindControl("hidBatchCess"), HtmlInputHidden).Value
                            newObjBatch.CGSTratio = CType(rptItemBatch.Items(k).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                            newObjBatch.SGSTratio = CType(rptItemBatch.Items(k).FindControl("hidSGSTratio"), HtmlInputHidden).Value


                            newObjBatch.CGSTper = CType(rptItemBatch.Items(k).FindControl("hidCGSTper"), HtmlInputHidden).Value
                            newObjBatch.SGSTper = CType(rptItemBatch.Items(k).FindControl("hidSGSTper"), HtmlInputHidden).Value
                            newObjBatch.CGSTrate = CType(rptItemBatch.Items(k).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                            newObjBatch.SGSTrate = CType(rptItemBatch.Items(k).FindControl("hidSGSTrate"), HtmlInputHidden).Value
                            ' The cess percent goes through Val, so blank or non-numeric text
                            ' becomes 0.
                            newObjBatch.MCN_CESSPER = Val(CType(rptItemBatch.Items(k).FindControl("hiItemCessPer"), HtmlInputHidden).Value)

                            ' In the entry area, other charges sit in
                            ' rptItemOtherChargesInBatchRow, while grid rows use
                            ' rptItemOtherCharges. The templates must keep both IDs for these
                            ' lookups to find them.
                            Dim rptItemOtherCharges As Repeater = CType(rptItemBatch.Items(k).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                            listOtherit = New List(Of ItemWiseOtherCharges)
                            Dim slNo As Integer = 0

                            ' The charges are numbered 1..n within each entered batch, in the
                            ' order they render.
                            For Each sItem As RepeaterItem In rptItemOtherCharges.Items
                                slNo = slNo + 1
                                Dim objOtherit As New ItemWiseOtherCharges
                                With objOtherit
                                    .Slno = slNo
                                    .ChargesCode = CType(sItem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                    .ChargesName = CType(sItem.FindControl("hidChargesName"), HtmlInputHidden).Value
                                    .ChargesAlias = CType(sItem.FindControl("hidAlias"), HtmlInputHidden).Value
                                    .Amount = CType(sItem.FindControl("hidAmount"), HtmlInputHidden).Value
                                End With
                                listOtherit.Add(objOtherit)
                            Next
                            ' Each entered batch keeps only its own charges list.
                            newObjBatch.OtherChargesList = listOtherit

                            'E 17-12-2019


                            FinalBatchListSlno = CInt(newObjBatch.Slno)

                            ' Batches are appended in the entry area's order.
                            listBatch.Add(newObjBatch)
                        Next
                        ' Added 24/09/2019
                        newObjItems.TaxAmount = FormatNumber(TotalTaxAmt, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        ' The new item's total is formatted with hidTotalDecimal places.
                        newObjItems.TotalAmount = FormatNumber(TotTotAmtAdd, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)

                        'End 24/09/2019

                        newObjItems.BatchList = listBatch


                        'S 28_Mar_2021
                        newObjItems.IsEdited = False
                        ' A new item starts as neither removed nor saved. A later DeleteRow on it
                        ' therefore drops it from the list instead of flagging it.
                        newObjItems.IsRemoved = False
                        newObjItems.IsSaved = False

                        'E 28_Mar_2021



                        listGrnItems.Add(newObjItems)
                    Else
                        ' Only the row whose Slno equals the footer's hidFitemSlno is updated. If
                        ' none matches, the list is rebound unchanged and nothing is highlighted
                        ' except as described above.
                        If hdnMode.Value = "E" Then

                            ' Every item in the rebuilt list is checked. If more than one posted
                            ' row has the same Slno, each of them is overwritten with the same
                            ' footer values and batches.
                            For Each item As GrnItems In listGrnItems
                                ' Both Slnos are compared as text. The footer value is trimmed but
                                ' the row's value is not, so 3 matches 3 but not 03.
                                If item.Slno = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemSlno"), HtmlInputHidden).Value) Then


                                    ' The footer fields replace the item's values one for one, in
                                    ' the same order as in the add branch.
                                    item.TypeCode = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeCode"), HtmlInputHidden).Value
                                    item.TypeName = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeName"), HtmlInputText).Value
                                    item.DocNo = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFDocNo"), HtmlInputHidden).Value
                                    item.DocShowNo = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFDocShowNo"), HtmlInputHidden).Value
                                    item.DocDt = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtDocDate"), HtmlInputText).Value


                                    ' The item code can change during an edit. The duplicate check
                                    ' at the top compared the new code with the other rows,
                                    ' skipping only the item recorded in hdnLastEditItem.
                                    item.ItemCode = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value
                                    item.ItemName = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemName"), HtmlInputHidden).Value
                                    item.ItemAlias = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFItemAlias"), HtmlInputHidden).Value
                                    item.ItemUnit = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Value
                                    item.Prate = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPrate"), HtmlInputHidden).Value
                                    item.MRP = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMRP"), HtmlInputHidden).Value
                                    item.OrgMRP = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFOrgMRP"), HtmlInputHidden).Value
                                    item.BatchRequired = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFBatchRequired"), HtmlInputHidden).Value


                                    item.TaxTypeCode = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFtaxTypeCode"), HtmlInputHidden).Value
                                    item.TaxTypeName = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFtaxTypeName"), HtmlInputHidden).Value
                                    item.PurTaxPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPurTaxPer"), HtmlInputHidden).Value
                                    item.SaleTaxPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value
                                    item.MrpTaxPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMrpTaxPer"), HtmlInputHidden).Value
                                    item.TAlias = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFAlias"), HtmlInputHidden).Value
                                    item.TaxRequired = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value
                                    item.MarginRequired = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMarginRequired"), HtmlInputHidden).Value
                                    item.ItemMarginPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFItemMarginPer"), HtmlInputHidden).Value
                                    item.RangeMarginPer = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFRangeMarginPer"), HtmlInputHidden).Value

                                    item.PurRateFor = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPurRateFor"), HtmlInputHidden).Value
                                    item.MrpRateFor = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMrpRateFor"), HtmlInputHidden).Value
                                    item.StripQty = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value
                                    item.PackQty = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value
                                    item.CGSTRatio = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFCGSTratio"), HtmlInputHidden).Value
                                    item.SGSTRatio = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFSGSTratio"), HtmlInputHidden).Value


                                    ' An already saved item is marked edited. An unsaved one keeps
                                    ' its flag, since it has nothing stored to update.
                                    If item.IsSaved Then
                                        ' The item is marked edited only here, when it is already
                                        ' saved. The flag travels with the item through the
                                        ' rebind.
                                        item.IsEdited = True
                                    End If

                                    'Save Added Batch
                                    listBatch = New List(Of BatchListWithOtherCharges)
                                    ' The each-discount state is worked out again from the
                                    ' replacement batches.
                                    EachDisabled = False


                                    Dim TotalTaxAmt As Double = 0
                                    Dim TotTotAmtAdd As Double = 0

                                    ' Replacement batches come from the entry area again. The
                                    ' item's old batches are dropped and replaced by whatever
                                    ' rptDisplayEnteredBatch holds, so with none entered the item
                                    ' ends with no batches and zero totals.
                                    Dim rptItemBatch As Repeater = CType(rptDisplayEnteredBatch, Repeater)
                                    For k As Integer = 0 To rptItemBatch.Items.Count - 1

                                        Dim newObjBatch As New BatchListWithOtherCharges
                                        ' FinalSlno still holds the Slno of the last grid row, not
                                        ' of the edited row. Replacement batches are therefore
                                        ' numbered after the last row even when an earlier row is
                                        ' edited: editing row 1 of a three-row grid gives its
                                        ' batches 4, 5 and so on.
                                        FinalSlno = FinalSlno + 1
                                        ' The batch number is stored as text, the same as in the
                                        ' add branch.
                                        newObjBatch.Slno = CType(FinalSlno, String)

                                        newObjBatch.IsBSaved = CType(rptItemBatch.Items(k).FindControl("hidBSaved"), HtmlInputHidden).Value

                                        newObjBatch.QtyEdit = CType(rptItemBatch.Items(k).FindControl("hidQtyEdit"), HtmlInputHidden).Value

                                        newObjBatch.BatchNo = CType(rptItemBatch.Items(k).FindControl("hidBatchNo"), HtmlInputHidden).Value
                                        newObjBatch.PoQtyUnit = CType(rptItemBatch.Items(k).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value

                                        ' A blank PO quantity becomes a formatted zero, and any
                                        ' other text is reformatted to hidTotalDecimal places.
                                        If CType(rptItemBatch.Items(k).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.PoQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If
                                        newObjBatch.PoFreeQtyUnit = CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value
                                        If CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.PoFreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If

                                        If CType(rptItemBatch.Items(k).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.ActualQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If
                                        If CType(rptItemBatch.Items(k).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.ActualFreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If

                                        ' An offer batch keeps zero tax in the edit path as well.
                                        If CType(rptItemBatch.Items(k).FindControl("chkofferitem"), CheckBox).Checked = True Then
                                            newObjBatch.offeritem = True
                                            newObjBatch.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.offeritem = False
                                            If CType(rptItemBatch.Items(k).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                                newObjBatch.TaxAmt = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                            Else
                                                newObjBatch.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                            End If
                                        End If

                                        ' The edited item's tax is summed from the replacement
                                        ' batches only.
                                        TotalTaxAmt += Val(newObjBatch.TaxAmt)

                                        newObjBatch.ItcFlag = CType(rptItemBatch.Items(k).FindControl("hidItcFlag"), HtmlInputHidden).Value
                                        newObjBatch.ItcSlno = CType(rptItemBatch.Items(k).FindControl("hidItcSlno"), HtmlInputHidden).Value
                                        newObjBatch.PdcType = CType(rptItemBatch.Items(k).FindControl("hidPdcType"), HtmlInputHidden).Value

                                        newObjBatch.BatchRequired = CType(rptItemBatch.Items(k).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                                        newObjBatch.ExpDate = CType(rptItemBatch.Items(k).FindControl("hidExpDate"), HtmlInputHidden).Value
                                        newObjBatch.QtyUnit = CType(rptItemBatch.Items(k).FindControl("hidQtyUnit"), HtmlInputHidden).Value

                                        ' The quantities keep the hidTotalDecimal formatting used
                                        ' on every path.
                                        If CType(rptItemBatch.Items(k).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.Qty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If
                                        newObjBatch.FreeQtyUnit = CType(rptItemBatch.Items(k).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
                                        If CType(rptItemBatch.Items(k).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.FreeQty = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If


                                        If CType(rptItemBatch.Items(k).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.Rate = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidRate"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.Rate = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If

                                        newObjBatch.PurTaxPer = CType(rptItemBatch.Items(k).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                                        newObjBatch.SaleTaxPer = CType(rptItemBatch.Items(k).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                                        newObjBatch.MrpTaxPer = CType(rptItemBatch.Items(k).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                                        newObjBatch.TAlias = CType(rptItemBatch.Items(k).FindControl("hidAlias"), HtmlInputHidden).Value
                                        newObjBatch.TaxRequired = CType(rptItemBatch.Items(k).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                                        newObjBatch.AmtSaleTax = CType(rptItemBatch.Items(k).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value
                                        If CType(rptItemBatch.Items(k).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            ' Here the discount percent always keeps two decimals,
                                            ' independent of hidTotalDecimal.
                                            newObjBatch.DisPer = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidDisPer"), HtmlInputHidden).Value, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            ' A blank percent becomes zero with two decimals.
                                            newObjBatch.DisPer = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If
                                        If CType(rptItemBatch.Items(k).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.DisAmt = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidDisAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If

                                        ' The each-discount controls follow the same three-way
                                        ' test as on the other paths.
                                        If Val(newObjBatch.DisAmt) > 0 AndAlso Val(txtEachDisAmt.Value) = 0.0 And Val(txtEachDisPer.Value) = 0.0 Then
                                            If EachDisabled = False Then
                                                txtEachDisPer.Disabled = True
                                                txtEachDisAmt.Disabled = True
                                                BTNeachDiscountApply.Disabled = True
                                                EachDisabled = True
                                            End If
                                        ElseIf Val(newObjBatch.DisAmt) > 0 AndAlso (Val(txtEachDisAmt.Value) <> 0.0 Or Val(txtEachDisPer.Value) <> 0.0) Then
                                            If EachDisabled = False Then
                                                txtEachDisPer.Disabled = False
                                                txtEachDisAmt.Disabled = False
                                                BTNeachDiscountApply.Disabled = False
                                            End If
                                        ElseIf Val(txtEachDisAmt.Value) = 0.0 OrElse Val(txtEachDisPer.Value) = 0.0 Then
                                            If EachDisabled = False Then
                                                txtEachDisPer.Disabled = False
                                                txtEachDisAmt.Disabled = False
                                                BTNeachDiscountApply.Disabled = False

                                            End If
                                        End If

                                        If CType(rptItemBatch.Items(k).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.OrgMRP = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.OrgMRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If

                                        ' The MRP uses hidAmtDecimal places and a blank becomes a
                                        ' formatted zero.
                                        If CType(rptItemBatch.Items(k).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.MRP = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.MRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If
                                        newObjBatch.MRPqtyUnit = CType(rptItemBatch.Items(k).FindControl("hidUnitMRP"), HtmlInputHidden).Value

                                        If CType(rptItemBatch.Items(k).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                            newObjBatch.CalculatedValue = FormatNumber(CType(rptItemBatch.Items(k).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        Else
                                            newObjBatch.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                        End If

                                        ' The edited item's total becomes the sum of its
                                        ' replacement batches' calculated values.
                                        TotTotAmtAdd += Val(newObjBatch.CalculatedValue)

                                        newObjBatch.OtherChargesCalculated = CType(rptItemBatch.Items(k).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value

                                        newObjBatch.MedstockQty = CType(rptItemBatch.Items(k).FindControl("hdnmedstock"), HtmlInputHidden).Value


                                        'S 17-12-2019
                                        newObjBatch.BatchCess = CType(rptItemBatch.Items(k).FindControl("hidBatchCess"), HtmlInputHidden).Value
                                        newObjBatch.CGSTratio = CType(rptItemBatch.Items(k).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                                        newObjBatch.SGSTratio = CType(rptItemBatch.Items(k).FindControl("hidSGSTratio"), HtmlInputHidden).Value


                                        newObjBatch.CGSTper = CType(rptItemBatch.Items(k).FindControl("hidCGSTper"), HtmlInputHidden).Value
                                        newObjBatch.SGSTper = CType(rptItemBatch.Items(k).FindControl("hidSGSTper"), HtmlInputHidden).Value
                                        newObjBatch.CGSTrate = CType(rptItemBatch.Items(k).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                                        newObjBatch.SGSTrate = CType(rptItemBatch.Items(k).FindControl("hidSGSTrate"), HtmlInputHidden).Value
                                        newObjBatch.MCN_CESSPER = Val(CType(rptItemBatch.Items(k).FindControl("hiItemCessPer"), HtmlInputHidden).Value)


                                        ' The charges again come from the entry area's
                                        ' rptItemOtherChargesInBatchRow repeater, not from the
                                        ' grid's nested repeater.
                                        Dim rptItemOtherCharges As Repeater = CType(rptItemBatch.Items(k).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                                        listOtherit = New List(Of ItemWiseOtherCharges)
                                        Dim slNo As Integer = 0
                                        For Each sItem As RepeaterItem In rptItemOtherCharges.Items
                                            slNo = slNo + 1
                                            Dim objOtherit As New ItemWiseOtherCharges
                                            With objOtherit
                                                .Slno = slNo
                                                .ChargesCode = CType(sItem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                                .ChargesName = CType(sItem.FindControl("hidChargesName"), HtmlInputHidden).Value
                                                .ChargesAlias = CType(sItem.FindControl("hidAlias"), HtmlInputHidden).Value
                                                .Amount = CType(sItem.FindControl("hidAmount"), HtmlInputHidden).Value
                                            End With
                                            listOtherit.Add(objOtherit)
                                        Next
                                        newObjBatch.OtherChargesList = listOtherit
                                        'E 17-12-2019


                                        FinalBatchListSlno = CInt(newObjBatch.Slno)

                                        ' Replacement batches are appended in entry-area order.
                                        listBatch.Add(newObjBatch)
                                    Next
                                    ' Added 24/09/2019
                                    item.TaxAmount = FormatNumber(TotalTaxAmt, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                                    ' Both item totals are overwritten, so the totals posted for
                                    ' the old batches are not kept.
                                    item.TotalAmount = FormatNumber(TotTotAmtAdd, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)

                                    'End 24/09/2019

                                    item.BatchList = listBatch

                                    ' The row's Slno becomes the highlight position, so the
                                    ' highlight lands on this row only while Slno equals its place
                                    ' in the grid.
                                    AddedRowIndex = CInt(item.Slno)
                                End If


                            Next
                        End If

                    End If

                    ' Clearing the mode makes the next AddRow add a new row instead of editing
                    ' one.
                    hdnMode.Value = ""
                    ' DataBind recreates every item row and the footer. Footer lookups after this
                    ' line see the new controls, not the ones the user posted.
                    rptGrnItems.DataSource = listGrnItems
                    rptGrnItems.DataBind()
                    ' The GST inter-state box is re-enabled only when the grid ends up empty.
                    If rptGrnItems.Items.Count <= 0 Then
                        chkGstInterState.Disabled = False
                    End If


                    ' UpdateBottomRepeater takes a zero-based index, hence the minus one.
                    UpdateBottomRepeater(AddedRowIndex - 1)
                    _genFun.RunScript(Me, "$('#tblGrnItems tbody tr').find('td').removeClass('ActiveButton');", True)
                    ' The highlight is cleared from every row before it is set on the added or
                    ' edited row, so only one row carries ActiveButton.
                    _genFun.RunScript(Me, "$('#tblGrnItems tbody tr').eq(" & AddedRowIndex - 1 & ").find('td').addClass('ActiveButton');", True)

                    Me.ViewState("Added") = "Y"

                    ' The batch popup, popup mode and last-edited item are reset, so the next
                    ' entry starts clean.
                    InitializeBatchPopupRepeater("N")
                    hdnPOPUPMode.Value = ""
                    hdnLastEditItem.Value = ""
                    ' BatchinformationVisibility runs on the client after the entry area has been
                    ' reset.
                    _genFun.RunScript(Me, "BatchinformationVisibility();", True)
                    ' When the GRN came from a PO and the request carries BlockAdd=Y, the footer
                    ' name and code stay disabled, so no new item can be typed. Request.Item looks
                    ' in the query string, form, cookies and server variables in turn.
                    If hidFromPO.Value = "Y" And Request.Item("BlockAdd") = "Y" Then
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True

                    Else
                        ' Focus goes to the rebuilt footer's name box, the name and code boxes are
                        ' enabled, and focusOnItemAdd also runs on the client.
                        rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName").Focus()
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = False
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = False
                        _genFun.RunScript(Me, "focusOnItemAdd();", True)
                    End If
                ' EditRow loads the chosen row in ED mode, with CommandArgument passed on exactly
                ' as posted.
                Case "EditRow"
                    EditBatchDetails(e.CommandArgument, "ED")
                Case "DeleteRow"
                    ' Deleting rebuilds the list without the chosen row, matched by Slno against
                    ' the command argument.
                    Dim lstGrnItems As New List(Of GrnItems)
                    ' delCount is compared with the size of the new list after the loop.
                    Dim delCount = 0


                    For Each obj In listGrnItems
                        ' A saved row is kept and only flagged IsRemoved, so it still binds and
                        ' counts as a grid row. An unsaved row is left out of the list entirely.
                        ' delCount counts the flagged rows.
                        If obj.Slno = e.CommandArgument Then
                            ' A matching row that is not saved is simply not added to the new
                            ' list.
                            If obj.IsSaved = True Then
                                obj.IsRemoved = True
                                delCount = delCount + 1
                                lstGrnItems.Add(obj)
                            End If
                        Else
                            lstGrnItems.Add(obj)
                        End If
                    Next
                    ' Clearing the last-edited item means the edit-mode duplicate check no longer
                    ' skips that item on the next command.
                    hdnLastEditItem.Value = ""
                    rptGrnItems.DataSource = lstGrnItems
                    rptGrnItems.DataBind()
                    ' When every row left is a flagged one, the batch entry area is emptied at the
                    ' end. This includes the empty grid: deleting the only unsaved row gives 0 =
                    ' 0, and deleting the only saved row gives 1 = 1.
                    If lstGrnItems.Count = delCount Then
                        isUpdateBatchDataTable = False
                    End If
                    ' Soft-deleted rows still bind, so this runs only when no rows at all remain.
                    ' Clearing hidFromPO here also means the BlockAdd test below no longer
                    ' disables the footer.
                    If rptGrnItems.Items.Count <= 0 Then
                        chkGstInterState.Disabled = False
                        hidFromPO.Value = ""
                    End If
                    ' Totals are recomputed on the client after a delete.
                    _genFun.RunScript(Me, "TotalAmtAfDel();", True)
                    ' With nothing left in the list, the cash discount inputs are disabled.
                    If lstGrnItems.Count <= 0 Then
                        txtCashDicountPer.Disabled = True
                        txtCashDicountAmount.Disabled = True
                    End If

                    ' The BlockAdd rule is applied to the footer created by the rebind above.
                    If hidFromPO.Value = "Y" And Request.Item("BlockAdd") = "Y" Then
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True
                    Else
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = False
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = False
                    End If
                    ' Exit Select leaves only the Select block, so the shared refresh steps below
                    ' still run for a delete.
                    Exit Select
                Case "callbatch"
                    ' Both callbatch and showBatch open the batch details the same way.
                    CallBatchDetails("CB")

                Case "showBatch"
                    ' CallBatchDetails is called with the same CB mode as callbatch.
                    CallBatchDetails("CB")

                Case "ClearTxt"
                    ' This resets every footer field and sets the type back to Direct.
                    With rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0)
                        ' Only the footer is cleared. The grid rows and the entry area are left as
                        ' posted.
                        CType(.FindControl("txtFitemName"), HtmlInputText).Value = ""
                        CType(.FindControl("hidFItemAlias"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFitemName"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFPrate"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFDocShowNo"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFDocNo"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFMRP"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFOrgMRP"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFBatchRequired"), HtmlInputHidden).Value = ""
                        CType(.FindControl("txtFitemCode"), HtmlInputText).Value = ""
                        CType(.FindControl("hidFitemCode"), HtmlInputHidden).Value = ""
                        CType(.FindControl("txtUnit"), HtmlInputText).Value = ""
                        'S 06/06/2019
                        CType(.FindControl("txtFtaxTypeName"), HtmlInputText).Value = ""

                        CType(.FindControl("hidFtaxTypeName"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFtaxTypeCode"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFPurTaxPer"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFMrpTaxPer"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFAlias"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFMarginRequired"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFItemMarginPer"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFRangeMarginPer"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFPurRateFor"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFMrpRateFor"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFStripQty"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFPackQty"), HtmlInputHidden).Value = ""
                        'E 06/06/2019
                        CType(.FindControl("txtDocNo"), HtmlInputText).Value = ""
                        CType(.FindControl("hidFDocNo"), HtmlInputHidden).Value = ""
                        ' The footer type returns to D, so the duplicate-item checks apply to the
                        ' next add.
                        CType(.FindControl("txtFtypeName"), HtmlInputText).Value = "Direct"
                        CType(.FindControl("txtFtypeCode"), HtmlInputHidden).Value = "D"
                        ' The GST ratios are cleared along with the other footer values.
                        CType(.FindControl("hidFCGSTratio"), HtmlInputHidden).Value = ""
                        CType(.FindControl("hidFSGSTratio"), HtmlInputHidden).Value = ""
                        ' The BlockAdd rule is applied again after clearing, so PO-based GRNs keep
                        ' the name and code boxes disabled.
                        If hidFromPO.Value = "Y" And Request.Item("BlockAdd") = "Y" Then
                            CType(.FindControl("txtFitemName"), HtmlInputText).Disabled = True
                            CType(.FindControl("txtFitemCode"), HtmlInputText).Disabled = True
                        Else
                            CType(.FindControl("txtFitemName"), HtmlInputText).Disabled = False
                            CType(.FindControl("txtFitemCode"), HtmlInputText).Disabled = False
                        End If
                    End With

                ' This opens the batches of the chosen row for editing. hidEditBatchCliked records
                ' that the edit came from this button.
                Case "EditBatch"
                    ' showOverLayDiv is called on the client with rptGrnItem_command before the
                    ' batch details are loaded.
                    _genFun.RunScript(Me, "showOverLayDiv('rptGrnItem_command');", True)

                    Dim editBatchBtn As ImageButton = CType(e.Item.FindControl("ImageButton1"), ImageButton)
                    Dim strID As String = editBatchBtn.ClientID

                    hidEditBatchCliked.Value = "Y"
                    ' EditBatch passes EB to EditBatchDetails, while EditRow passes ED.
                    EditBatchDetails(e.CommandArgument, "EB")
                    _genFun.RunScript(Me, "BatchinformationVisibility();", True)

                    ' For items that need no batch, focus goes to the popup quantity. Otherwise it
                    ' goes to the first popup row with a blank batch number, or to the footer
                    ' batch number when every row has one.
                    If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFBatchRequired"), HtmlInputHidden).Value = "N" Then
                        ' The popup's footer row is taken as the last child of rptPOPUPGrnBatches,
                        ' the same convention used for the grid footer.
                        rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFqty").Focus()
                    Else
                        ' This text flag records whether a blank batch row was found.
                        Dim iFcheck = "N"
                        For m As Integer = 0 To rptPOPUPGrnBatches.Items.Count - 1
                            ' The scan stops at the first popup row whose batch number trims to
                            ' empty.
                            If CType(rptPOPUPGrnBatches.Items(m).FindControl("txtbatch"), HtmlInputText).Value.Trim = "" Then
                                CType(rptPOPUPGrnBatches.Items(m).FindControl("txtbatch"), HtmlInputText).Focus()
                                iFcheck = "Y"
                                Exit For
                            End If
                        Next
                        If iFcheck = "N" Then
                            ' When every popup row has a batch number, focus goes to the popup
                            ' footer's batch number box.
                            rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFbatchNo").Focus()
                        End If
                    End If
            End Select

            ' Totals are refreshed for every command that reaches here; the validation exits above
            ' skip it.
            ShowUpdatedAmount()

            'S 18-03-2020
            If Len(Trim(hdnEditMode.Value)) > 0 Then
                ' The footer and stock locks below apply only when hdnEditMode holds some value.
                ' When it is blank, the footer keeps the enabled state set earlier in this
                ' request.
                If Trim(hdnEditMode.Value) = "Y" Then
                    Dim newitemscode As String
                    newitemscode = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value
                    ' The block runs only when the footer holds an item code. With none, the popup
                    ' and entry locks and the footer re-enabling are all skipped.
                    If Len(Trim(newitemscode)) > 0 Then
                        ' The add image is enabled first. The entered-batch loop below can disable
                        ' it again in the same response.
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("imgAdd"), Image).Enabled = True
                        If hidFromPO.Value = "Y" And Request.Item("BlockAdd") = "Y" Then
                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True
                        Else
                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = False
                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = False
                        End If
                        ' The unit and tax type boxes are enabled here and can be disabled again
                        ' by the entered-batch test.
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Disabled = False
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtaxTypeName"), HtmlInputText).Disabled = False
                        newitemscode = Trim(newitemscode).TrimEnd(CChar(","))

                        ' Popup batches are locked here. Quantities are converted to the smallest
                        ' unit before they are compared with the stock value in hdnmedstock: unit
                        ' B multiplies by strip and pack, unit P by strip only, and any other unit
                        ' is taken as is. With strip 10 and pack 5, a quantity of 2 B plus 1 P
                        ' free gives 100 + 10 = 110.
                        For Each item As RepeaterItem In rptPOPUPGrnBatches.Items

                            ' Popup batches with an empty hdnmedstock are never compared, so they
                            ' are never locked.
                            If CType(item.FindControl("hdnmedstock"), HtmlInputHidden).Value <> "" Then
                                Dim iQty As Double = Val(CType(item.FindControl("hidQty"), HtmlInputHidden).Value)
                                Dim iQtyUnit As String = Trim(CType(item.FindControl("hidQtyUnit"), HtmlInputHidden).Value)
                                Dim iFreeQty As Double = Val(CType(item.FindControl("hidFreeQty"), HtmlInputHidden).Value)
                                Dim iFreeQtyUnit As String = Trim(CType(item.FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value)
                                ' Strip and pack here come from the footer, so the popup's batches
                                ' are converted with the footer item's counts.
                                Dim mStrip As Integer = 1

                                Dim mPack As Integer = 1

                                ' Strip and pack counts default to 1 when they are empty, zero or
                                ' non-numeric, so the conversion never multiplies by zero. CInt
                                ' rounds a fractional count half to even, so 2.5 becomes 2.
                                If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                    mStrip = CInt(Val(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value))
                                    If mStrip = 0 Then
                                        mStrip = 1
                                    End If
                                End If
                                If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                    mPack = CInt(Val(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value))
                                    If mPack = 0 Then
                                        mPack = 1
                                    End If
                                End If
                                If iQtyUnit = "B" Then
                                    iQty = iQty * mStrip * mPack
                                ElseIf iQtyUnit = "P" Then
                                    iQty = iQty * mStrip
                                End If
                                If iFreeQtyUnit = "B" Then
                                    iFreeQty = iFreeQty * mStrip * mPack
                                ElseIf iFreeQtyUnit = "P" Then
                                    iFreeQty = iFreeQty * mStrip
                                End If
                                Dim Medstock As Double = Val(CType(item.FindControl("hdnmedstock"), HtmlInputHidden).Value)

                                Dim Qqty = iQty + iFreeQty

                                ' When stock approval is anything but "Y", a mismatched batch is
                                ' locked straight away; when it is "Y", the batch is locked only
                                ' once the GRN is approved. A locked popup row loses its inputs,
                                ' drop-downs, offer box, charges button, edit image and delete
                                ' image.
                                If hdnStockApprovalParam.Value <> "Y" Then
                                    ' The comparison is exact on Doubles. A stock of 110 against
                                    ' 109.5 converted units locks the row. The lock applies only
                                    ' when hidQtyEdit compares equal to False.
                                    If Val(CType(item.FindControl("hdnmedstock"), HtmlInputHidden).Value) <> iQty + iFreeQty AndAlso CType(item.FindControl("hidQtyEdit"), HtmlInputHidden).Value = False Then
                                        ' Hiding the edit image, together with disabling the row's
                                        ' inputs, leaves no control on a locked popup row for
                                        ' changing it.
                                        CType(item.FindControl("ImageButton1"), Image).Visible = False

                                        CType(item.FindControl("txtbatch"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("txtexpdate"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("ddlqtyunit"), DropDownList).Enabled = False
                                        CType(item.FindControl("txtqty"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("ddlfreeqtyunit"), DropDownList).Enabled = False
                                        CType(item.FindControl("txtfreeqty"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("txtrate"), HtmlInputText).Disabled = True

                                        CType(item.FindControl("txttaxamt"), HtmlInputText).Disabled = True

                                        CType(item.FindControl("txtdisper"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("txtdisamt"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("txtorgmrp"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("txtmrp"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("txtcalvalue"), HtmlInputText).Disabled = True
                                        CType(item.FindControl("ddlmrpqtyunit"), DropDownList).Enabled = False


                                        CType(item.FindControl("chkofferitem"), CheckBox).Enabled = False
                                        CType(item.FindControl("BTNaddOtherCharges"), Button).Enabled = False

                                        CType(item.FindControl("imgDelete"), Image).Visible = False
                                    End If
                                Else
                                    ' With stock approval on, a batch is locked only after the GRN
                                    ' is approved.
                                    If hdnGRNapproved.Value = "Y" Then
                                        ' This is the same exact-match test, applied only once the
                                        ' GRN is approved.
                                        If Val(CType(item.FindControl("hdnmedstock"), HtmlInputHidden).Value) <> iQty + iFreeQty AndAlso CType(item.FindControl("hidQtyEdit"), HtmlInputHidden).Value = False Then
                                            CType(item.FindControl("ImageButton1"), Image).Visible = False

                                            CType(item.FindControl("txtbatch"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("txtexpdate"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("ddlqtyunit"), DropDownList).Enabled = False
                                            CType(item.FindControl("txtqty"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("ddlfreeqtyunit"), DropDownList).Enabled = False
                                            CType(item.FindControl("txtfreeqty"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("txtrate"), HtmlInputText).Disabled = True

                                            CType(item.FindControl("txttaxamt"), HtmlInputText).Disabled = True

                                            CType(item.FindControl("txtdisper"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("txtdisamt"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("txtorgmrp"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("txtmrp"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("txtcalvalue"), HtmlInputText).Disabled = True
                                            CType(item.FindControl("ddlmrpqtyunit"), DropDownList).Enabled = False


                                            CType(item.FindControl("chkofferitem"), CheckBox).Enabled = False
                                            CType(item.FindControl("BTNaddOtherCharges"), Button).Enabled = False

                                            CType(item.FindControl("imgDelete"), Image).Visible = False
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' The entered batches get the same conversion, again using the footer's
                        ' strip and pack counts. A mismatch here blocks the footer instead of
                        ' locking the row.
                        For Each item As RepeaterItem In rptDisplayEnteredBatch.Items

                            ' Entered batches with an empty stock value are skipped.
                            If CType(item.FindControl("hdnmedstock"), HtmlInputHidden).Value <> "" Then
                                ' iQty and iFreeQty are kept as Doubles here, as in the popup loop
                                ' above and the grid loop below.
                                Dim iQty As Double = Val(CType(item.FindControl("hidQty"), HtmlInputHidden).Value)
                                Dim iQtyUnit As String = Trim(CType(item.FindControl("hidQtyUnit"), HtmlInputHidden).Value)
                                Dim iFreeQty As Double = Val(CType(item.FindControl("hidFreeQty"), HtmlInputHidden).Value)
                                Dim iFreeQtyUnit As String = Trim(CType(item.FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value)
                                Dim mStrip As Integer = 1

                                Dim mPack As Integer = 1

                                If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                    mStrip = CInt(Val(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value))
                                    If mStrip = 0 Then
                                        mStrip = 1
                                    End If
                                End If
                                If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                    mPack = CInt(Val(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value))
                                    If mPack = 0 Then
                                        mPack = 1
                                    End If
                                End If
                                If iQtyUnit = "B" Then
                                    iQty = iQty * mStrip * mPack
                                ElseIf iQtyUnit = "P" Then
                                    iQty = iQty * mStrip
                                End If
                                If iFreeQtyUnit = "B" Then
                                    iFreeQty = iFreeQty * mStrip * mPack
                                ElseIf iFreeQtyUnit = "P" Then
                                    iFreeQty = iFreeQty * mStrip
                                End If
                                Dim Medstock As Double = Val(CType(item.FindControl("hdnmedstock"), HtmlInputHidden).Value)
                                'S 22-9-2022 issue no 000794

                                If hdnStockApprovalParam.Value <> "Y" Then


                                    ' Here a mismatch in any entered batch blocks the footer. The
                                    ' add image, item name, code, unit and tax type are disabled
                                    ' for this response, so no item can be added or changed from
                                    ' it.
                                    If Val(CType(item.FindControl("hdnmedstock"), HtmlInputHidden).Value) <> iQty + iFreeQty Then
                                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("imgAdd"), Image).Enabled = False
                                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
                                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True
                                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Disabled = True
                                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtaxTypeName"), HtmlInputText).Disabled = True
                                    End If
                                Else
                                    ' With stock approval on, the footer is blocked only for an
                                    ' approved GRN.
                                    If hdnGRNapproved.Value = "Y" Then
                                        If Val(CType(item.FindControl("hdnmedstock"), HtmlInputHidden).Value) <> iQty + iFreeQty Then
                                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("imgAdd"), Image).Enabled = False
                                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
                                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True
                                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Disabled = True
                                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtaxTypeName"), HtmlInputText).Disabled = True
                                        End If
                                    End If
                                End If


                                'E 22-9-2022 issue no 000794


                            End If
                        Next
                    Else
                        ' When hdnEditMode has a value other than "Y", the footer is re-enabled,
                        ' except for the BlockAdd case.
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("imgAdd"), Image).Enabled = True
                        If hidFromPO.Value = "Y" And Request.Item("BlockAdd") = "Y" Then
                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True
                        Else
                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = False
                            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = False
                        End If
                        ' The unit and tax type boxes are always re-enabled on this path, whatever
                        ' the BlockAdd setting.
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Disabled = False
                        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtaxTypeName"), HtmlInputText).Disabled = False
                    End If

                End If
            End If
            ' When hdnHeldPucSlNo is empty or not positive (Val gives 0), the delete button is
            ' hidden for rows whose item code appears in hdnSavedItems and shown for the rest.
            If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
                For Each item As RepeaterItem In rptGrnItems.Items
                    Dim itemcode As String
                    ' The trimmed item code of each rendered row is what is searched for in
                    ' hdnSavedItems.
                    itemcode = Trim(CType(item.FindControl("hidItemCode"), HtmlInputHidden).Value)
                    ' Contains is a substring test on the whole hdnSavedItems text. Item code 12
                    ' also matches when the text holds 123. An empty item code always matches,
                    ' which hides that row's delete button.
                    If hdnSavedItems.Value.Contains(itemcode) Then
                        ' The button is hidden with an inline display style, so it is still
                        ' rendered. The Else removes that style again for rows whose code is not
                        ' found.
                        CType(item.FindControl("imgDelete"), ImageButton).Style.Add("display", "none")
                    Else
                        CType(item.FindControl("imgDelete"), ImageButton).Style.Remove("display")
                    End If
                Next
            End If
            'E 18-03-2020
            _genFun.RunScript(Me, "BatchinformationVisibility();", True)
            'added on 19-10-2021
            EachDisabled = False
            ' This final pass runs after every command that reaches this point and uses the
            ' batches in rptDisplayEnteredBatch. It can overwrite the each-discount state set
            ' while the grid was rebuilt. With no entered batches, the earlier state is kept.
            For k As Integer = 0 To rptDisplayEnteredBatch.Items.Count - 1
                If Val(CType(rptDisplayEnteredBatch.Items(k).FindControl("hidDisAmt"), HtmlInputHidden).Value) > 0.0 AndAlso Val(txtEachDisAmt.Value) = 0.0 And Val(txtEachDisPer.Value) = 0.0 Then
                    If EachDisabled = False Then
                        txtEachDisPer.Disabled = True
                        txtEachDisAmt.Disabled = True
                        BTNeachDiscountApply.Disabled = True
                        EachDisabled = True
                    End If
                ElseIf Val(CType(rptDisplayEnteredBatch.Items(k).FindControl("hidDisAmt"), HtmlInputHidden).Value) > 0.0 AndAlso (Val(txtEachDisAmt.Value) <> 0.0 Or Val(txtEachDisPer.Value) <> 0.0) Then

                    ' This branch enables the controls unless an earlier entered batch in this
                    ' pass has disabled them.
                    If EachDisabled = False Then
                        txtEachDisPer.Disabled = False
                        txtEachDisAmt.Disabled = False
                        BTNeachDiscountApply.Disabled = False
                    End If
                ElseIf Val(txtEachDisAmt.Value) = 0.0 OrElse Val(txtEachDisPer.Value) = 0.0 Then
                    ' Entered batches with no discount amount enable the controls when either
                    ' each-discount box reads zero.
                    If EachDisabled = False Then
                        txtEachDisPer.Disabled = False
                        txtEachDisAmt.Disabled = False
                        BTNeachDiscountApply.Disabled = False
                    End If
                End If


            Next

            'end 19-10-2021

            If isUpdateBatchDataTable = False Then
                ' Binding an empty table leaves the batch entry area with no rows.
                rptDisplayEnteredBatch.DataSource = New DataTable
                rptDisplayEnteredBatch.DataBind()
            End If
            'S 22/06/2020
            If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFBatchRequired"), HtmlInputHidden).Value = "N" Then
                ' For items with no batch, the popup's batch number and expiry are emptied on the
                ' server. On the client they are also disabled and cleared, and focus moves to the
                ' quantity box.
                CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFbatchNo"), HtmlInputText).Value = ""
                CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFexpDate"), HtmlInputText).Value = ""
                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').attr('disabled', 'disabled');$('#divBatchInfo').find('input[id*=txtFexpDate]').attr('disabled', 'disabled');$('#divBatchInfo').find('input[id*=txtFqty]').focus();", True)
                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').val('');$('#divBatchInfo').find('input[id*=txtFexpDate]').val('');", True)
            Else
                ' Otherwise both boxes are re-enabled on the client and focus goes to the batch
                ' number.
                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').removeAttr('disabled');$('#divBatchInfo').find('input[id*=txtFexpDate]').removeAttr('disabled');$('#divBatchInfo').find('input[id*=txtFbatchNo]').focus();", True)
            End If
            'E 22/06/2020


            For cont As Integer = 0 To rptGrnItems.Items.Count - 1
                ' Grid rows get the same stock test, using each row's own strip and pack counts. A
                ' mismatch shades the row and hides its delete image only when the GRN is
                ' approved, whatever the stock approval setting.
                Dim rptItemBatch As Repeater = CType(rptGrnItems.Items(cont).FindControl("rptItemBatch"), Repeater)

                ' Every nested batch of every grid row is tested, after any rebind, so the checks
                ' see the rows as they will be rendered.
                For k As Integer = 0 To rptItemBatch.Items.Count - 1
                    ' Batches with an empty stock value are never compared.
                    If CType(rptItemBatch.Items(k).FindControl("hdnmedstock"), HtmlInputHidden).Value <> "" Then
                        Dim iQty As Double = Val(CType(rptItemBatch.Items(k).FindControl("hidQty"), HtmlInputHidden).Value)
                        Dim iQtyUnit As String = Trim(CType(rptItemBatch.Items(k).FindControl("hidQtyUnit"), HtmlInputHidden).Value)
                        Dim iFreeQty As Double = Val(CType(rptItemBatch.Items(k).FindControl("hidFreeQty"), HtmlInputHidden).Value)
                        Dim iFreeQtyUnit As String = Trim(CType(rptItemBatch.Items(k).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value)
                        Dim mStrip As Integer = 1

                        Dim mPack As Integer = 1

                        ' Strip and pack here come from the grid row itself, not from the footer
                        ' as in the popup and entry checks. Empty, zero or non-numeric counts
                        ' become 1.
                        If CType(rptGrnItems.Items(cont).FindControl("hidStripQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            mStrip = CInt(Val(CType(rptGrnItems.Items(cont).FindControl("hidStripQty"), HtmlInputHidden).Value))
                            If mStrip = 0 Then
                                mStrip = 1
                            End If
                        End If
                        If CType(rptGrnItems.Items(cont).FindControl("hidPackQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            mPack = CInt(Val(CType(rptGrnItems.Items(cont).Controls(0).FindControl("hidPackQty"), HtmlInputHidden).Value))
                            If mPack = 0 Then
                                mPack = 1
                            End If
                        End If
                        ' B multiplies by strip and pack, P by strip only, as in the earlier
                        ' checks.
                        If iQtyUnit = "B" Then
                            iQty = iQty * mStrip * mPack
                        ElseIf iQtyUnit = "P" Then
                            iQty = iQty * mStrip
                        End If
                        If iFreeQtyUnit = "B" Then
                            iFreeQty = iFreeQty * mStrip * mPack
                        ElseIf iFreeQtyUnit = "P" Then
                            iFreeQty = iFreeQty * mStrip
                        End If
                        Dim Medstock As Double = Val(CType(rptItemBatch.Items(k).FindControl("hdnmedstock"), HtmlInputHidden).Value)

                        ' A row with several mismatched batches just gets the same shading and
                        ' hiding applied again. Mismatches have no effect until hdnGRNapproved is
                        ' Y.
                        If Val(CType(rptItemBatch.Items(k).FindControl("hdnmedstock"), HtmlInputHidden).Value) <> iQty + iFreeQty Then
                            If hdnGRNapproved.Value = "Y" Then
                                CType(rptGrnItems.Items(cont).FindControl("lstrow"), HtmlTableRow).Style.Add("background", "#fdcfb4")
                                CType(rptGrnItems.Items(cont).FindControl("imgDelete"), Image).Visible = False
                            End If
                        End If
                    End If
                Next
                ' Rows of items that need no batch are shown in blue; the rest are shown in black.
                If CType(rptGrnItems.Items(cont).FindControl("hidBatchRequired"), HtmlInputHidden).Value = "N" Then
                    ' The colour is set for every row on each pass, so it follows the row's
                    ' current BatchRequired value.
                    CType(rptGrnItems.Items(cont).FindControl("lstrow"), HtmlTableRow).Style.Add("color", "blue")
                Else
                    CType(rptGrnItems.Items(cont).FindControl("lstrow"), HtmlTableRow).Style.Add("color", "black")
                End If

            Next
            'S 14/11/2020
            hiddenIteCode.Value = ""


        Catch ex As Exception
            ' Every failure in this method shows the same message. Whatever the page had already
            ' changed in this request, such as a rebound grid, stays as it was when the exception
            ' was thrown.
            _genFun.RunScript(Me, "ShowError('Warning','Unable to add/update item');", True)
            ' The log entry records the method name, the exception message and the raw request
            ' URL.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
