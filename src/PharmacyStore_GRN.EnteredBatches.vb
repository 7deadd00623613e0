' Builds the list of batches entered for one row of rptGrnItems and binds it to
' rptDisplayEnteredBatch, and colours item rows whose batch data is incomplete.
' UpdateBottomRepeater reads every value from hidden fields inside the row's nested rptItemBatch
' and rptItemOtherCharges repeaters. It formats the numbers to the decimal counts held in
' hidTotalDecimal and hidAmtDecimal, recomputes each batch's cost and writes that cost back to its
' hidden field. rptGrnItems_ItemDataBound runs as each row binds and reads the same hidden fields
' from that row's nested batch repeater to decide the row's background colour.
#Region "NameSpace"
Imports CylazaFx40.Sysatro.CAS.Core
Imports CylazaFx40.Sysatro.CAS.Domain
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

#End Region

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ItemNum is the zero-based index of the row in rptGrnItems whose batches are shown; omitting
    ''' it selects the first row. Any failure while reading or formatting a field is caught below,
    ''' logged, and shown to the user as a warning, and in that case the display repeater is not
    ''' rebound.
    ''' </summary>
    Public Sub UpdateBottomRepeater(Optional ByVal ItemNum As Integer = 0)
        Try
            ' BatchCount gives each batch a 1-based serial number in repeater order, so the first
            ' batch gets Slno 1, the second 2, and so on.
            Dim BatchCount As Integer = 0
            Dim i As Integer = 0
            Dim TotalBatchDisplayList As List(Of BatchListWithOtherCharges)
            TotalBatchDisplayList = New List(Of BatchListWithOtherCharges)
            Dim TotalOtherChargesList As List(Of ItemWiseOtherCharges) = New List(Of ItemWiseOtherCharges)
            Dim RptItemBatchList As New Repeater
            ' When ItemNum is past the last row or rptGrnItems is empty, RptItemBatchList stays
            ' the new empty Repeater created above. The loop then does nothing and an empty list
            ' is bound, which clears the display instead of throwing.
            If rptGrnItems.Items.Count - 1 >= ItemNum AndAlso rptGrnItems.Items.Count > 0 Then
                RptItemBatchList = rptGrnItems.Items(ItemNum).FindControl("rptItemBatch")
            End If

            Dim j As Integer = 0
            Dim k As Integer = 0
            Dim FinalTotalBatch As BatchListWithOtherCharges
            Dim RptItemOtherCharges As Repeater


            Dim FinalOtherCharges As ItemWiseOtherCharges
            Dim RepSessBF As RepeaterItem
            If RptItemBatchList.Items.Count > 0 Then
                ' Each pass copies one nested batch item into a fresh BatchListWithOtherCharges,
                ' so no two entries in the bound list share an object.
                For BatchIndex As Integer = 0 To RptItemBatchList.Items.Count - 1
                    FinalTotalBatch = New BatchListWithOtherCharges
                    BatchCount = BatchCount + 1
                    FinalTotalBatch.Slno = BatchCount
                    With RptItemBatchList.Items(BatchIndex)
                        FinalTotalBatch.IsBSaved = CType(.FindControl("hidBSaved"), HtmlInputHidden).Value
                        FinalTotalBatch.QtyEdit = CType(.FindControl("hidQtyEdit"), HtmlInputHidden).Value
                        FinalTotalBatch.BatchNo = CType(.FindControl("hidBatchNo"), HtmlInputHidden).Value
                        FinalTotalBatch.PoQtyUnit = CType(.FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value
                        ' Each numeric field is checked for trimmed length before FormatNumber
                        ' because an empty string does not convert to a number. A blank field
                        ' becomes 0 at the same decimal count, e.g. "0.00" when hidTotalDecimal is
                        ' 2. TriState.False turns off digit grouping, so no group separators
                        ' appear in the text.
                        If CType(.FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.PoQty = FormatNumber(CType(.FindControl("hidTempPOQty"), HtmlInputHidden).Value, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.PoQty = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If
                        FinalTotalBatch.PoFreeQtyUnit = CType(.FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value
                        If CType(.FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.PoFreeQty = FormatNumber(CType(.FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.PoFreeQty = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If
                        If CType(.FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.ActualQty = FormatNumber(CType(.FindControl("HidActualQty"), HtmlInputHidden).Value, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.ActualQty = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If
                        If CType(.FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.ActualFreeQty = FormatNumber(CType(.FindControl("HidActualFreeQty"), HtmlInputHidden).Value, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.ActualFreeQty = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If
                        ' For a ticked offer item, TaxAmt is forced to zero whatever hidTaxAmt
                        ' holds. That zero also feeds the cost computed further down, so offer
                        ' items carry no tax in CalculatedValue.
                        If CType(.FindControl("chkofferitem"), CheckBox).Checked = True Then
                            FinalTotalBatch.offeritem = True
                            FinalTotalBatch.TaxAmt = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.offeritem = False
                            If CType(.FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                FinalTotalBatch.TaxAmt = FormatNumber(CType(.FindControl("hidTaxAmt"), HtmlInputHidden).Value, hidTotalDecimal.Value, , , TriState.False)
                            Else
                                FinalTotalBatch.TaxAmt = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                            End If
                        End If
                        FinalTotalBatch.ItcFlag = CType(.FindControl("hidItcFlag"), HtmlInputHidden).Value
                        FinalTotalBatch.ItcSlno = CType(.FindControl("hidItcSlno"), HtmlInputHidden).Value
                        FinalTotalBatch.PdcType = CType(.FindControl("hidPdcType"), HtmlInputHidden).Value
                        FinalTotalBatch.BatchRequired = CType(.FindControl("hidBatchRequired"), HtmlInputHidden).Value
                        FinalTotalBatch.ExpDate = CType(.FindControl("hidExpDate"), HtmlInputHidden).Value
                        FinalTotalBatch.QtyUnit = CType(.FindControl("hidQtyUnit"), HtmlInputHidden).Value
                        If CType(.FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.Qty = FormatNumber(CType(.FindControl("hidQty"), HtmlInputHidden).Value, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.Qty = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If
                        FinalTotalBatch.FreeQtyUnit = CType(.FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
                        If CType(.FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.FreeQty = FormatNumber(CType(.FindControl("hidFreeQty"), HtmlInputHidden).Value, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.FreeQty = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If
                        ' Rate, OrgMRP and MRP use the decimal count in hidAmtDecimal, while
                        ' quantities, tax, discount and the computed cost use hidTotalDecimal. The
                        ' two precisions can therefore differ.
                        If CType(.FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.Rate = FormatNumber(CType(.FindControl("hidRate"), HtmlInputHidden).Value, hidAmtDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.Rate = FormatNumber(0, hidAmtDecimal.Value, , , TriState.False)
                        End If

                        ' The tax percentages, alias and flags are copied as raw strings without
                        ' any formatting.
                        FinalTotalBatch.PurTaxPer = CType(.FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                        FinalTotalBatch.SaleTaxPer = CType(.FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                        FinalTotalBatch.MrpTaxPer = CType(.FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                        FinalTotalBatch.TAlias = CType(.FindControl("hidAlias"), HtmlInputHidden).Value
                        FinalTotalBatch.TaxRequired = CType(.FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                        FinalTotalBatch.AmtSaleTax = CType(.FindControl("hidAmtSaleTax"), HtmlInputHidden).Value
                        ' A non-empty discount percent is always formatted to two decimals. A
                        ' blank one is written as zero using hidTotalDecimal.
                        If CType(.FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.DisPer = FormatNumber(CType(.FindControl("hidDisPer"), HtmlInputHidden).Value, 2, , , TriState.False)
                        Else
                            FinalTotalBatch.DisPer = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If
                        If CType(.FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.DisAmt = FormatNumber(CType(.FindControl("hidDisAmt"), HtmlInputHidden).Value, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.DisAmt = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If
                        If CType(.FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.OrgMRP = FormatNumber(CType(.FindControl("hidOrgMRP"), HtmlInputHidden).Value, hidAmtDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.OrgMRP = FormatNumber(0, hidAmtDecimal.Value, , , TriState.False)
                        End If
                        If CType(.FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            FinalTotalBatch.MRP = FormatNumber(CType(.FindControl("hidMRP"), HtmlInputHidden).Value, hidAmtDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.MRP = FormatNumber(0, hidAmtDecimal.Value, , , TriState.False)
                        End If
                        ' Val reads the leading numeric part of the text and returns 0 for an
                        ' empty or non-numeric value. This keeps the cess percent numeric for the
                        ' test further down.
                        FinalTotalBatch.MCN_CESSPER = Val(CType(.FindControl("hiItemCessPer"), HtmlInputHidden).Value)
                        FinalTotalBatch.MRPqtyUnit = CType(.FindControl("hidUnitMRP"), HtmlInputHidden).Value
                        FinalTotalBatch.OtherChargesCalculated = CType(.FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value
                        ' The cost is recomputed only when hidCalculatedValue already holds
                        ' something; a blank field yields a zero cost and leaves the hidden field
                        ' blank.
                        If CType(.FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            Dim TotCostPrice As Double = 0
                            ' The cost is rate times quantity, minus the discount amount, plus tax
                            ' and the item's other charges. For example, Rate 10, Qty 5, DisAmt 5,
                            ' TaxAmt 4.5 and other charges 2 give 50 - 5 + 4.5 + 2 = 51.5. Free
                            ' quantity is not part of this sum.
                            TotCostPrice = ((FinalTotalBatch.Rate * FinalTotalBatch.Qty) - FinalTotalBatch.DisAmt) + FinalTotalBatch.TaxAmt + Val(FinalTotalBatch.OtherChargesCalculated)
                            ' Batch cess is added only when the cess percent is above zero.
                            ' Continuing the example, a cess percent of 5 with hidBatchCess 1
                            ' raises 51.5 to 52.5, which becomes "52.50" when hidTotalDecimal is
                            ' 2.
                            If FinalTotalBatch.MCN_CESSPER > 0 Then
                                TotCostPrice = TotCostPrice + Val(CType(.FindControl("hidBatchCess"), HtmlInputHidden).Value)
                            End If
                            FinalTotalBatch.CalculatedValue = FormatNumber(TotCostPrice, hidTotalDecimal.Value, , , TriState.False)
                            ' The recomputed cost is written back into the batch row's hidden
                            ' field as well, so the rendered page and later server code that reads
                            ' hidCalculatedValue see the same figure as the display list.
                            CType(.FindControl("hidCalculatedValue"), HtmlInputHidden).Value = FormatNumber(TotCostPrice, hidTotalDecimal.Value, , , TriState.False)
                        Else
                            FinalTotalBatch.CalculatedValue = FormatNumber(0, hidTotalDecimal.Value, , , TriState.False)
                        End If

                        FinalTotalBatch.MedstockQty = CType(.FindControl("hdnmedstock"), HtmlInputHidden).Value
                        FinalTotalBatch.BatchCess = CType(.FindControl("hidBatchCess"), HtmlInputHidden).Value
                        FinalTotalBatch.CGSTratio = CType(.FindControl("hidCGSTratio"), HtmlInputHidden).Value
                        FinalTotalBatch.SGSTratio = CType(.FindControl("hidSGSTratio"), HtmlInputHidden).Value
                        FinalTotalBatch.CGSTper = CType(.FindControl("hidCGSTper"), HtmlInputHidden).Value
                        FinalTotalBatch.SGSTper = CType(.FindControl("hidSGSTper"), HtmlInputHidden).Value
                        FinalTotalBatch.CGSTrate = CType(.FindControl("hidCGSTrate"), HtmlInputHidden).Value
                        FinalTotalBatch.SGSTrate = CType(.FindControl("hidSGSTrate"), HtmlInputHidden).Value
                        ' The CGST and SGST rates are reformatted to hidTotalDecimal places with
                        ' no leading zero, no parentheses for negatives and no grouping. The three
                        ' zero arguments map to TriState.False.
                        FinalTotalBatch.CGSTrate = FormatNumber(FinalTotalBatch.CGSTrate, Val(hidTotalDecimal.Value), 0, 0, 0)
                        FinalTotalBatch.SGSTrate = FormatNumber(FinalTotalBatch.SGSTrate, Val(hidTotalDecimal.Value), 0, 0, 0)
                        RptItemOtherCharges = CType(.FindControl("rptItemOtherCharges"), Repeater)

                        ' A new charges list is created for every batch, so each batch keeps only
                        ' its own charges rather than adding to the previous batch's list.
                        TotalOtherChargesList = New List(Of ItemWiseOtherCharges)
                        If RptItemOtherCharges.Items.Count > 0 Then
                            Dim OtherChargesCount As Integer = 0
                            For Each RepSessBF In RptItemOtherCharges.Items
                                ' Charge serial numbers restart at 1 for each batch and follow the
                                ' order of the nested charges repeater. Amounts are copied as text
                                ' without formatting.
                                OtherChargesCount = OtherChargesCount + 1
                                FinalOtherCharges = New ItemWiseOtherCharges
                                With FinalOtherCharges
                                    .Slno = OtherChargesCount
                                    .ChargesCode = CType(RepSessBF.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                    .ChargesName = CType(RepSessBF.FindControl("hidChargesName"), HtmlInputHidden).Value
                                    .ChargesAlias = CType(RepSessBF.FindControl("hidAlias"), HtmlInputHidden).Value
                                    .Amount = CType(RepSessBF.FindControl("hidAmount"), HtmlInputHidden).Value
                                End With
                                TotalOtherChargesList.Add(FinalOtherCharges)
                            Next
                        End If
                        FinalTotalBatch.OtherChargesList = TotalOtherChargesList
                    End With
                    i = CInt(FinalTotalBatch.Slno)
                    TotalBatchDisplayList.Add(FinalTotalBatch)
                Next
            End If
            ' Binding is done once, after all batches are collected. The display therefore shows
            ' the batches of only the one rptGrnItems row selected by ItemNum.
            rptDisplayEnteredBatch.DataSource = TotalBatchDisplayList
            rptDisplayEnteredBatch.DataBind()
        Catch ex As Exception
            ' The log entry records the method name, the exception message and the raw request
            ' URL, then a client script shows the warning.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Failed to load batch details');", True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs as each row of rptGrnItems is bound. It reads the nested rptItemBatch items as they
    ''' stand at that moment to decide whether the row's table rows get the highlight colour.
    ''' </summary>
    Protected Sub rptGrnItems_ItemDataBound(sender As Object, e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles rptGrnItems.ItemDataBound
        ' Header, footer and separator items have none of these controls, so only data rows are
        ' examined.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' A row flagged as removed is hidden but still goes through the highlighting checks
            ' below; the colour simply does not render.
            If CType(e.Item.FindControl("hidRemoved"), HtmlInputHidden).Value = "True" Then
                e.Item.Visible = False
            End If
            Dim RepSessBFItemBatch As Repeater = CType(e.Item.FindControl("rptItemBatch"), Repeater)
            ' A row with no entered batches has every HtmlTableRow that is a direct child control
            ' highlighted. Rows nested deeper in the template are not affected.
            If (RepSessBFItemBatch.Items.Count <= 0) Then
                For Each ctl As Control In e.Item.Controls
                    If TypeOf ctl Is System.Web.UI.HtmlControls.HtmlTableRow Then
                        Dim child As HtmlTableRow = CType(ctl, HtmlTableRow)
                        child.Style.Add("background-color", "#CCF6F9")
                    End If
                Next
            Else
                Dim RDS As RepeaterItem
                For Each RDS In RepSessBFItemBatch.Items
                    ' The expression Not Len(...) <> 0 is true when the trimmed batch number is
                    ' empty. The required flag for this check is read from the parent row's
                    ' hidBatchRequired, not from the batch.
                    If Not Len(Trim(CType(RDS.FindControl("hidBatchNo"), HtmlInputHidden).Value)) <> 0 Then
                        If CType(e.Item.FindControl("hidBatchRequired"), HtmlInputHidden).Value = "Y" Then
                            For Each ctl As Control In e.Item.Controls
                                If TypeOf ctl Is System.Web.UI.HtmlControls.HtmlTableRow Then
                                    Dim child As HtmlTableRow = CType(ctl, HtmlTableRow)
                                    child.Style.Add("background-color", "#CCF6F9")
                                End If
                            Next
                        End If
                    End If
                    ' An empty expiry date is highlighted only when the batch's own
                    ' hidBatchRequired is "Y". Both checks run for every batch and add the same
                    ' style, so several missing values still give one colour.
                    If Not Len(Trim(CType(RDS.FindControl("hidExpDate"), HtmlInputHidden).Value)) <> 0 Then
                        If CType(RDS.FindControl("hidBatchRequired"), HtmlInputHidden).Value = "Y" Then
                            For Each ctl As Control In e.Item.Controls
                                If TypeOf ctl Is System.Web.UI.HtmlControls.HtmlTableRow Then
                                    Dim child As HtmlTableRow = CType(ctl, HtmlTableRow)
                                    child.Style.Add("background-color", "#CCF6F9")
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        End If
    End Sub

End Class
