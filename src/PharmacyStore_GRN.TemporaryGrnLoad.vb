' Loads the temporary GRN documents ticked in rptTemporaryGRN into the rptGrnItems grid, and keeps
' the item rows the grid already shows. The click handler first reads every on-screen item, its
' batches and each batch's other charges back out of hidden inputs into GrnItems objects, because
' the final DataBind replaces the grid's contents with that list. It then fetches detail rows for
' the ticked documents through PharmacyStoreBLL.GetDetailedTMPgrn. Adjacent rows are grouped into
' one GrnItems per document, item and type, and each row becomes a batch with converted
' quantities, tax and a GST split. The new items go after the old ones, and after the rebind the
' handler refreshes totals, GST labels and the inter-state checkbox, hides the selection panel and
' runs client script; any exception is logged and shown as a warning.
Imports Cylaza.Sysatro.CAS.Domain

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Works in three stages that share local state. The on-screen pass fixes mNewRowSlno and
    ''' mStrGrcSlnoList. The selection pass builds mStrGrcSelected. The fetched-row pass continues
    ''' numbering from mrecordCount and skips documents already listed in mStrGrcSlnoList. The
    ''' no-selection and no-rows exits return before DataBind, so in those cases the grid keeps the
    ''' items it had.
    ''' </summary>
    Protected Sub BTNloadTemporaryGRN_Click(sender As Object, e As EventArgs) Handles BTNloadTemporaryGRN.Click
        Try
            Dim mBatchList As BatchListWithOtherCharges
            Dim ds As DataTable
            Dim mGrnItem As GrnItems
            Dim mGrnItemEmpty As Boolean
            Dim mSNo As Integer
            ' Holds each on-screen DocNo followed by a comma, for example "101,105,". The trailing
            ' comma lets the duplicate check match whole entries only.
            Dim mStrGrcSlnoList As String
            ' False until the first fetched group begins. Once it is True, a group change first
            ' closes the item being built before it starts the next one.
            Dim mGrnItemFilled As Boolean
            Dim mGrnList As List(Of GrnItems)
            Dim mBatch_List As List(Of BatchListWithOtherCharges)
            Dim mBatchTotalAmount, mBatchTotalTax As Double
            Dim othChrglist As List(Of ItemWiseOtherCharges)
            ' mNewRowSlno numbers the on-screen items from 1. mrecordCount then carries that count
            ' on, so fetched items are numbered after them.
            Dim mrecordCount, mNewRowSlno As Integer
            ' Comma-joined GRNSLNO values of the ticked temporary GRN rows, passed to the data
            ' query once its trailing comma is trimmed.
            Dim mStrGrcSelected As String
            Dim ocRowCount, i As Integer
            Dim itrptr As Repeater
            Dim rptBatch As Repeater
            Dim Btcrptr As Repeater
            Dim BtcRowCount As Integer
            Dim itemChrgrptr As Repeater
            Dim OIrow As RepeaterItem
            Dim iti As Integer
            Dim mDate As Date
            ' mTmpGrn, mItcSlnos and itcsList hold the GRC_SLNO, IT_CODE and GRC_TYPE of the group
            ' being built, so mItcSlnos carries an item code. A change in any one of the three
            ' starts a new item.
            Dim mGrcSelect, mGRNSLNO, mItemCodes, mItcSlnos, typeCode, itcsList, mTmpGrn, itcstatus As String
            Dim mblnStateCompEmpty As Boolean
            Dim mActFreeQty, mActualQty As Integer
            Dim mmrkFreeQty, mmrkQty As Integer
            ' mPurTax holds the row's GRN_RATE, which is the purchase rate and not a tax value.
            ' mBatchPoQty and mBatchPofreeQty hold the paid and free quantities after unit
            ' conversion, and the tax base is built from them.
            Dim mTaxAmount, mBatchPoQty, mBatchPofreeQty, mPurTax As Double
            Dim mOfferItem As String
            Dim mGstTaxPer As Double
            Dim Tempgrnitem As GrnItems
            ' mTaxtype_per holds the taxable base, which is a money amount. mTaxPerdbl holds the
            ' percentage applied to it.
            Dim mTaxtype_per, mTaxPerdbl As Double
            Dim taxonmrp As Object
            Dim ctrl As Control
            Dim mStrRowGrcSlno As String

            mStrGrcSelected = ""
            mStrGrcSlnoList = ""
            mrecordCount = 0
            mSNo = 0
            mGrnItemFilled = False
            mGrnItem = New GrnItems
            mBatchList = New BatchListWithOtherCharges
            mGrnList = New List(Of GrnItems)
            mBatch_List = New List(Of BatchListWithOtherCharges)
            othChrglist = New List(Of ItemWiseOtherCharges)
            mNewRowSlno = 0
            ' Both hidden fields start each load empty, and nothing later in this handler sets
            ' them again.
            hdnSavedBatches.Value = ""
            hdnHeldPucSlNo.Value = ""
            mBatchTotalTax = 0.0
            mBatchTotalAmount = 0.0
            '***Entry Batch level********
            itrptr = rptGrnItems
            ocRowCount = 0

            For i = 0 To itrptr.Items.Count - 1
                ' Totals restart for each item, so each item's TaxAmount and TotalAmount sum only
                ' its own batches.
                mBatchTotalTax = 0.0
                mBatchTotalAmount = 0.0
                mGrnItem = New GrnItems
                ' On-screen items are renumbered 1, 2, 3 in display order, whatever Slno they
                ' carried before.
                mNewRowSlno = mNewRowSlno + 1
                mGrnItem.Slno = mNewRowSlno
                mGrnItem.TypeCode = DirectCast(itrptr.Items(i).FindControl("hidTypeCode"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.TypeName = DirectCast(itrptr.Items(i).FindControl("hidTypeName"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.DocNo = DirectCast(itrptr.Items(i).FindControl("hidDocNo"), HtmlControls.HtmlInputHidden).Value
                ' Every on-screen item adds its DocNo, so a document with several items appears
                ' several times in the list. The later check needs only one match.
                mStrGrcSlnoList = mStrGrcSlnoList + mGrnItem.DocNo + ","
                mGrnItem.DocShowNo = DirectCast(itrptr.Items(i).FindControl("hidDocShowNo"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.DocDt = DirectCast(itrptr.Items(i).FindControl("hidDocDt"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.ItemCode = DirectCast(itrptr.Items(i).FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.PreItemCode = DirectCast(itrptr.Items(i).FindControl("PrehiditemCode"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.ItemName = DirectCast(itrptr.Items(i).FindControl("hidItemName"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.ItemUnit = DirectCast(itrptr.Items(i).FindControl("hidItemUnit"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.ItemAlias = DirectCast(itrptr.Items(i).FindControl("hidItemAlias"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.Prate = DirectCast(itrptr.Items(i).FindControl("hidPrate"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.MRP = DirectCast(itrptr.Items(i).FindControl("hidMRP"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.OrgMRP = DirectCast(itrptr.Items(i).FindControl("hidOrgMRP"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.BatchRequired = DirectCast(itrptr.Items(i).FindControl("hidBatchRequired"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.TaxTypeCode = DirectCast(itrptr.Items(i).FindControl("hidTaxTypeCode"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.TaxTypeName = DirectCast(itrptr.Items(i).FindControl("hidTaxTypeName"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.PurTaxPer = DirectCast(itrptr.Items(i).FindControl("hidPurTaxPer"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.SaleTaxPer = DirectCast(itrptr.Items(i).FindControl("hidSaleTaxPer"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.MrpTaxPer = DirectCast(itrptr.Items(i).FindControl("hidMrpTaxPer"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.TAlias = DirectCast(itrptr.Items(i).FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.TaxRequired = DirectCast(itrptr.Items(i).FindControl("hidFreeQtyTaxRequired"), HtmlControls.HtmlInputHidden).Value
                ' Val turns blank or non-numeric ratio text into 0 instead of throwing.
                mGrnItem.CGSTRatio = Val(DirectCast(itrptr.Items(i).FindControl("hidCGSTratio"), HtmlControls.HtmlInputHidden).Value)
                mGrnItem.SGSTRatio = Val(DirectCast(itrptr.Items(i).FindControl("hidSGSTratio"), HtmlControls.HtmlInputHidden).Value)
                mGrnItem.IsEdited = DirectCast(itrptr.Items(i).FindControl("hidEdited"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.IsSaved = DirectCast(itrptr.Items(i).FindControl("hidSaved"), HtmlControls.HtmlInputHidden).Value
                mGrnItem.IsRemoved = DirectCast(itrptr.Items(i).FindControl("hidRemoved"), HtmlControls.HtmlInputHidden).Value
                ' Batches sit in a repeater nested in each item row, and other charges sit in a
                ' further repeater nested in each batch row.
                rptBatch = DirectCast(itrptr.Items(i).FindControl("rptItemBatch"), Repeater)

                Btcrptr = rptBatch

                ' A fresh list for each item keeps batches from leaking from one item into the
                ' next.
                mBatch_List = New List(Of BatchListWithOtherCharges)


                For BtcRowCount = 0 To Btcrptr.Items.Count - 1


                    mBatchList = New BatchListWithOtherCharges
                    ' Batch numbering restarts at 1 within each item.
                    mBatchList.Slno = BtcRowCount + 1
                    mBatchList.IsBSaved = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidBSaved"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.QtyEdit = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidQtyEdit"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.BatchNo = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidBatchNo"), HtmlControls.HtmlInputHidden).Value '***
                    mBatchList.PoQtyUnit = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("HidTempPoQtyUnit"), HtmlControls.HtmlInputHidden).Value
                    ' A blank quantity becomes 0. FormatNumber rounds to hidTotalDecimal.Value
                    ' places with digit grouping off, so 1234.5 at 2 places gives "1234.50" rather
                    ' than "1,234.50". Val stops at a comma and would read the grouped form as 1.
                    If DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidTempPOQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        mBatchList.PoQty = FormatNumber(DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidTempPOQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        mBatchList.PoQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    mBatchList.PoFreeQtyUnit = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("HidTempPoFreeQtyUnit"), HtmlControls.HtmlInputHidden).Value
                    If DirectCast(Btcrptr.Items(BtcRowCount).FindControl("HidTempPoFreeQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        mBatchList.PoFreeQty = FormatNumber(DirectCast(Btcrptr.Items(BtcRowCount).FindControl("HidTempPoFreeQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        mBatchList.PoFreeQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(Btcrptr.Items(BtcRowCount).FindControl("HidActualQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        mBatchList.ActualQty = FormatNumber(DirectCast(Btcrptr.Items(BtcRowCount).FindControl("HidActualQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        mBatchList.ActualQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(Btcrptr.Items(BtcRowCount).FindControl("HidActualFreeQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        mBatchList.ActualFreeQty = FormatNumber(DirectCast(Btcrptr.Items(BtcRowCount).FindControl("HidActualFreeQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        mBatchList.ActualFreeQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' A ticked offer item carries no tax. Its TaxAmt is forced to "0.00" whatever
                    ' hidTaxAmt holds, so it adds nothing to mBatchTotalTax.
                    If DirectCast(Btcrptr.Items(BtcRowCount).FindControl("chkofferitem"), CheckBox).Checked = True Then
                        mBatchList.offeritem = True
                        mBatchList.TaxAmt = "0.00"
                    Else
                        mBatchList.offeritem = False
                        mBatchList.TaxAmt = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidTaxAmt"), HtmlControls.HtmlInputHidden).Value
                    End If

                    mBatchTotalTax = mBatchTotalTax + Val(mBatchList.TaxAmt)
                    mBatchList.ItcFlag = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidItcFlag"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.ItcSlno = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidItcSlno"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.PdcType = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidPdcType"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.BatchRequired = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidBatchRequired"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.ExpDate = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidExpDate"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.QtyUnit = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidQtyUnit"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.Qty = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidQty"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.FreeQtyUnit = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidFreeQtyUnit"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.FreeQty = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidFreeQty"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.Rate = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidRate"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.PurTaxPer = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidPurTaxPer"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.SaleTaxPer = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidSaleTaxPer"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.MrpTaxPer = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidMrpTaxPer"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.TAlias = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.TaxRequired = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidFreeQtyTaxRequired"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.AmtSaleTax = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidAmtSaleTax"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.DisPer = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidDisPer"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.DisAmt = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidDisAmt"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.OrgMRP = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidOrgMRP"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.MRP = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidMRP"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.MRPqtyUnit = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidUnitMRP"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.CalculatedValue = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidCalculatedValue"), HtmlControls.HtmlInputHidden).Value
                    ' The item total sums each batch's CalculatedValue as displayed; it is not
                    ' recomputed from rate and quantity.
                    mBatchTotalAmount = mBatchTotalAmount + Val(mBatchList.CalculatedValue)
                    ' OtherChargesCalculated is copied from its own hidden field and is not summed
                    ' from the charge rows read below.
                    mBatchList.OtherChargesCalculated = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidOtherChargesCalculated"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.MedstockQty = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hdnmedstock"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.CGSTratio = Val(DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidCGSTratio"), HtmlControls.HtmlInputHidden).Value)
                    mBatchList.SGSTratio = Val(DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidSGSTratio"), HtmlControls.HtmlInputHidden).Value)
                    mBatchList.CGSTper = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidCGSTper"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.SGSTper = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidSGSTper"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.CGSTrate = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidCGSTrate"), HtmlControls.HtmlInputHidden).Value
                    mBatchList.SGSTrate = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("hidSGSTrate"), HtmlControls.HtmlInputHidden).Value

                    itemChrgrptr = DirectCast(Btcrptr.Items(BtcRowCount).FindControl("rptItemOtherCharges"), Repeater)
                    othChrglist = New List(Of ItemWiseOtherCharges)
                    ' Charge numbering restarts at 1 for each batch.
                    ocRowCount = 0

                    ' Each charge row becomes one ItemWiseOtherCharges in row order, holding its
                    ' code, name, alias and amount as text.
                    For Each OIrow In itemChrgrptr.Items
                        ocRowCount = ocRowCount + 1
                        Dim itemChrgsList As New ItemWiseOtherCharges
                        With itemChrgsList
                            .Slno = ocRowCount
                            .ChargesCode = DirectCast(OIrow.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                            .ChargesName = DirectCast(OIrow.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                            .ChargesAlias = DirectCast(OIrow.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                            .Amount = DirectCast(OIrow.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value
                        End With
                        othChrglist.Add(itemChrgsList)
                    Next
                    mBatchList.OtherChargesList = othChrglist

                    mBatch_List.Add(mBatchList)

                Next

                ' Item totals are formatted with grouping off, which keeps later Val reads of them
                ' from stopping at a separator.
                mGrnItem.TaxAmount = FormatNumber(mBatchTotalTax, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                mGrnItem.TotalAmount = FormatNumber(mBatchTotalAmount, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Btcrptr = Nothing
                mGrnItem.BatchList = mBatch_List
                mGrnList.Add(mGrnItem)
            Next
            itrptr = Nothing
            mBatchTotalTax = 0.0
            mBatchTotalAmount = 0.0

            ' Fetched items continue the numbering. With three items on screen, the first fetched
            ' item gets Slno 4.
            mrecordCount = mNewRowSlno
            ' The first fetched group fills this blank item. Because mGrnItemFilled is still
            ' False, that group does not try to add it to mGrnList when it opens.
            mGrnItem = New GrnItems
            Dim rp As Repeater
            rp = rptTemporaryGRN

            ' Second pass collects the GRNSLNO of every temporary GRN row whose hidGrnSelect is
            ' exactly "Y". Each value is trimmed and followed by a comma.
            For iti = 0 To rp.Items.Count - 1
                mGrcSelect = DirectCast(rp.Items(iti).FindControl("hidGrnSelect"), HtmlControls.HtmlInputHidden).Value
                If mGrcSelect = "Y" Then
                    mGRNSLNO = Trim(DirectCast(rp.Items(iti).FindControl("hidGRNSLNO"), HtmlControls.HtmlInputHidden).Value)
                    mStrGrcSelected = mStrGrcSelected + mGRNSLNO + ","
                End If
            Next
            rp = Nothing
            ' Drops the trailing comma, so "101,105," becomes "101,105".
            mStrGrcSelected = Trim(mStrGrcSelected).TrimEnd(CChar(","))

            ds = New DataTable
            ' With nothing ticked, the handler warns and returns before any rebind, and the grid
            ' keeps its previous rows.
            If Len(mStrGrcSelected) > 0 Then
                Dim bllPharmacyStore As New PharmacyStoreBLL
                ds = bllPharmacyStore.GetDetailedTMPgrn(mStrGrcSelected, "")
            Else
                _genFun.RunScript(Me, "ShowError('Warning','No selection found');", True)
                Return
            End If
            ' If rows come back but all are skipped as already on screen, the rebind below still
            ' runs with only the existing items, and no warning is shown.
            If ds.Rows.Count > 0 Then
                Dim mTmpGrcSlno As String = ""
                mTmpGrn = ""
                mItemCodes = ""
                mItcSlnos = ""
                mDate = Nothing
                typeCode = ""
                itcsList = ""
                Dim mItcSlNo As String = ""
                itcstatus = ""
                ' GetGRNbasedParameters runs once, before any fetched row is read.
                GetGRNbasedParameters()
                ' The inter-state checkbox stays locked while documents load. It is unlocked again
                ' only if the grid ends up empty.
                chkGstInterState.Disabled = True
                ' Stays False until the first group with a non-null GRC_IGSTBILL has set
                ' chkGstInterState. Later groups then leave the checked state alone.
                mblnStateCompEmpty = False
                mBatchTotalAmount = 0.0
                mBatchTotalTax = 0.0
                ' Grouping compares each row only with the previous kept row, so each document,
                ' item and type group must arrive as adjacent rows. If a group reappears after a
                ' different one, a new GrnItems is built for it. The mGrnList checks then find the
                ' earlier item with the same DocNo and ItemCode, so the new item is never added
                ' and its batches do not show.
                For i = 0 To ds.Rows.Count - 1
                    mStrRowGrcSlno = ""
                    If IsDBNull(ds.Rows(i).Item("GRC_SLNO")) = False Then
                        mStrRowGrcSlno = Trim(CType(ds.Rows(i).Item("GRC_SLNO"), String))
                    Else
                        mStrRowGrcSlno = ""
                    End If
                    ' Rows whose GRC_SLNO already appears in the comma list of on-screen document
                    ' numbers are skipped, so a receipt loaded earlier is not loaded twice. Each
                    ' entry is matched whole, bounded by commas. A null GRC_SLNO gives an empty
                    ' string, and such rows are always skipped.
                    If mStrRowGrcSlno = "" OrElse ("," + mStrGrcSlnoList).Contains("," + mStrRowGrcSlno + ",") Then
                        Continue For
                    End If
                    ' mTmpGrcSlno keeps the untrimmed GRC_SLNO as the group key. The skip check
                    ' above and DocNo below use the trimmed form.
                    If IsDBNull(ds.Rows(i).Item("GRC_SLNO")) = False Then
                        mTmpGrcSlno = CType(ds.Rows(i).Item("GRC_SLNO"), String)
                    Else
                        mTmpGrcSlno = ""
                    End If

                    If IsDBNull(ds.Rows(i).Item("IT_CODE")) = False Then
                        mItemCodes = CType(ds.Rows(i).Item("IT_CODE"), String)
                    Else
                        mItemCodes = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("GRD_DATE")) = False Then
                        mDate = CType(ds.Rows(i).Item("GRD_DATE"), Date)
                    Else
                        mDate = Nothing
                    End If
                    If IsDBNull(ds.Rows(i).Item("GRC_TYPE")) = False Then
                        typeCode = CType(ds.Rows(i).Item("GRC_TYPE"), String)
                    Else
                        typeCode = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("ITC_SLNO")) = False Then
                        mItcSlNo = CType(ds.Rows(i).Item("ITC_SLNO"), String)
                    Else
                        mItcSlNo = ""
                    End If
                    ' A new group starts when GRC_SLNO, IT_CODE or GRC_TYPE differs from the
                    ' previous kept row. The first kept row always starts one, because its
                    ' GRC_SLNO is non-empty while mTmpGrn starts as "". For example, rows
                    ' (101,A,P), (101,A,P), (101,B,P) give two items, and the first has two
                    ' batches.
                    If mItcSlnos <> mItemCodes Or mTmpGrn <> mTmpGrcSlno Or itcsList <> typeCode Then
                        mTmpGrn = mTmpGrcSlno
                        mItcSlnos = mItemCodes
                        itcsList = typeCode
                        itcstatus = mItcSlNo

                        ' Totals restart only when the new group's IT_CODE is non-empty. A group
                        ' with an empty IT_CODE keeps adding to the running totals of the group
                        ' before it.
                        If mItcSlnos <> "" Then
                            mBatchTotalAmount = 0.0
                            mBatchTotalTax = 0.0
                        End If

                        ' Closes the item just built: its batch list is attached, a new list is
                        ' started for the next item, and the item is added to mGrnList unless one
                        ' with the same DocNo and ItemCode is already there.
                        If mGrnItemFilled Then
                            mGrnItem.BatchList = mBatch_List
                            mBatch_List = New List(Of BatchListWithOtherCharges)
                            mGrnItemEmpty = True
                            ' The previous item was normally added on its first batch, so this
                            ' search usually finds it and skips the add.
                            For Each Tempgrnitem In mGrnList
                                If Tempgrnitem.DocNo = mGrnItem.DocNo Then
                                    If Tempgrnitem.ItemCode = mGrnItem.ItemCode Then
                                        mGrnItemEmpty = False
                                        Exit For
                                    End If
                                End If
                            Next
                            If mGrnItemEmpty = True Then
                                mGrnList.Add(mGrnItem)
                            End If
                            mGrnItem = New GrnItems
                            ' mSNo restarts so that the next item's batches are numbered from 1.
                            mSNo = 0
                        Else
                            ' For the first group there is nothing to close. The placeholder item
                            ' simply gets an empty list to collect its batches.
                            mBatch_List = New List(Of BatchListWithOtherCharges)
                            mGrnItem.BatchList = mBatch_List
                        End If
                        mrecordCount = mrecordCount + 1
                        mGrnItemFilled = True
                        ctrl = rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0)
                        mGrnItem.Slno = mrecordCount
                        ' TypeName is the fixed text "TEMP GRN". TypeCode is "P" only when
                        ' GRC_TYPE trims to "P"; every other value becomes "G".
                        mGrnItem.TypeName = "TEMP GRN"
                        If Trim(ds.Rows(i).Item("GRC_TYPE")) = "P" Then
                            mGrnItem.TypeCode = "P"
                        Else
                            mGrnItem.TypeCode = "G"
                        End If
                        If IsDBNull(ds.Rows(i).Item("GRC_SLNO")) = False Then
                            mGrnItem.DocNo = Trim(CType(ds.Rows(i).Item("GRC_SLNO"), String))
                        Else
                            mGrnItem.DocNo = ""
                        End If

                        If IsDBNull(ds.Rows(i).Item("GR_NO")) = False Then
                            mGrnItem.DocShowNo = Trim(CType(ds.Rows(i).Item("GR_NO"), String))
                        Else
                            mGrnItem.DocShowNo = ""
                        End If

                        If IsDBNull(ds.Rows(i).Item("GRD_DATE")) = False Then
                            ' The document date is shown as dd/MM/yyyy text.
                            mGrnItem.DocDt = _genFun.GetDateString(CType(ds.Rows(i).Item("GRD_DATE"), Date), "dd/MM/yyyy")
                        Else
                            mGrnItem.DocDt = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("ITC_DESC")) = False Then
                            mGrnItem.ItemName = Trim(CType(ds.Rows(i).Item("ITC_DESC"), String))
                        Else
                            mGrnItem.ItemName = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("IT_CODE")) = False Then
                            mGrnItem.ItemCode = Trim(CType(ds.Rows(i).Item("IT_CODE"), String))
                        Else
                            mGrnItem.ItemCode = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("ITC_ALIAS")) = False Then
                            mGrnItem.ItemAlias = Trim(CType(ds.Rows(i).Item("ITC_ALIAS"), String))
                        Else
                            mGrnItem.ItemAlias = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("MCC_BATCHRQD")) = False Then
                            mGrnItem.BatchRequired = Trim(CType(ds.Rows(i).Item("MCC_BATCHRQD"), String))
                        Else
                            mGrnItem.BatchRequired = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("GRNTX_CODE")) = False Then
                            mGrnItem.TaxTypeCode = Trim(CType(ds.Rows(i).Item("GRNTX_CODE"), String))
                        Else
                            mGrnItem.TaxTypeCode = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("TXN_PURPER")) = False Then
                            mGrnItem.PurTaxPer = Trim(CType(ds.Rows(i).Item("TXN_PURPER"), String))
                        Else
                            mGrnItem.PurTaxPer = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("TXN_SALPER")) = False Then
                            mGrnItem.SaleTaxPer = Trim(CType(ds.Rows(i).Item("TXN_SALPER"), String))
                        Else
                            mGrnItem.SaleTaxPer = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("TXN_MRPPER")) = False Then
                            mGrnItem.MrpTaxPer = Trim(CType(ds.Rows(i).Item("TXN_MRPPER"), String))
                        Else
                            mGrnItem.MrpTaxPer = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("TXC_DESC")) = False Then
                            mGrnItem.TaxTypeName = Trim(CType(ds.Rows(i).Item("TXC_DESC"), String))
                        Else
                            mGrnItem.TaxTypeName = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("TXC_ALIAS")) = False Then
                            mGrnItem.TAlias = Trim(CType(ds.Rows(i).Item("TXC_ALIAS"), String))
                        Else
                            mGrnItem.TAlias = ""
                        End If

                        If IsDBNull(ds.Rows(i).Item("TXC_FREEQTYTAX")) = False Then
                            mGrnItem.TaxRequired = Trim(CType(ds.Rows(i).Item("TXC_FREEQTYTAX"), String))
                        Else
                            mGrnItem.TaxRequired = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("UNC_ALIAS")) = False Then
                            mGrnItem.ItemUnit = Trim(CType(ds.Rows(i).Item("UNC_ALIAS"), String))
                        Else
                            mGrnItem.ItemUnit = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("GRN_AMOUNT")) = False Then
                            mGrnItem.Value = Trim(CType(ds.Rows(i).Item("GRN_AMOUNT"), String))
                        Else
                            mGrnItem.Value = ""
                        End If
                        If IsDBNull(ds.Rows(i).Item("ITN_PACK")) = False Then
                            ' A null pack or strip count defaults to 1, so that factor leaves the
                            ' unit conversions below unchanged.
                            mGrnItem.PackQty = Trim(CType(ds.Rows(i).Item("ITN_PACK"), String))
                        Else
                            mGrnItem.PackQty = 1
                        End If
                        If IsDBNull(ds.Rows(i).Item("ITN_STRIP")) = False Then
                            mGrnItem.StripQty = Trim(CType(ds.Rows(i).Item("ITN_STRIP"), String))
                        Else
                            mGrnItem.StripQty = 1
                        End If

                        '************************State tin id for GST****************************************
                        If IsDBNull(ds.Rows(0).Item("GRC_GSTSUPPLIER")) = False Then
                            hidSupplierGSTtin.Value = "NotApplicableInEditMode" + Trim(CType(ds.Rows(0).Item("GRC_GSTSUPPLIER"), String))
                        Else
                            hidSupplierGSTtin.Value = "NotApplicableInEditModeN"
                        End If
                        '************************Interchange GST Tax for GST****************************************
                        If IsDBNull(ds.Rows(i).Item("GRC_IGSTBILL")) = False Then
                            If ds.Rows(i).Item("GRC_IGSTBILL").ToString = "Y" Then
                                If mblnStateCompEmpty = False Then
                                    chkGstInterState.Checked = True
                                    chkGstInterState.Disabled = True
                                    mblnStateCompEmpty = True
                                End If
                                If IsDBNull(ds.Rows(i).Item("GRN_IGSTAMT")) = False Then
                                    LBLvalueCGST.Text = FormatNumber(Val(Trim(CType(ds.Rows(i).Item("GRN_IGSTAMT"), String))) + Val(Trim(LBLvalueCGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                Else
                                    LBLvalueCGST.Text = "0.00"
                                End If
                                LBLvalueSGST.Text = "0.00"
                            Else
                                If mblnStateCompEmpty = False Then
                                    chkGstInterState.Checked = False
                                    chkGstInterState.Disabled = True
                                    mblnStateCompEmpty = True
                                End If
                                ' Intra-state documents add CGST and SGST to their own labels. For
                                ' example, LBLvalueCGST showing "10.00" plus a GRN_CGSTAMT of 5.5
                                ' at 2 decimals gives "15.50". A null amount sets that label back
                                ' to "0.00".
                                If IsDBNull(ds.Rows(i).Item("GRN_CGSTAMT")) = False Then
                                    LBLvalueCGST.Text = FormatNumber(Val(Trim(CType(ds.Rows(i).Item("GRN_CGSTAMT"), String))) + Val(Trim(LBLvalueCGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                Else
                                    LBLvalueCGST.Text = "0.00"
                                End If

                                If IsDBNull(ds.Rows(i).Item("GRN_SGSTAMT")) = False Then
                                    LBLvalueSGST.Text = FormatNumber(Val(Trim(CType(ds.Rows(i).Item("GRN_SGSTAMT"), String))) + Val(Trim(LBLvalueSGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                Else
                                    LBLvalueSGST.Text = "0.00"
                                End If
                                '************Gst tax ends here********************************************
                            End If
                        End If

                        ctrl = Nothing
                    End If

                    ' Every kept row becomes one batch of the current item, whether or not it
                    ' started a new group.
                    mSNo = mSNo + 1
                    mBatchList = New BatchListWithOtherCharges
                    mBatchList.Slno = mSNo
                    Dim mActrate, mActAmt, mDisAmt, mTaxAmtRateCalculation As Double
                    mActrate = 0.0
                    mPurTax = 0.0
                    mDisAmt = 0.0
                    mTaxAmtRateCalculation = 0.0


                    If IsDBNull(ds.Rows(i).Item("ITC_BATCHNO")) = False Then
                        mBatchList.BatchNo = Trim(CType(ds.Rows(i).Item("ITC_BATCHNO"), String))
                    Else
                        mBatchList.BatchNo = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("ITC_PURTYPE")) = False Then
                        mBatchList.PoQtyUnit = Trim(CType(ds.Rows(i).Item("ITC_PURTYPE"), String))
                    Else
                        ' A null purchase or free unit type defaults to "N", the unit that the
                        ' conversions below pass through unchanged.
                        mBatchList.PoQtyUnit = "N"
                    End If
                    If IsDBNull(ds.Rows(i).Item("ITC_FRETYPE")) = False Then
                        mBatchList.PoFreeQtyUnit = Trim(CType(ds.Rows(i).Item("ITC_FRETYPE"), String))
                    Else
                        mBatchList.PoFreeQtyUnit = "N"
                    End If
                    ' ActualQty and ActualFreeQty keep the gross received counts. Qty and FreeQty
                    ' below hold gross minus marked.
                    If IsDBNull(ds.Rows(i).Item("grn_actqty")) = False Then
                        mBatchList.ActualQty = Trim(CType(ds.Rows(i).Item("grn_actqty"), String))
                    Else
                        mBatchList.ActualQty = 0
                    End If
                    If IsDBNull(ds.Rows(i).Item("grn_actfree")) = False Then
                        mBatchList.ActualFreeQty = Trim(CType(ds.Rows(i).Item("grn_actfree"), String))
                    Else
                        mBatchList.ActualFreeQty = 0
                    End If
                    ' The offer flag is set only for "Y", compared after trimming and
                    ' upper-casing, so "y " also counts.
                    mOfferItem = UCase(Trim(CType(ds.Rows(i).Item("GRC_OFFERITEM"), String)))
                    If mOfferItem = "Y" Then
                        mBatchList.offeritem = True
                    Else
                        mBatchList.offeritem = False
                    End If
                    If IsDBNull(ds.Rows(i).Item("MCC_BATCHRQD")) = False Then
                        mBatchList.BatchRequired = Trim(CType(ds.Rows(i).Item("MCC_BATCHRQD"), String))
                    Else
                        mBatchList.BatchRequired = ""
                    End If
                    ' Fetched batches are flagged "Y", take the item's P or G type code, and keep
                    ' the row's ITC_SLNO.
                    mBatchList.ItcFlag = "Y"
                    mBatchList.PdcType = mGrnItem.TypeCode
                    mBatchList.ItcSlno = mItcSlNo
                    ' The item's tax type is rewritten from each row, so the last batch of a group
                    ' decides it.
                    If IsDBNull(ds.Rows(i).Item("GRNTX_CODE")) = False Then
                        mGrnItem.TaxTypeCode = Trim(CType(ds.Rows(i).Item("GRNTX_CODE"), String))
                    Else
                        mGrnItem.TaxTypeCode = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("TXC_DESC")) = False Then
                        mGrnItem.TaxTypeName = Trim(CType(ds.Rows(i).Item("TXC_DESC"), String))
                    Else
                        mGrnItem.TaxTypeName = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("ITD_EXPDATE")) = False Then
                        ' The expiry value is converted to String, then to Date, and then
                        ' formatted as dd/MM/yyyy.
                        mBatchList.ExpDate = _genFun.GetDateString(CType(Trim(CType(ds.Rows(i).Item("ITD_EXPDATE"), String)), Date), "dd/MM/yyyy")
                    Else
                        mBatchList.ExpDate = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("ITC_PURTYPE")) = False Then
                        mBatchList.QtyUnit = Trim(CType(ds.Rows(i).Item("ITC_PURTYPE"), String))
                    Else
                        mBatchList.QtyUnit = "N"
                    End If
                    ' Net paid quantity is received minus marked, so 120 received and 20 marked
                    ' give 100. Both values are converted to Integer, so a fractional value is
                    ' rounded to a whole number.
                    mActualQty = 0
                    If IsDBNull(ds.Rows(i).Item("grn_actqty")) = False Then
                        mActualQty = CType(Trim(CType(ds.Rows(i).Item("grn_actqty"), String)), Integer)
                    End If
                    mmrkQty = 0
                    If IsDBNull(ds.Rows(i).Item("grn_mrkqty")) = False Then
                        mmrkQty = CType(Trim(CType(ds.Rows(i).Item("grn_mrkqty"), String)), Integer)
                    End If
                    mBatchList.Qty = mActualQty - mmrkQty
                    mActrate = mActualQty - mmrkQty
                    mBatchList.PoQty = mActrate

                    mBatchPoQty = 0.0
                    mActAmt = 0.0

                    ' Converts the net paid quantity into the batch's unit for pricing. "B"
                    ' divides by PackQty × StripQty and "P" by StripQty, but only when the
                    ' division is exact. A remainder (a non-zero Mod, which If treats as True)
                    ' switches QtyUnit to "N" and keeps the base count. For example, with PackQty
                    ' 10 and StripQty 10, 100 units as "B" gives 1, while 150 leaves 50 over, so
                    ' the unit becomes "N" and 150 stays.
                    Select Case mBatchList.QtyUnit
                        Case "B"
                            If mActrate Mod (mGrnItem.PackQty * mGrnItem.StripQty) Then
                                mBatchList.QtyUnit = "N"
                            Else
                                mActrate = mActrate / (mGrnItem.PackQty * mGrnItem.StripQty)
                            End If
                            mBatchPoQty = mActrate
                        Case "P"
                            If mActrate Mod mGrnItem.StripQty Then
                                mBatchList.QtyUnit = "N"
                            Else
                                mActrate = mActrate / (mGrnItem.StripQty)
                            End If
                            mBatchPoQty = mActrate
                        Case "N"
                            mBatchPoQty = mActrate
                    End Select
                    ' Free quantity gets the same net-and-convert treatment, held in mActAmt and
                    ' mBatchPofreeQty. FreeQty and PoFreeQty keep the base count, and any unit
                    ' code other than B, P or N leaves mBatchPofreeQty at 0.
                    If IsDBNull(ds.Rows(i).Item("ITC_FRETYPE")) = False Then
                        mBatchList.FreeQtyUnit = Trim(CType(ds.Rows(i).Item("ITC_FRETYPE"), String))
                    Else
                        mBatchList.FreeQtyUnit = "N"
                    End If
                    mActFreeQty = 0
                    If IsDBNull(ds.Rows(i).Item("grn_actfree")) = False Then
                        mActFreeQty = CType(Trim(CType(ds.Rows(i).Item("grn_actfree"), String)), Integer)
                    End If
                    mmrkFreeQty = 0
                    If IsDBNull(ds.Rows(i).Item("grn_mrkfree")) = False Then
                        mmrkFreeQty = CType(Trim(CType(ds.Rows(i).Item("grn_mrkfree"), String)), Integer)
                    End If
                    mBatchList.FreeQty = mActFreeQty - mmrkFreeQty
                    mActAmt = mActFreeQty - mmrkFreeQty
                    mBatchList.PoFreeQty = mActAmt
                    mBatchPofreeQty = 0.0
                    Select Case mBatchList.FreeQtyUnit
                        Case "B"
                            If mActAmt Mod (mGrnItem.PackQty * mGrnItem.StripQty) Then
                                mBatchList.FreeQtyUnit = "N"
                            Else
                                mActAmt = mActAmt / (mGrnItem.PackQty * mGrnItem.StripQty)
                            End If
                            mBatchPofreeQty = mActAmt
                        Case "P"
                            If mActAmt Mod mGrnItem.StripQty Then
                                mBatchList.FreeQtyUnit = "N"
                            Else
                                mActAmt = mActAmt / (mGrnItem.StripQty)
                            End If
                            mBatchPofreeQty = mActAmt
                        Case "N"
                            mBatchPofreeQty = mActAmt
                    End Select
                    '********Purchase rate changes
                    If IsDBNull(ds.Rows(i).Item("GRN_RATE")) = False Then
                        mBatchList.Rate = Trim(CType(ds.Rows(i).Item("GRN_RATE"), String))
                        mPurTax = CType(ds.Rows(i).Item("GRN_RATE"), Double)
                    Else
                        mBatchList.Rate = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("TXN_PURPER")) = False Then
                        mBatchList.PurTaxPer = Trim(CType(ds.Rows(i).Item("TXN_PURPER"), String))
                    Else
                        mBatchList.PurTaxPer = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("TXN_SALPER")) = False Then
                        mBatchList.SaleTaxPer = Trim(CType(ds.Rows(i).Item("TXN_SALPER"), String))
                    Else
                        mBatchList.SaleTaxPer = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("TXN_MRPPER")) = False Then
                        mBatchList.MrpTaxPer = Trim(CType(ds.Rows(i).Item("TXN_MRPPER"), String))
                    Else
                        mBatchList.MrpTaxPer = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("TXC_ALIAS")) = False Then
                        mBatchList.TAlias = Trim(CType(ds.Rows(i).Item("TXC_ALIAS"), String))
                    Else
                        mBatchList.TAlias = ""
                    End If
                    If IsDBNull(ds.Rows(i).Item("TXC_FREEQTYTAX")) = False Then
                        mBatchList.TaxRequired = Trim(CType(ds.Rows(i).Item("TXC_FREEQTYTAX"), String))
                    Else
                        mBatchList.TaxRequired = ""
                    End If

                    mBatchList.AmtSaleTax = 0

                    If IsDBNull(ds.Rows(i).Item("GRN_DISPER")) = False Then
                        mBatchList.DisPer = Trim(CType(ds.Rows(i).Item("GRN_DISPER"), String))
                    Else
                        mBatchList.DisPer = ""
                    End If

                    ' mDisAmt stays 0 when GRN_DISAMT is null, so nothing is taken off.
                    If IsDBNull(ds.Rows(i).Item("GRN_DISAMT")) = False Then
                        mBatchList.DisAmt = Trim(CType(ds.Rows(i).Item("GRN_DISAMT"), String))
                        mDisAmt = CType(ds.Rows(i).Item("GRN_DISAMT"), Double)
                    Else
                        mBatchList.DisAmt = ""
                    End If

                    ' OrgMRP falls back from GRNITN_ORIGINALMRP to MEDDESCITN_ORIGINALMRP, and
                    ' then to "".
                    If IsDBNull(ds.Rows(i).Item("GRNITN_ORIGINALMRP")) = False Then
                        mBatchList.OrgMRP = Trim(CType(ds.Rows(i).Item("GRNITN_ORIGINALMRP"), String))
                    ElseIf IsDBNull(ds.Rows(i).Item("MEDDESCITN_ORIGINALMRP")) = False Then
                        mBatchList.OrgMRP = CType(ds.Rows(i).Item("MEDDESCITN_ORIGINALMRP"), String)
                    Else
                        mBatchList.OrgMRP = ""
                    End If
                    ' No tax is computed when grc_taxonmrp is null, and mTaxAmount stays 0.
                    ' Otherwise TaxRequired chooses the quantity that is taxed: "Y" means paid
                    ' plus free, "F" means free only, and anything else means paid only, all in
                    ' converted units.
                    mTaxAmount = 0.0
                    If IsDBNull(ds.Rows(i).Item("grc_taxonmrp")) = False Then
                        taxonmrp = ds.Rows(i).Item("grc_taxonmrp")
                        mTaxtype_per = 0.0
                        ' For tax on MRP, the base is OrgMRP times the chosen quantity, taxed at
                        ' the item's MrpTaxPer, and no discount is taken off. For example, OrgMRP
                        ' 50 with 2 paid and 1 free, TaxRequired "Y" and MrpTaxPer 12 gives 50 × 3
                        ' × 12% = 18.
                        If Len(taxonmrp.ToString) > 0 AndAlso taxonmrp.ToString = "Y" Then
                            If UCase(Trim(mBatchList.TaxRequired)) = "Y" Then
                                mTaxtype_per = Val(mBatchList.OrgMRP) * (mBatchPoQty + mBatchPofreeQty)
                            ElseIf UCase(Trim(mBatchList.TaxRequired)) = "F" Then
                                mTaxtype_per = Val(mBatchList.OrgMRP) * mBatchPofreeQty
                            Else
                                mTaxtype_per = Val(mBatchList.OrgMRP) * mBatchPoQty
                            End If

                            mTaxAmount = mTaxtype_per * Val(mGrnItem.MrpTaxPer) * 0.01
                        Else
                            ' For tax on rate, the base is GRN_RATE times the chosen quantity, and
                            ' the discount is taken off before the percentage is applied. For
                            ' example, rate 100, 10 paid, discount 50 and a 12 percent rate give
                            ' (1000 − 50) × 12% = 114.
                            If UCase(Trim(mBatchList.TaxRequired)) = "Y" Then
                                mTaxtype_per = mPurTax * (mBatchPoQty + mBatchPofreeQty)
                            ElseIf UCase(Trim(mBatchList.TaxRequired)) = "F" Then
                                mTaxtype_per = mPurTax * mBatchPofreeQty
                            Else
                                mTaxtype_per = mPurTax * mBatchPoQty
                            End If
                            ' The percentage is GRN_TAXPER when present, otherwise the item's
                            ' PurTaxPer. A result of zero or less falls back to MrpTaxPer.
                            If IsDBNull(ds.Rows(i).Item("GRN_TAXPER")) = False Then
                                mTaxPerdbl = CType(ds.Rows(i).Item("GRN_TAXPER"), Double)
                            Else
                                mTaxPerdbl = Val(mGrnItem.PurTaxPer)
                            End If
                            If mTaxPerdbl <= 0.0 Then
                                mTaxPerdbl = Val(mGrnItem.MrpTaxPer)
                            End If
                            mTaxAmount = (mTaxtype_per - mDisAmt) * mTaxPerdbl * 0.01
                        End If

                    End If
                    ' With the leading digit turned off, 0.5 at 2 places becomes ".50". Val and
                    ' CType to Double still read it as 0.5, and grouping off keeps larger values
                    ' readable by Val.
                    mBatchList.TaxAmt = FormatNumber(mTaxAmount, Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False)
                    mTaxAmtRateCalculation = CType(mBatchList.TaxAmt, Double)
                    mBatchTotalTax = mBatchTotalTax + Val(mBatchList.TaxAmt)
                    ' GST amount and percent are taken from the IGST columns first. If either IGST
                    ' value is zero or less, both are replaced from the CGST columns, so an
                    ' intra-state row shows its CGST figures in the same CGSTrate and CGSTper
                    ' fields.
                    If IsDBNull(ds.Rows(i).Item("GDN_IGSTAMT")) = False Then
                        mBatchList.CGSTrate = FormatNumber(Val(CType(ds.Rows(i).Item("GDN_IGSTAMT"), Object)), Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False).ToString
                    Else
                        mBatchList.CGSTrate = "0.00"
                    End If
                    If IsDBNull(ds.Rows(i).Item("GDN_IGSTPER")) = False Then
                        ' The IGST percent is fixed at 2 decimals, while the other GST amounts and
                        ' percents here use hidTotalDecimal.Value places.
                        mBatchList.CGSTper = FormatNumber(Val(CType(ds.Rows(i).Item("GDN_IGSTPER"), Object)), 2, TriState.False, TriState.False, TriState.False).ToString
                    Else
                        mBatchList.CGSTper = "0.00"
                    End If
                    If Val(mBatchList.CGSTrate) <= 0 OrElse Val(mBatchList.CGSTper) <= 0 Then
                        If IsDBNull(ds.Rows(i).Item("GDN_CGSTAMT")) = False Then
                            mBatchList.CGSTrate = FormatNumber(Val(CType(ds.Rows(i).Item("GDN_CGSTAMT"), Object)), Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False).ToString
                        Else
                            mBatchList.CGSTrate = "0.00"
                        End If
                        If IsDBNull(ds.Rows(i).Item("GDN_CGSTPER")) = False Then
                            mBatchList.CGSTper = FormatNumber(Val(CType(ds.Rows(i).Item("GDN_CGSTPER"), Object)), Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False).ToString
                        Else
                            mBatchList.CGSTper = "0.00"
                        End If
                    End If
                    If IsDBNull(ds.Rows(i).Item("GDN_SGSTAMT")) = False Then
                        mBatchList.SGSTrate = FormatNumber(Val(CType(ds.Rows(i).Item("GDN_SGSTAMT"), Object)), Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False).ToString
                    Else
                        mBatchList.SGSTrate = "0.00"
                    End If
                    If IsDBNull(ds.Rows(i).Item("GDN_SGSTPER")) = False Then
                        mBatchList.SGSTper = FormatNumber(Val(CType(ds.Rows(i).Item("GDN_SGSTPER"), Object)), Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False).ToString
                    Else
                        mBatchList.SGSTper = "0.00"
                    End If

                    ' The ratio below divides by MrpTaxPer when it is positive, and otherwise by
                    ' PurTaxPer.
                    mGstTaxPer = 0.0
                    If Val(mBatchList.MrpTaxPer) > 0.0 Then
                        mGstTaxPer = CType(Val(mBatchList.MrpTaxPer), Double)
                    Else
                        mGstTaxPer = CType(Val(mBatchList.PurTaxPer), Double)
                    End If
                    ' The CGST share is CGSTper as a percentage of the batch tax rate, and SGST
                    ' takes the rest. Example: CGSTper 6 against MrpTaxPer 12 gives 50 and 50; an
                    ' IGST percent of 12 gives 100 and 0. With MrpTaxPer and PurTaxPer both zero,
                    ' the CGST share is 0 and SGST takes all of it.
                    If mGstTaxPer > 0.0 Then
                        mBatchList.CGSTratio = CType(Val(mBatchList.CGSTper) / mGstTaxPer * 100, String)
                    Else
                        mBatchList.CGSTratio = "0"
                    End If
                    mBatchList.SGSTratio = CType(100 - CType(mBatchList.CGSTratio, Double), String)

                    ' Each batch overwrites the item's ratios, so the item keeps those of its
                    ' latest batch.
                    mGrnItem.CGSTRatio = mBatchList.CGSTratio
                    mGrnItem.SGSTRatio = mBatchList.SGSTratio
                    If IsDBNull(ds.Rows(i).Item("ITN_MRP")) = False Then
                        mBatchList.MRP = Trim(CType(ds.Rows(i).Item("ITN_MRP"), String))
                    Else
                        mBatchList.MRP = ""
                    End If

                    If IsDBNull(ds.Rows(i).Item("ITC_MRPTYPE")) = False Then
                        mBatchList.MRPqtyUnit = Trim(CType(ds.Rows(i).Item("ITC_MRPTYPE"), String))
                    Else
                        mBatchList.MRPqtyUnit = ""
                    End If
                    ' The batch value is converted paid quantity × rate − discount + tax +
                    ' OtherChargesCalculated; free quantity adds no value. For example, 10 units
                    ' as "N" at rate 100, with discount 50 and tax 114, give 1064.
                    mBatchList.CalculatedValue = mActrate * mPurTax - mDisAmt + mTaxAmount + CType(mBatchList.OtherChargesCalculated, Double)
                    ' The value is rounded before it is added, so the running total and each
                    ' batch's stored text use the same figure.
                    mBatchList.CalculatedValue = FormatNumber(mBatchList.CalculatedValue, Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False)
                    mBatchTotalAmount = mBatchTotalAmount + Val(mBatchList.CalculatedValue)
                    mBatch_List.Add(mBatchList)

                    mGrnItem.BatchList = mBatch_List

                    ' mGrnItem is added on its first batch. Later batches of the same group reach
                    ' it through the shared mBatch_List reference, and this check keeps it from
                    ' being added again. TaxAmount and TotalAmount are rewritten on every batch,
                    ' from the totals so far.
                    mGrnItem.TaxAmount = FormatNumber(mBatchTotalTax, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    mGrnItem.TotalAmount = FormatNumber(mBatchTotalAmount, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    mGrnItemEmpty = True
                    For Each Tempgrnitem In mGrnList
                        If Tempgrnitem.DocNo = mGrnItem.DocNo Then
                            If Tempgrnitem.ItemCode = mGrnItem.ItemCode Then
                                mGrnItemEmpty = False
                                Exit For
                            End If
                        End If
                    Next
                    If mGrnItemEmpty = True Then
                        mGrnList.Add(mGrnItem)

                    End If
                Next
                ' Binding the combined list redraws the grid with the on-screen items first,
                ' followed by the fetched ones in result order.
                rptGrnItems.DataSource = mGrnList
                rptGrnItems.DataBind()
                ' ShowUpdatedAmount runs after the rebind, when the grid holds every item.
                ShowUpdatedAmount()
                ' Hides the selection panel once its documents are loaded.
                divTemporaryGRN.Style.Add("display", "none")
                divTemporaryGRN.Attributes("style") = divTemporaryGRN.Style.Value ' Mono: Style.Remove skips the attribute, and Style ignores view state


                If mGrnList.Count > 0 Then
                End If
                ' An empty grid unlocks the inter-state checkbox. Otherwise the checkbox stays
                ' locked, batch details are loaded, the client script marks and clicks the first
                ' item row and closes the loadTemporaryGRN overlay, and the supplier field is
                ' locked.
                If rptGrnItems.Items.Count <= 0 Then
                    chkGstInterState.Disabled = False
                Else
                    If chkGstInterState.Disabled = False Then
                        chkGstInterState.Disabled = True
                    End If
                    loadBatchInfo()
                    _genFun.RunScript(Me, "highlightGRN();$('#tblGrnItems tbody tr:first').find('.highlightTR').click();hideOverLayDiv('loadTemporaryGRN')", True)
                    txtSupplierName.Disabled = True
                End If
            Else
                ' A selection that matched no rows gets its own warning and leaves the grid
                ' unchanged.
                _genFun.RunScript(Me, "ShowError('Warning','Unable to access selected temporary GRN(s)');", True)
                Return
            End If
        Catch ex As Exception
            ' Any exception in the handler, including a failed cast of a row value, is logged with
            ' the method name, message and request URL, and the user sees a general warning. If
            ' the exception happens after DataBind, the grid has already been rebound.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message _
                    + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Unable to load selected temporary GRN(s)');", True)
            Return
        End Try
    End Sub
End Class
