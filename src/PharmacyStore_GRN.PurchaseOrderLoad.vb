' Fills the goods-received grid with lines from the selected purchase orders and keeps the lines
' already on the page. loadItemsFromPOs first reads every existing grid row back out of its hidden
' fields into GrnItems objects, including each row's batches and each batch's charges. It then
' merges the PO-level common charges into the common charges repeater and adds one GrnItems line,
' with a single prefilled batch and its tax figures, for each PO detail row. The combined list is
' rebound to rptGrnItems and the GST and net totals are refreshed. Each line's batches are then
' checked for a batch number and an expiry date before loadBatchInfo runs. hdnMarkedPOs carries
' the selected PO keys between these steps and is cleared afterwards.
Imports System.Data
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports System.Reflection

Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

#Region "Methods"
    ''' <summary>
    ''' Builds the item list in two passes that share slno, SumTaxAmt, SumTotalAmt and lstGrnItems:
    ''' existing grid rows first, then PO detail rows, so new lines are numbered after the ones
    ''' already shown. lstGrnItems replaces the grid only when PO details come back; if none do, the
    ''' grid keeps its current rows and only the common charges merge and the validation below take
    ''' effect. Any exception is logged and shown as one generic warning, and labels or controls
    ''' changed before it stay changed.
    ''' </summary>
    Public Sub loadItemsFromPOs()
        Try
            Dim dtPODetails As DataTable
            Dim intSlnoBac As Integer = 0
            Dim strcsLnoPO As String = ""
            Dim SumTaxAmt As Double = 0
            Dim SumTotalAmt As Double = 0
            Dim strItemcode As String = ""
            Dim slno As Integer = 0

            Dim IntcounterBac As Integer
            Dim lstGrnItems As List(Of GrnItems)
            lstGrnItems = New List(Of GrnItems)
            Dim strItemCodeCheck As String = ""

            Dim rptItem As Web.UI.WebControls.Repeater
            rptItem = rptGrnItems
            Dim lstBatchInfo As List(Of BatchListWithOtherCharges)
            Dim lstItemWiseOtherCharges As List(Of ItemWiseOtherCharges)
            Dim i As Integer = 0
            Dim j As Integer = 0
            ' Rebuilds every row already on the grid from its hidden fields, because rebinding
            ' rptGrnItems later replaces those controls and only lstGrnItems carries the rows
            ' across. The per-row tax and value totals are reset here so each row's TaxAmount and
            ' TotalAmount reflect only its own batches.
            For Each GrnItem As RepeaterItem In rptItem.Items
                SumTaxAmt = 0 : SumTotalAmt = 0
                Dim newItem As New GrnItems
                slno = slno + 1
                newItem.Slno = slno
                newItem.TypeCode = CType(GrnItem.FindControl("hidTypeCode"), HtmlInputHidden).Value
                newItem.TypeName = CType(GrnItem.FindControl("hidTypeName"), HtmlInputHidden).Value
                newItem.DocNo = CType(GrnItem.FindControl("hidDocNo"), HtmlInputHidden).Value
                newItem.DocShowNo = CType(GrnItem.FindControl("hidDocShowNo"), HtmlInputHidden).Value
                newItem.DocDt = CType(GrnItem.FindControl("hidDocDt"), HtmlInputHidden).Value

                newItem.ItemCode = CType(GrnItem.FindControl("hidItemCode"), HtmlInputHidden).Value
                newItem.PreItemCode = CType(GrnItem.FindControl("PrehidItemCode"), HtmlInputHidden).Value

                newItem.ItemName = CType(GrnItem.FindControl("hidItemName"), HtmlInputHidden).Value
                newItem.ItemUnit = CType(GrnItem.FindControl("hidItemUnit"), HtmlInputHidden).Value
                newItem.ItemAlias = CType(GrnItem.FindControl("hidItemAlias"), HtmlInputHidden).Value
                newItem.Prate = CType(GrnItem.FindControl("hidPrate"), HtmlInputHidden).Value
                newItem.MRP = CType(GrnItem.FindControl("hidMRP"), HtmlInputHidden).Value
                newItem.OrgMRP = CType(GrnItem.FindControl("hidOrgMRP"), HtmlInputHidden).Value
                newItem.BatchRequired = CType(GrnItem.FindControl("hidBatchRequired"), HtmlInputHidden).Value
                newItem.TaxTypeCode = CType(GrnItem.FindControl("hidTaxTypeCode"), HtmlInputHidden).Value
                newItem.TaxTypeName = CType(GrnItem.FindControl("hidTaxTypeName"), HtmlInputHidden).Value
                newItem.PurTaxPer = CType(GrnItem.FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                newItem.SaleTaxPer = CType(GrnItem.FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                newItem.MrpTaxPer = CType(GrnItem.FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                newItem.TAlias = CType(GrnItem.FindControl("hidAlias"), HtmlInputHidden).Value
                newItem.TaxRequired = CType(GrnItem.FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                newItem.CGSTRatio = CType(GrnItem.FindControl("hidCGSTratio"), HtmlInputHidden).Value
                newItem.SGSTRatio = CType(GrnItem.FindControl("hidSGSTratio"), HtmlInputHidden).Value
                ' The edited, saved and removed flags are carried over as strings, so a rebound
                ' row keeps the state the page had given it.
                newItem.IsEdited = CType(GrnItem.FindControl("hidEdited"), HtmlInputHidden).Value
                newItem.IsSaved = CType(GrnItem.FindControl("hidSaved"), HtmlInputHidden).Value
                newItem.IsRemoved = CType(GrnItem.FindControl("hidRemoved"), HtmlInputHidden).Value
                ' Each grid row holds its own nested batch repeater, and a new batch list is made
                ' per row so rows never share one list.
                Dim rptBatchInfo As Web.UI.WebControls.Repeater
                rptBatchInfo = CType(GrnItem.FindControl("rptItemBatch"), Web.UI.WebControls.Repeater)
                lstBatchInfo = New List(Of BatchListWithOtherCharges)
                ' Each batch gets Slno from its position, starting at 1, so batch numbering is
                ' rebuilt on every load whatever it was before.
                For IntCounterBac = 0 To rptBatchInfo.Items.Count - 1
                    Dim newBatchItem As New BatchListWithOtherCharges
                    newBatchItem.Slno = IntCounterBac + 1
                    newBatchItem.BatchNo = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidBatchNo"), HtmlInputHidden).Value
                    newBatchItem.PoQtyUnit = CType(rptBatchInfo.Items(IntCounterBac).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value
                    ' A blank hidden quantity becomes 0 instead of reaching FormatNumber as empty
                    ' text. All quantities use hidTotalDecimal decimals with digit grouping off
                    ' (TriState.False), so 1234.5 with 2 decimals becomes "1234.50" without a
                    ' separator and Val can read it back whole later.
                    If CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        newBatchItem.PoQty = FormatNumber(CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        newBatchItem.PoQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    newBatchItem.PoFreeQtyUnit = CType(rptBatchInfo.Items(IntCounterBac).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value
                    If CType(rptBatchInfo.Items(IntCounterBac).FindControl("HidTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        newBatchItem.PoFreeQty = FormatNumber(CType(rptBatchInfo.Items(IntCounterBac).FindControl("HidTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        newBatchItem.PoFreeQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    If CType(rptBatchInfo.Items(IntCounterBac).FindControl("HidActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        newBatchItem.ActualQty = FormatNumber(CType(rptBatchInfo.Items(IntCounterBac).FindControl("HidActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        newBatchItem.ActualQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    If CType(rptBatchInfo.Items(IntCounterBac).FindControl("HidActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        newBatchItem.ActualFreeQty = FormatNumber(CType(rptBatchInfo.Items(IntCounterBac).FindControl("HidActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        newBatchItem.ActualFreeQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    ' Ticked offer batches are stored with tax "0.00", so they add nothing to
                    ' SumTaxAmt; the hidden tax value is read only for normal batches.
                    If CType(rptBatchInfo.Items(IntCounterBac).FindControl("chkofferitem"), System.Web.UI.WebControls.CheckBox).Checked Then
                        newBatchItem.offeritem = True
                        newBatchItem.TaxAmt = "0.00"
                    Else
                        newBatchItem.offeritem = False
                        newBatchItem.TaxAmt = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidTaxAmt"), HtmlInputHidden).Value
                    End If

                    ' Val reads the leading number of the string and gives 0 for blank or
                    ' non-numeric text, so a missing tax value adds nothing instead of raising.
                    SumTaxAmt = SumTaxAmt + Val(newBatchItem.TaxAmt)
                    newBatchItem.ItcFlag = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidItcFlag"), HtmlInputHidden).Value
                    newBatchItem.ItcSlno = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidItcSlno"), HtmlInputHidden).Value
                    newBatchItem.PdcType = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidPdcType"), HtmlInputHidden).Value
                    newBatchItem.BatchRequired = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                    newBatchItem.ExpDate = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidExpDate"), HtmlInputHidden).Value
                    newBatchItem.QtyUnit = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidQtyUnit"), HtmlInputHidden).Value
                    newBatchItem.Qty = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidQty"), HtmlInputHidden).Value
                    newBatchItem.FreeQtyUnit = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
                    newBatchItem.FreeQty = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidFreeQty"), HtmlInputHidden).Value
                    newBatchItem.Rate = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidRate"), HtmlInputHidden).Value
                    newBatchItem.PurTaxPer = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                    newBatchItem.SaleTaxPer = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                    newBatchItem.MrpTaxPer = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                    newBatchItem.TAlias = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidAlias"), HtmlInputHidden).Value
                    newBatchItem.TaxRequired = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                    newBatchItem.AmtSaleTax = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value
                    newBatchItem.DisPer = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidDisPer"), HtmlInputHidden).Value
                    newBatchItem.DisAmt = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidDisAmt"), HtmlInputHidden).Value
                    newBatchItem.OrgMRP = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidOrgMRP"), HtmlInputHidden).Value
                    newBatchItem.MRP = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidMRP"), HtmlInputHidden).Value
                    newBatchItem.MRPqtyUnit = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidUnitMRP"), HtmlInputHidden).Value
                    newBatchItem.CalculatedValue = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidCalculatedValue"), HtmlInputHidden).Value
                    ' The item's TotalAmount is the sum of its batches' CalculatedValue; two
                    ' batches at 120.50 and 80 give 200.50.
                    SumTotalAmt = SumTotalAmt + Val(newBatchItem.CalculatedValue)

                    newBatchItem.OtherChargesCalculated = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value
                    newBatchItem.MedstockQty = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hdnmedstock"), HtmlInputHidden).Value
                    newBatchItem.CGSTratio = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                    newBatchItem.SGSTratio = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidSGSTratio"), HtmlInputHidden).Value
                    newBatchItem.CGSTper = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidCGSTper"), HtmlInputHidden).Value
                    newBatchItem.SGSTper = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidSGSTper"), HtmlInputHidden).Value
                    newBatchItem.CGSTrate = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                    newBatchItem.SGSTrate = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidSGSTrate"), HtmlInputHidden).Value
                    newBatchItem.IsBSaved = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidBSaved"), HtmlInputHidden).Value
                    newBatchItem.QtyEdit = CType(rptBatchInfo.Items(IntCounterBac).FindControl("hidQtyEdit"), HtmlInputHidden).Value
                    ' Per-batch charges are rebuilt with fresh 1-based Slno values and attached to
                    ' their batch; the list is created anew for each batch, so batches never share
                    ' one charges list.
                    Dim rptOtherCharges As Web.UI.WebControls.Repeater
                    rptOtherCharges = CType(rptBatchInfo.Items(IntCounterBac).FindControl("rptItemOtherCharges"), Web.UI.WebControls.Repeater)
                    lstItemWiseOtherCharges = New List(Of ItemWiseOtherCharges)
                    Dim Jslno As Integer = 0
                    For Each ChargesItem As RepeaterItem In rptOtherCharges.Items
                        Jslno += 1
                        Dim newChargesItem As New ItemWiseOtherCharges
                        With newChargesItem
                            .Slno = Jslno
                            .ChargesCode = CType(ChargesItem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                            .ChargesName = CType(ChargesItem.FindControl("hidChargesName"), HtmlInputHidden).Value
                            .ChargesAlias = CType(ChargesItem.FindControl("hidAlias"), HtmlInputHidden).Value
                            .Amount = CType(ChargesItem.FindControl("hidAmount"), HtmlInputHidden).Value
                        End With
                        lstItemWiseOtherCharges.Add(newChargesItem)
                    Next
                    newBatchItem.OtherChargesList = lstItemWiseOtherCharges
                    lstBatchInfo.Add(newBatchItem)
                Next
                ' The item's totals are formatted only after all its batches are summed; a row
                ' with no batches gets 0 for both.
                newItem.TaxAmount = FormatNumber(SumTaxAmt, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                newItem.TotalAmount = FormatNumber(SumTotalAmt, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                rptBatchInfo = Nothing
                newItem.BatchList = lstBatchInfo
                lstGrnItems.Add(newItem)
            Next
            rptItem = Nothing

            ' Selected PO rows are collected only when hdnYesNo is "Y". Otherwise hdnMarkedPOs
            ' keeps the value it already had and strItemcode stays empty, which later skips the
            ' amended-PO filter.
            If hdnYesNo.Value = "Y" Then
                For iPoCount As Integer = 0 To rptPOList.Items.Count - 1
                    If CType(rptPOList.Items(iPoCount).FindControl("hidPOitemSelect"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "Y" Then
                        ' Builds tilde-joined lists of selected PO keys and item codes: rows P1/A
                        ' and P2/B give "P1~P2~" and "A~B~", and the trailing tilde is stripped
                        ' below.
                        strcsLnoPO = strcsLnoPO & Trim(CType(rptPOList.Items(iPoCount).FindControl("hidPOCSLNO"), HtmlInputHidden).Value) & "~"
                        strItemcode = strItemcode & Trim(CType(rptPOList.Items(iPoCount).FindControl("hidITCODE"), HtmlInputHidden).Value) & "~"
                    End If
                Next
                strcsLnoPO = Trim(strcsLnoPO).TrimEnd(CType("~", Char))
                strItemcode = Trim(strItemcode).TrimEnd(CType("~", Char))
                ' hdnMarkedPOs is the input to both BLL lookups below, so it has to be set before
                ' they run.
                hdnMarkedPOs.Value = strcsLnoPO
            End If

            Dim DtPoalldetCommOtherCharges As DataTable
            DtPoalldetCommOtherCharges = New DataTable

            Dim drInsertother As DataRow
            Dim strChargesCodecommon As String
            Dim dblchargesAmtcommon As Double
            ' The returned table must carry ChargesCode, Amount, ChargesName, TypeName, TypeCode,
            ' ChargesAlias and EXCLUDESTOCKVAL, because the merge reads them by name. When it has
            ' no rows, the common charges repeater is left untouched.
            DtPoalldetCommOtherCharges = New PharmacyStoreBLL().GetPOCommonOtherCharges(Trim(hdnMarkedPOs.Value))
            If DtPoalldetCommOtherCharges.Rows.Count > 0 Then
                ' Merge with common charges table
                Dim dtCommonCharges As DataTable
                dtCommonCharges = New DataTable
                ' The columns are added without a type, so every value, amounts included, is
                ' stored as a string and summed later through Val.
                dtCommonCharges.Columns.Add("Slno")
                dtCommonCharges.Columns.Add("ChargesName")
                dtCommonCharges.Columns.Add("ChargesCode")
                dtCommonCharges.Columns.Add("TypeName")
                dtCommonCharges.Columns.Add("TypeCode")
                dtCommonCharges.Columns.Add("ChargesAlias")
                dtCommonCharges.Columns.Add("Amount")
                dtCommonCharges.Columns.Add("EXCLUDESTOCKVAL")

                ' The columns are made writable, and Amount gets a 5000-character limit, before
                ' any rows are added, since summed amounts are written back into it as text.
                For Each col As DataColumn In dtCommonCharges.Columns
                    col.ReadOnly = False
                    If UCase(col.ColumnName.Trim) = "AMOUNT" Then
                        col.MaxLength = 5000
                    End If
                Next

                ' Copies the charges already shown on the page into the table first, so PO charges
                ' are added onto them rather than replacing them. j keeps counting across this
                ' copy and the appends below, which gives each row a distinct Slno. If the
                ' repeater is empty, every PO charge is simply appended.
                If rptCommonCharges.Items.Count > 0 Then

                    With rptCommonCharges
                        dtCommonCharges.Clear()
                        For iOtherCharges As Integer = 0 To .Items.Count - 1

                            drInsertother = dtCommonCharges.NewRow
                            j = j + 1
                            drInsertother("Slno") = j
                            drInsertother("ChargesName") = CType(.Items(iOtherCharges).FindControl("hidChargesName"), HtmlInputHidden).Value
                            drInsertother("ChargesCode") = CType(.Items(iOtherCharges).FindControl("hidChargesCode"), HtmlInputHidden).Value
                            drInsertother("TypeName") = CType(.Items(iOtherCharges).FindControl("hidTypeName"), HtmlInputHidden).Value
                            drInsertother("TypeCode") = CType(.Items(iOtherCharges).FindControl("hidTypeCode"), HtmlInputHidden).Value
                            drInsertother("ChargesAlias") = CType(.Items(iOtherCharges).FindControl("hidAlias"), HtmlInputHidden).Value
                            drInsertother("Amount") = CType(.Items(iOtherCharges).FindControl("hidAmount"), HtmlInputHidden).Value
                            drInsertother("EXCLUDESTOCKVAL") = CType(.Items(iOtherCharges).FindControl("hidExcludeStkVal"), HtmlInputHidden).Value
                            i = drInsertother("Slno")
                            dtCommonCharges.Rows.Add(drInsertother)


                        Next
                    End With
                End If

                ' MERGING DATATABLES
                For Each drCurrOtherCharges As DataRow In DtPoalldetCommOtherCharges.Rows
                    ' Codes are matched trimmed and upper-cased. If the page shows FREIGHT at 100
                    ' and a PO brings freight at 50, the existing row becomes 150; a code not yet
                    ' present is appended as a new row with the next Slno.
                    strChargesCodecommon = UCase(Trim(drCurrOtherCharges("ChargesCode").ToString))
                    dblchargesAmtcommon = Val(drCurrOtherCharges("Amount").ToString)
                    'find charges in Master table, if present add amount
                    Dim rowsWithDT As DataRow() = dtCommonCharges.Select("ChargesCode='" & strChargesCodecommon.Replace("'", "''") & "'")
                    Dim rowCountWithDT As Integer = rowsWithDT.Count
                    If rowCountWithDT > 0 Then
                        ' Only the first matching row receives the amount, so a code listed twice
                        ' in the table is not counted twice.
                        For iOtherCharges As Integer = 0 To dtCommonCharges.Rows.Count - 1
                            If UCase(Trim(dtCommonCharges.Rows(iOtherCharges).Item("ChargesCode"))) = strChargesCodecommon Then
                                Dim dblAmtTest As Double
                                dblAmtTest = Val(dtCommonCharges.Rows(iOtherCharges).Item("Amount").ToString)
                                ' The sum is a Double written into a string column, so it is
                                ' stored in its text form and read back through Val on the next
                                ' merge.
                                dtCommonCharges.Rows(iOtherCharges).Item("Amount") = dblAmtTest + dblchargesAmtcommon
                                Exit For
                            End If
                        Next
                    Else
                        ' adds row to table
                        drInsertother = dtCommonCharges.NewRow
                        j = j + 1
                        drInsertother("Slno") = j
                        drInsertother("ChargesName") = drCurrOtherCharges("ChargesName")
                        drInsertother("ChargesCode") = drCurrOtherCharges("ChargesCode")
                        drInsertother("TypeName") = drCurrOtherCharges("TypeName")
                        drInsertother("TypeCode") = drCurrOtherCharges("TypeCode")
                        drInsertother("ChargesAlias") = drCurrOtherCharges("ChargesAlias")
                        ' Appended rows copy the PO's values as returned, without trimming or
                        ' reformatting.
                        drInsertother("Amount") = drCurrOtherCharges("Amount")
                        drInsertother("EXCLUDESTOCKVAL") = drCurrOtherCharges("EXCLUDESTOCKVAL")
                        i = drInsertother("Slno")
                        dtCommonCharges.Rows.Add(drInsertother)
                    End If
                Next
                ' Rebinding replaces the repeater's rows with the merged table, so the page then
                ' shows one line per charge code.
                rptCommonCharges.DataSource = dtCommonCharges
                rptCommonCharges.DataBind()
            End If

            GetGRNbasedParameters()

            ' The interstate checkbox is locked before the PO rows are read. The first PO row with
            ' a non-null IGST flag then sets its checked state, and later rows leave it alone.
            chkGstInterState.Disabled = True
            Dim IntCounterIGSTCGSTCheck As Boolean = False
            SumTaxAmt = 0 : SumTotalAmt = 0
            strItemCodeCheck = ""
            ' The details for all marked POs are fetched in one call; each returned row can become
            ' one grid line in the second pass.
            dtPODetails = New PharmacyStoreBLL().GetSelectPOdetails(Trim(hdnMarkedPOs.Value), "")
            'Amended/canclled po removal
            If Len(strItemcode) > 0 Then
                If dtPODetails.Select("IT_CODE in ('" & strItemcode.Replace("'", "''").Replace("~", "','") & "')").Count > 0 Then
                    Dim drNotAmended As DataRow() = dtPODetails.Select("IT_CODE in ('" & strItemcode.Replace("'", "''").Replace("~", "','") & "') and Amended='N'")
                    If drNotAmended.Count > 0 Then
                        dtPODetails = drNotAmended.CopyToDataTable
                    Else
                        dtPODetails = dtPODetails.Clone()
                    End If
                End If

            End If

            If dtPODetails.Rows.Count > 0 Then
                For IntItemCounter As Integer = 0 To dtPODetails.Rows.Count - 1
                    Dim newItem As New GrnItems

                    slno = slno + 1

                    newItem.Slno = slno
                    newItem.TypeName = "PO"
                    newItem.TypeCode = "P"
                    ' Each nullable column is checked with IsDBNull and falls back to an empty
                    ' string, so a missing value gives a blank field instead of an exception in
                    ' Trim.
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("POC_SLNO")) Then
                        newItem.DocNo = Trim(dtPODetails.Rows(IntItemCounter)("POC_SLNO"))
                    Else
                        newItem.DocNo = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PO_NO")) Then
                        newItem.DocShowNo = Trim(dtPODetails.Rows(IntItemCounter)("PO_NO"))
                    Else
                        newItem.DocShowNo = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("POD_DATE")) Then
                        ' The PO date is passed to GetDateString with the dd/MM/yyyy pattern.
                        newItem.DocDt = _genFun.GetDateString(dtPODetails.Rows(IntItemCounter)("POD_DATE"), "dd/MM/yyyy")
                    Else
                        newItem.DocDt = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITC_DESC")) Then
                        newItem.ItemName = Trim(dtPODetails.Rows(IntItemCounter)("ITC_DESC"))
                    Else
                        newItem.ItemName = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("IT_CODE")) Then
                        newItem.ItemCode = Trim(dtPODetails.Rows(IntItemCounter)("IT_CODE"))
                    Else
                        newItem.ItemCode = ""
                    End If
                    ' The tax and value totals start again on every row after the first, as each PO
                    ' row is its own grid line with one batch, even for the same item in another PO.
                    If strItemCodeCheck <> "" Then
                        SumTotalAmt = 0 : SumTaxAmt = 0
                    End If

                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITC_ALIAS")) Then
                        newItem.ItemAlias = Trim(dtPODetails.Rows(IntItemCounter)("ITC_ALIAS"))
                    Else
                        newItem.ItemAlias = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_RATE")) Then
                        newItem.Prate = Trim(dtPODetails.Rows(IntItemCounter)("PDN_RATE"))
                    Else
                        newItem.Prate = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITN_MRP")) Then
                        newItem.MRP = Trim(dtPODetails.Rows(IntItemCounter)("ITN_MRP"))
                    Else
                        newItem.MRP = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("pdn_originalmrp")) Then
                        newItem.OrgMRP = Trim(dtPODetails.Rows(IntItemCounter)("pdn_originalmrp"))
                    Else
                        newItem.OrgMRP = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("MCC_BATCHRQD")) Then
                        newItem.BatchRequired = Trim(dtPODetails.Rows(IntItemCounter)("MCC_BATCHRQD"))
                    Else
                        newItem.BatchRequired = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("POTAX")) Then
                        newItem.TaxTypeCode = Trim(dtPODetails.Rows(IntItemCounter)("POTAX"))
                    Else
                        newItem.TaxTypeCode = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXN_PURPER")) Then
                        newItem.PurTaxPer = Trim(dtPODetails.Rows(IntItemCounter)("TXN_PURPER"))
                    Else
                        newItem.PurTaxPer = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXN_SALPER")) Then
                        newItem.SaleTaxPer = Trim(dtPODetails.Rows(IntItemCounter)("TXN_SALPER"))
                    Else
                        newItem.SaleTaxPer = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXN_MRPPER")) Then
                        newItem.MrpTaxPer = Trim(dtPODetails.Rows(IntItemCounter)("TXN_MRPPER"))
                    Else
                        newItem.MrpTaxPer = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXC_DESC")) Then
                        newItem.TaxTypeName = Trim(dtPODetails.Rows(IntItemCounter)("TXC_DESC"))
                    Else
                        newItem.TaxTypeName = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXC_ALIAS")) Then
                        newItem.TAlias = Trim(dtPODetails.Rows(IntItemCounter)("TXC_ALIAS"))
                    Else
                        newItem.TAlias = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXC_FREEQTYTAX")) Then
                        newItem.TaxRequired = Trim(dtPODetails.Rows(IntItemCounter)("TXC_FREEQTYTAX"))
                    Else
                        newItem.TaxRequired = ""
                    End If
                    Dim bGSTsupplier As Boolean = False
                    ' The GST supplier flag is read from the first row of the table for every row,
                    ' so all PO lines in one load share it. hidSupplierGSTtin gets that flag after
                    ' a fixed text prefix, and only "Y" turns on the tax calculation further down.
                    If Not IsDBNull(dtPODetails.Rows(0)("POC_GSTSUPPLIER")) Then
                        hidSupplierGSTtin.Value = "NotApplicableInEditMode" & Trim(dtPODetails.Rows(0)("POC_GSTSUPPLIER"))
                        If UCase(Trim(dtPODetails.Rows(0)("POC_GSTSUPPLIER"))) = "Y" Then
                            bGSTsupplier = True
                        End If
                    Else
                        hidSupplierGSTtin.Value = "NotApplicableInEditMode" & "N" 'flag if supplier has gst details
                    End If

                    ' The label totals are captured before this row adds its GST amounts, so they
                    ' can be put back if the row turns out to be a duplicate and is not added.
                    Dim strPrevCGST As String = LBLvalueCGST.Text
                    Dim strPrevSGST As String = LBLvalueSGST.Text
                    ' For IGST bills the IGST amount is added into the CGST label and the SGST
                    ' label is set to "0.00"; otherwise the CGST and SGST amounts go into their
                    ' own labels. Labels hold text, so each sum goes through Val: "10.00" plus 5.5
                    ' gives "15.50" with two decimals. A null amount leaves the label value as it
                    ' was, only reformatted.
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("POC_IGSTBILL")) Then
                        If dtPODetails.Rows(IntItemCounter)("POC_IGSTBILL").ToString = "Y" Then
                            'multiple items added one by one from different PO's
                            If IntCounterIGSTCGSTCheck = False Then
                                chkGstInterState.Checked = True
                                chkGstInterState.Disabled = True
                                IntCounterIGSTCGSTCheck = True
                            End If

                            If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PON_IGSTAMT")) Then
                                LBLvalueCGST.Text = FormatNumber(Val(Trim(dtPODetails.Rows(IntItemCounter)("PON_IGSTAMT"))) + Val(Trim(LBLvalueCGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueCGST.Text = FormatNumber(Val(Trim(LBLvalueCGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If

                            LBLvalueSGST.Text = "0.00"
                        Else
                            If IntCounterIGSTCGSTCheck = False Then
                                chkGstInterState.Checked = False
                                chkGstInterState.Disabled = True
                                IntCounterIGSTCGSTCheck = True
                            End If
                            If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PON_CGSTAMT")) Then
                                LBLvalueCGST.Text = FormatNumber(Val(Trim(dtPODetails.Rows(IntItemCounter)("PON_CGSTAMT"))) + Val(Trim(LBLvalueCGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueCGST.Text = FormatNumber(Val(Trim(LBLvalueCGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If

                            If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PON_SGSTAMT")) Then
                                LBLvalueSGST.Text = FormatNumber(Val(Trim(dtPODetails.Rows(IntItemCounter)("PON_SGSTAMT"))) + Val(Trim(LBLvalueSGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueSGST.Text = FormatNumber(Val(Trim(LBLvalueSGST.Text)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                        End If
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("UNC_ALIAS")) Then
                        newItem.ItemUnit = Trim(dtPODetails.Rows(IntItemCounter)("UNC_ALIAS"))
                    Else
                        newItem.ItemUnit = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("itn_pack")) Then
                        ' Pack and strip sizes default to 1 when null. CInt raises on non-numeric
                        ' text, and that ends in the catch block.
                        newItem.PackQty = CInt(Trim(dtPODetails.Rows(IntItemCounter)("itn_pack")))
                    Else
                        newItem.PackQty = 1
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITN_strip")) Then
                        newItem.StripQty = CInt(Trim(dtPODetails.Rows(IntItemCounter)("ITN_strip")))
                    Else
                        newItem.StripQty = 1
                    End If

                    ' item New

                    Dim batchNew As New BatchListWithOtherCharges

                    ' intSlnoBac counts only the new PO batches, starting from 1, separately from
                    ' slno.
                    intSlnoBac = intSlnoBac + 1

                    batchNew.Slno = intSlnoBac
                    Dim RcvQty, POqty, RcvFreeQty, POfreeQty, actQty, actFreeQty As Double
                    RcvQty = 0 : POqty = 0 : RcvFreeQty = 0 : POfreeQty = 0 : actQty = 0 : actFreeQty = 0
                    ' When hidexpbatch is "Y", the batch number and expiry are prefilled from the
                    ' latest batch of the item at the store counter held in session. Otherwise, or
                    ' when no batch is found, both start blank and must be filled in before the
                    ' batch checks at the end will pass.
                    If hidexpbatch.Value = "Y" Then
                        Dim dtLastbatch As DataTable
                        Dim tempitCode As String
                        dtLastbatch = New DataTable
                        tempitCode = Trim(dtPODetails.Rows(IntItemCounter)("IT_CODE"))
                        dtLastbatch = New PharmacyStoreBLL().GetLatestBachDetails(tempitCode, Trim(Web.HttpContext.Current.Session("StoreCounter")))
                        If dtLastbatch.Rows.Count > 0 Then
                            batchNew.BatchNo = Trim(dtLastbatch.Rows(0)("itc_batchno"))
                            batchNew.ExpDate = If(IsDBNull(dtLastbatch.Rows(0)("itd_expdate")), "", _genFun.GetDateString(Trim(dtLastbatch.Rows(0)("itd_expdate")), "dd/MM/yyyy"))
                        Else
                            batchNew.BatchNo = ""
                            batchNew.ExpDate = ""
                        End If
                    Else
                        batchNew.BatchNo = ""
                        batchNew.ExpDate = ""
                    End If

                    batchNew.offeritem = False
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("MCC_BATCHRQD")) Then
                        batchNew.BatchRequired = Trim(dtPODetails.Rows(IntItemCounter)("MCC_BATCHRQD"))
                    Else
                        batchNew.BatchRequired = ""
                    End If

                    ' New PO batches get ItcFlag "Y" and take the line's type code "P" as PdcType.
                    batchNew.ItcFlag = "Y"
                    batchNew.PdcType = newItem.TypeCode

                    ' ItcSlno is the counter padded to three digits, so 7 gives "007" and 12 gives
                    ' "012". Past 999 only the last three digits remain, so 1001 gives "001".
                    batchNew.ItcSlno = Right("000" & intSlnoBac.ToString, 3)

                    ' The quantity and free-quantity units default to "N" when the PO has none.
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITC_PURTYPE")) Then
                        batchNew.QtyUnit = Trim(dtPODetails.Rows(IntItemCounter)("ITC_PURTYPE"))
                        batchNew.PoQtyUnit = Trim(dtPODetails.Rows(IntItemCounter)("ITC_PURTYPE"))
                    Else
                        batchNew.QtyUnit = "N"
                        batchNew.PoQtyUnit = "N"
                    End If
                    ' ActualQty keeps the quantity ordered on the PO, while Qty and PoQty take the
                    ' balance still to be received. A null balance leaves RcvQty at 0, so only the
                    ' free balance then counts toward tax.
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_QTY")) Then
                        batchNew.ActualQty = Trim(dtPODetails.Rows(IntItemCounter)("PDN_QTY"))
                    Else
                        batchNew.ActualQty = 0
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("bal_QTY")) Then
                        batchNew.Qty = Trim(dtPODetails.Rows(IntItemCounter)("bal_QTY"))
                        RcvQty = dtPODetails.Rows(IntItemCounter)("bal_QTY")
                        batchNew.PoQty = RcvQty
                    Else
                        batchNew.Qty = ""
                        batchNew.PoQty = 0
                    End If
                    Dim dblBalQty As Double = 0
                    dblBalQty = RcvQty
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITC_FRETYPE")) Then
                        batchNew.FreeQtyUnit = Trim(dtPODetails.Rows(IntItemCounter)("ITC_FRETYPE"))
                        batchNew.PoFreeQtyUnit = Trim(dtPODetails.Rows(IntItemCounter)("ITC_FRETYPE"))
                    Else
                        batchNew.FreeQtyUnit = "N"
                        batchNew.PoFreeQtyUnit = "N"
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_FREE")) Then
                        batchNew.ActualFreeQty = Trim(dtPODetails.Rows(IntItemCounter)("PDN_FREE"))
                    Else
                        batchNew.ActualFreeQty = 0
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("bal_FREE")) Then
                        batchNew.FreeQty = Trim(dtPODetails.Rows(IntItemCounter)("bal_FREE"))
                        RcvFreeQty = batchNew.FreeQty
                        batchNew.PoFreeQty = RcvFreeQty
                    Else
                        batchNew.FreeQty = ""
                        batchNew.PoFreeQty = 0
                    End If

                    Dim dblFreeBalQty As Double = 0
                    dblFreeBalQty = RcvFreeQty
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_RATE")) Then
                        batchNew.Rate = Trim(dtPODetails.Rows(IntItemCounter)("PDN_RATE"))
                        ' POqty receives the PO rate here, not a quantity, and serves as the unit
                        ' price in the tax calculation; it stays 0 when the rate is null.
                        POqty = dtPODetails.Rows(IntItemCounter)("PDN_RATE")
                    Else
                        batchNew.Rate = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXN_PURPER")) Then
                        batchNew.PurTaxPer = Trim(dtPODetails.Rows(IntItemCounter)("TXN_PURPER"))
                    Else
                        batchNew.PurTaxPer = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXN_SALPER")) Then
                        batchNew.SaleTaxPer = Trim(dtPODetails.Rows(IntItemCounter)("TXN_SALPER"))
                    Else
                        batchNew.SaleTaxPer = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXN_MRPPER")) Then
                        batchNew.MrpTaxPer = Trim(dtPODetails.Rows(IntItemCounter)("TXN_MRPPER"))
                    Else
                        batchNew.MrpTaxPer = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXC_ALIAS")) Then
                        batchNew.TAlias = Trim(dtPODetails.Rows(IntItemCounter)("TXC_ALIAS"))
                    Else
                        batchNew.TAlias = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("TXC_FREEQTYTAX")) Then
                        batchNew.TaxRequired = Trim(dtPODetails.Rows(IntItemCounter)("TXC_FREEQTYTAX"))
                    Else
                        batchNew.TaxRequired = ""
                    End If
                    ' The sale tax amount on a new PO batch always starts at 0.
                    batchNew.AmtSaleTax = 0
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_DISPER")) Then
                        batchNew.DisPer = Trim(dtPODetails.Rows(IntItemCounter)("PDN_DISPER"))
                    Else
                        batchNew.DisPer = ""
                    End If
                    Dim poDisAmt As Double = 0
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_DISAMT")) Then
                        batchNew.DisAmt = Trim(dtPODetails.Rows(IntItemCounter)("PDN_DISAMT"))
                        poDisAmt = dtPODetails.Rows(IntItemCounter)("PDN_DISAMT")
                    Else
                        batchNew.DisAmt = ""
                    End If

                    ' The original MRP prefers the PO line's value, then the item master's, then
                    ' blank.
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_ORIGINALMRP")) Then
                        batchNew.OrgMRP = Trim(dtPODetails.Rows(IntItemCounter)("PDN_ORIGINALMRP"))
                    ElseIf Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITN_ORIGINALMRP")) Then
                        batchNew.OrgMRP = dtPODetails.Rows(IntItemCounter)("ITN_ORIGINALMRP")
                    Else
                        batchNew.OrgMRP = ""
                    End If

                    Dim dblVatTax As Double = 0
                    dblVatTax = 0
                    ' Tax is computed only for GST suppliers whose PO has a non-null poc_taxonmrp;
                    ' in every other case it stays 0. The batch was just marked as not an offer
                    ' item, so the offer check always passes at this point.
                    If batchNew.offeritem = False Then
                        If bGSTsupplier = True Then
                            If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("poc_taxonmrp")) Then
                                Dim checkTaxonMRP As Object = dtPODetails.Rows(IntItemCounter)("poc_taxonmrp")
                                Dim dblTempSum As Double = 0
                                ' With tax on MRP, the tax is original MRP times (balance plus
                                ' free balance) times the MRP percent: MRP 50, balance 10, free 2
                                ' and 12% give 600 times 0.12 = 72. Otherwise the rate is used,
                                ' the discount is taken off and the purchase percent applies,
                                ' falling back to the MRP percent when it is 0 or less: rate 20,
                                ' balance 10, free 2, discount 10 and 5% give (240 - 10) times
                                ' 0.05 = 11.5.
                                If Len(checkTaxonMRP.ToString) > 0 AndAlso checkTaxonMRP.ToString = "Y" Then
                                    dblTempSum = Val(batchNew.OrgMRP) * (dblBalQty + dblFreeBalQty)
                                    dblVatTax = dblTempSum * Val(newItem.MrpTaxPer) * 0.01
                                Else
                                    dblTempSum = POqty * (dblBalQty + dblFreeBalQty)
                                    Dim dblPercentageTemp As Double
                                    dblPercentageTemp = Val(newItem.PurTaxPer)
                                    If dblPercentageTemp <= 0 Then
                                        dblPercentageTemp = Val(newItem.MrpTaxPer)
                                    End If
                                    dblVatTax = ((dblTempSum - poDisAmt) * dblPercentageTemp * 0.01)
                                End If
                            End If
                        End If
                    End If
                    ' The tax is rounded to hidTotalDecimal digits with no grouping, then summed
                    ' as text through Val, so the line's TaxAmount is built from the rounded
                    ' figure.
                    batchNew.TaxAmt = FormatNumber(dblVatTax, CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False)
                    Dim strCalculateTaxvalue As Double = batchNew.TaxAmt
                    SumTaxAmt = SumTaxAmt + Val(batchNew.TaxAmt)
                    ' The IGST amount and percent are tried first and stored in the CGST fields.
                    ' The CGST amount and percent replace them only if either one is not above 0.
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_IGSTAMT")) Then
                        batchNew.CGSTrate = FormatNumber(Val(dtPODetails.Rows(IntItemCounter)("PDN_IGSTAMT")), CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False).ToString
                    Else
                        batchNew.CGSTrate = "0.00"
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_IGSTPER")) Then
                        batchNew.CGSTper = FormatNumber(Val(dtPODetails.Rows(IntItemCounter)("PDN_IGSTPER")), 2, TriState.False, TriState.False, TriState.False).ToString
                    Else
                        batchNew.CGSTper = "0.00"
                    End If
                    If Val(batchNew.CGSTrate) > 0 AndAlso Val(batchNew.CGSTper) > 0 Then
                    Else
                        If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_CGSTAMT")) Then
                            batchNew.CGSTrate = FormatNumber(Val(dtPODetails.Rows(IntItemCounter)("PDN_CGSTAMT")), CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False).ToString
                        Else
                            batchNew.CGSTrate = "0.00"
                        End If
                        If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_CGSTPER")) Then
                            batchNew.CGSTper = FormatNumber(Val(dtPODetails.Rows(IntItemCounter)("PDN_CGSTPER")), 2, TriState.UseDefault, TriState.UseDefault, TriState.False).ToString
                        Else
                            batchNew.CGSTper = "0.00"
                        End If
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_SGSTAMT")) Then
                        batchNew.SGSTrate = FormatNumber(Val(dtPODetails.Rows(IntItemCounter)("PDN_SGSTAMT")), CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False).ToString
                    Else
                        batchNew.SGSTrate = "0.00"
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_SGSTPER")) Then
                        batchNew.SGSTper = FormatNumber(Val(dtPODetails.Rows(IntItemCounter)("PDN_SGSTPER")), 2, TriState.False, TriState.False, TriState.False).ToString
                    Else
                        batchNew.SGSTper = "0.00"
                    End If
                    ' The ratio base is the MRP tax percent when it is positive, else the purchase
                    ' percent. CGSTratio is CGST's share of that total as a percent, and SGSTratio
                    ' is the rest: CGST 6 of a 12 percent rate gives 50 and 50, and IGST 12 stored
                    ' in CGSTper gives 100 and 0. A base of 0 gives 0 and 100.
                    Dim dblPercentage As Double = 0
                    If Val(batchNew.MrpTaxPer) > 0 Then
                        dblPercentage = Val(batchNew.MrpTaxPer)
                    Else
                        dblPercentage = Val(batchNew.PurTaxPer)
                    End If

                    If dblPercentage > 0 Then
                        batchNew.CGSTratio = Val(batchNew.CGSTper) / dblPercentage * 100.0
                    Else
                        batchNew.CGSTratio = 0
                    End If

                    batchNew.SGSTratio = 100.0 - batchNew.CGSTratio
                    newItem.CGSTRatio = batchNew.CGSTratio
                    newItem.SGSTRatio = batchNew.SGSTratio

                    ' MRP prefers the PO line's value, then the item master's, then blank, in the
                    ' same order as the original MRP.
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_MRP")) Then
                        batchNew.MRP = Trim(dtPODetails.Rows(IntItemCounter)("PDN_MRP"))
                    ElseIf Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITN_MRP")) Then
                        batchNew.MRP = dtPODetails.Rows(IntItemCounter)("ITN_MRP")
                    Else
                        batchNew.MRP = ""
                    End If
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("ITC_PURTYPE")) Then
                        batchNew.MRPqtyUnit = Trim(dtPODetails.Rows(IntItemCounter)("ITC_PURTYPE"))
                    Else
                        batchNew.MRPqtyUnit = ""
                    End If
                    Dim lstItemWiseOtherChargesPOLevel As List(Of ItemWiseOtherCharges)
                    lstItemWiseOtherChargesPOLevel = New List(Of ItemWiseOtherCharges)
                    Dim drICharges As DataRow
                    Dim DtICharges As DataTable

                    Dim strPOCslNo As String = ""
                    Dim sumOtherCharges As Double = 0

                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("POC_SLNO")) Then
                        strPOCslNo = dtPODetails.Rows(IntItemCounter)("POC_SLNO").ToString
                    End If
                    ' Item-wise charges are fetched only when both the item code and the PO key
                    ' are present. Each charge gets a 1-based Slno, and their amounts are summed,
                    ' so charges of 15 and 5 give an OtherChargesCalculated of 20.
                    If Len(newItem.ItemCode) > 0 AndAlso Len(strPOCslNo) > 0 Then
                        DtICharges = New DataTable
                        DtICharges = New PharmacyStoreBLL().GetPOItemWiseOtherCharges(strPOCslNo, Trim(newItem.ItemCode))
                        If DtICharges.Rows.Count > 0 Then
                            Dim slno2 As Integer = 0
                            For Each drICharges In DtICharges.Rows
                                Dim newitemOtherCharges As New ItemWiseOtherCharges
                                slno2 = slno2 + 1
                                newitemOtherCharges.ChargesCode = drICharges("CH_CODE")
                                newitemOtherCharges.ChargesName = drICharges("CHC_DESC")
                                newitemOtherCharges.ChargesAlias = drICharges("CHC_ALIAS")
                                newitemOtherCharges.Slno = slno2
                                newitemOtherCharges.Amount = drICharges("PON_AMOUNT")
                                sumOtherCharges = sumOtherCharges + Val(newitemOtherCharges.Amount)
                                lstItemWiseOtherChargesPOLevel.Add(newitemOtherCharges)
                            Next
                        End If
                    End If

                    batchNew.OtherChargesList = lstItemWiseOtherChargesPOLevel
                    batchNew.OtherChargesCalculated = sumOtherCharges
                    ' The line value comes from the PO and is rounded to hidTotalDecimal digits
                    ' before it is added to SumTotalAmt.
                    If Not IsDBNull(dtPODetails.Rows(IntItemCounter)("PDN_VALUE")) Then
                        batchNew.CalculatedValue = Trim(dtPODetails.Rows(IntItemCounter)("PDN_VALUE"))
                    Else
                        batchNew.CalculatedValue = ""
                    End If
                    batchNew.CalculatedValue = FormatNumber(batchNew.CalculatedValue, CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False)
                    SumTotalAmt = SumTotalAmt + Val(batchNew.CalculatedValue)
                    ' Each PO row yields a line with exactly one batch.
                    newItem.BatchList = New List(Of BatchListWithOtherCharges)()
                    newItem.BatchList.Add(batchNew)

                    ' strItemCodeCheck is set after the first row, and that triggers the total
                    ' reset at the top of the next row.
                    strItemCodeCheck = newItem.ItemCode
                    Dim blnAddItem As Boolean = True
                    ' A PO row is skipped when a line with the same document number and item code
                    ' is already in the list, including lines rebuilt from the grid, so loading
                    ' the same PO twice adds nothing new. A skipped row's GST additions are undone
                    ' by restoring the saved label values.
                    For Each item As GrnItems In lstGrnItems

                        If item.DocNo = newItem.DocNo AndAlso item.ItemCode = newItem.ItemCode Then
                            blnAddItem = False
                            Exit For
                        End If
                    Next
                    If blnAddItem Then
                        ' These are this row's own figures, summed since the reset above.
                        newItem.TaxAmount = FormatNumber(SumTaxAmt, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                        newItem.TotalAmount = FormatNumber(SumTotalAmt, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                        lstGrnItems.Add(newItem)
                    Else
                        LBLvalueCGST.Text = strPrevCGST
                        LBLvalueSGST.Text = strPrevSGST
                    End If
                Next
                ' Binding the combined list replaces the grid; the rows built in the first pass
                ' are what keep earlier lines on the page.
                rptGrnItems.DataSource = lstGrnItems
                rptGrnItems.DataBind()
                ' When hidFromPO is set and the request has BlockAdd=Y, the item name and code
                ' inputs are disabled. They sit in the repeater's last child control, its footer,
                ' and disabling them stops further items from being typed in.
                If Not hidFromPO.Value = "" And Request("BlockAdd") = "Y" Then 'done for PO edit mode  
                    CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
                    CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True
                End If
                ' An empty grid after binding frees the interstate checkbox again so the user can
                ' set it.
                If rptGrnItems.Items.Count <= 0 Then
                    chkGstInterState.Disabled = False
                End If
                ShowUpdatedAmount()
                ' Cess is the tax label times the cess percent, and only when chkCess is ticked:
                ' tax 200 at 1 percent gives 2. The net payable is amount plus tax plus cess plus
                ' other charges minus cash discount, so 1000 + 200 + 2 + 50 - 20 gives 1232. It is
                ' rounded to hidTotalDecimal digits and written into the LBLtotal span by client
                ' script.
                Dim dblCessTax As Double
                dblCessTax = Val(Trim(LBLtax.Text)) * Val(Trim(hidCess.Value)) * 0.01
                If chkCess.Checked = False Then
                    dblCessTax = 0
                End If
                Dim dblNetPayable As Double
                dblNetPayable = FormatNumber(Val(Trim(LBLamount.Text)) + Val(Trim(LBLtax.Text)) + dblCessTax + Val(Trim(LBLotherAmt.Text)) - Val(Trim(txtCashDicountAmount.Value)), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                _genFun.RunScript(Me, "$('span[id*=LBLtotal]').text('" & dblNetPayable & "');", True)
            End If

            ' The marked PO keys are cleared here so they are not carried into the next call.
            hdnMarkedPOs.Value = ""

            ' Every grid line must have at least one batch. A batch number is needed when the
            ' line's item requires batches, and an expiry date when the batch itself requires one.
            ' The first failure shows a warning naming the item, re-enables the save button and
            ' returns before loadBatchInfo, which leaves the grid bound but not highlighted.
            For Each GrnItem As RepeaterItem In rptGrnItems.Items
                Dim rptvalue As Web.UI.WebControls.Repeater
                rptvalue = CType(GrnItem.FindControl("rptItemBatch"), Web.UI.WebControls.Repeater)

                If rptvalue.Items.Count > 0 Then

                    For Each itemrpt As RepeaterItem In rptvalue.Items
                        If Len(Trim(CType(itemrpt.FindControl("hidBatchNo"), HtmlInputHidden).Value)) = 0 AndAlso CType(GrnItem.FindControl("hidBatchRequired"), HtmlInputHidden).Value = "Y" Then
                            ' Besides the warning, the script clicks the line's add-batch image
                            ' button so the user lands on batch entry for that item.
                            _genFun.RunScript(Me, "ShowError('Warning','Batch cannot be blank for the item<br> \'" & EncodeForMessage(StrConv(CType(GrnItem.FindControl("hidItemName"), HtmlInputHidden).Value, VbStrConv.ProperCase)) & "\'');" & " $('#" & CType(GrnItem.FindControl("ImgBtnAddBatch"), ImageButton).ClientID & "').click();", True)
                            BTNSave.Disabled = False
                            Exit Sub
                        End If

                        If Len(Trim(CType(itemrpt.FindControl("hidExpDate"), HtmlInputHidden).Value)) = 0 AndAlso CType(itemrpt.FindControl("hidBatchRequired"), HtmlInputHidden).Value = "Y" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Expiry date cannot be blank for the item<br> \'" & EncodeForMessage(StrConv(CType(GrnItem.FindControl("hidItemName"), HtmlInputHidden).Value, VbStrConv.ProperCase)) & "\'');", True)
                            BTNSave.Disabled = False
                            Exit Sub
                        End If
                    Next
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','No batch updated for the item<br> \'" & EncodeForMessage(StrConv(CType(GrnItem.FindControl("hidItemName"), HtmlInputHidden).Value, VbStrConv.ProperCase)) & "\'');", True)
                    BTNSave.Disabled = False
                    Exit Sub
                End If
            Next

            ' With lines present, the interstate box stays locked, the batch details are loaded,
            ' the first row is highlighted and clicked, and the supplier field is disabled so the
            ' supplier cannot change once PO lines are on the grid. With no lines, the box is
            ' freed.
            If rptGrnItems.Items.Count <= 0 Then
                chkGstInterState.Disabled = False
            Else
                If chkGstInterState.Disabled = False Then
                    chkGstInterState.Disabled = True
                End If
                loadBatchInfo()
                _genFun.RunScript(Me, "highlightGRN();$('#tblGrnItems tbody tr:first').find('.highlightTR').click();", True)
                txtSupplierName.Disabled = True
            End If

        Catch ex As Exception
            ' The log entry carries the method name, the exception message and the request's raw
            ' URL; the user sees only a generic warning.
            _genFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , " & "Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Unable to add items from purchase order(s)');", True)
        End Try
    End Sub

    ''' <summary>
    ''' Item names are HTML-encoded first and JavaScript-string-encoded second, so the result can
    ''' sit inside the single-quoted ShowError argument and still appear as plain text in the
    ''' message.
    ''' </summary>
    Private Shared Function EncodeForMessage(ByVal value As String) As String
        Return Web.HttpUtility.JavaScriptStringEncode(Web.HttpUtility.HtmlEncode(value))
    End Function
#End Region

End Class
