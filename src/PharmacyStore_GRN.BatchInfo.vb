' Gathers the batch rows entered under each item of the page's item repeater, rebinds them to a
' display repeater, locks the form, and binds the item repeater to an empty table. loadBatchInfo
' walks rptGrnItems, then each item's nested rptItemBatch and each batch's rptItemOtherCharges,
' copying hidden-input values into BatchListWithOtherCharges objects that each hold their own
' ItemWiseOtherCharges list. Numbers are formatted using the decimal-place counts in
' hidTotalDecimal and hidAmtDecimal, so both must hold integers before any of this runs.
' enabledisable reads rows and the footer of rptGrnItems, so it must run after that repeater has
' been bound, for example by InitializeRepeater.
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region "--Global Variables--"
#End Region

#Region "--Load Batch Info/Repeater Datasource --"

    Private Sub loadBatchInfo()
        Dim itemMasterList As List(Of GrnItems)
        Dim BatchWithOtherChargelist As List(Of BatchListWithOtherCharges)
        Dim i As Integer
        Dim iCnt As Integer = 0
        Dim iMax As Integer = 0
        Dim itemImmange As Boolean = False
        Dim OtherChargeListItemWise As List(Of ItemWiseOtherCharges)

        itemMasterList = New List(Of GrnItems)
        BatchWithOtherChargelist = New List(Of BatchListWithOtherCharges)
        OtherChargeListItemWise = New List(Of ItemWiseOtherCharges)
        Dim TaxRowCount As Integer = 0
        Dim OtherChargerowCount As Integer = 0
        BatchWithOtherChargelist = New List(Of BatchListWithOtherCharges)

        ' Visits items in repeater order, and the batches inside each item in order, so the
        ' display list keeps the same grouping. Each item must contain a control named
        ' rptItemBatch, or the cast yields Nothing and reading its Items throws.
        For childItemCount As Integer = 0 To rptGrnItems.Items.Count - 1
            Dim rptChildItemBatch As Repeater = DirectCast(rptGrnItems.Items(childItemCount).FindControl("rptItemBatch"), Repeater)


            Dim inestedRepeater As Repeater = rptChildItemBatch


            For j As Integer = 0 To inestedRepeater.Items.Count - 1
                Dim BatcWithOtherCharges_Item As New BatchListWithOtherCharges

                ' iCnt is declared outside both loops, so Slno runs on across items instead of
                ' restarting. For example, item 1 with 2 batches and item 2 with 3 batches give
                ' Slno 1, 2, 3, 4, 5.
                iCnt = iCnt + 1
                BatcWithOtherCharges_Item.Slno = iCnt
                ' Text fields are copied as the raw strings posted back in the hidden inputs, with
                ' no trimming or checks.
                BatcWithOtherCharges_Item.IsBSaved = DirectCast(inestedRepeater.Items(j).FindControl("hidBSaved"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.QtyEdit = DirectCast(inestedRepeater.Items(j).FindControl("hidQtyEdit"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.BatchNo = DirectCast(inestedRepeater.Items(j).FindControl("hidBatchNo"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.PoQtyUnit = DirectCast(inestedRepeater.Items(j).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value
                ' A blank or whitespace-only input becomes a formatted zero instead of failing.
                ' FormatNumber returns a string with no digit grouping. With hidTotalDecimal "2",
                ' "12.5" becomes "12.50", "1234.5" becomes "1234.50", and "" becomes "0.00". A
                ' non-numeric, non-blank value throws.
                If DirectCast(inestedRepeater.Items(j).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.PoQty = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                BatcWithOtherCharges_Item.PoFreeQtyUnit = DirectCast(inestedRepeater.Items(j).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value
                If DirectCast(inestedRepeater.Items(j).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.PoFreeQty = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                If DirectCast(inestedRepeater.Items(j).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.ActualQty = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("HidActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                If DirectCast(inestedRepeater.Items(j).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.ActualFreeQty = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                ' A checked offer box forces TaxAmt to zero and ignores hidTaxAmt entirely. Only
                ' unchecked rows take the posted tax amount.
                If DirectCast(inestedRepeater.Items(j).FindControl("chkofferitem"), CheckBox).Checked Then
                    BatcWithOtherCharges_Item.offeritem = True
                    BatcWithOtherCharges_Item.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.offeritem = False
                    If DirectCast(inestedRepeater.Items(j).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        BatcWithOtherCharges_Item.TaxAmt = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        BatcWithOtherCharges_Item.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                End If

                BatcWithOtherCharges_Item.ItcFlag = DirectCast(inestedRepeater.Items(j).FindControl("hidItcFlag"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.ItcSlno = DirectCast(inestedRepeater.Items(j).FindControl("hidItcSlno"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.PdcType = DirectCast(inestedRepeater.Items(j).FindControl("hidPdcType"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.BatchRequired = DirectCast(inestedRepeater.Items(j).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.ExpDate = DirectCast(inestedRepeater.Items(j).FindControl("hidExpDate"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.QtyUnit = DirectCast(inestedRepeater.Items(j).FindControl("hidQtyUnit"), HtmlInputHidden).Value
                If DirectCast(inestedRepeater.Items(j).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.Qty = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                BatcWithOtherCharges_Item.FreeQtyUnit = DirectCast(inestedRepeater.Items(j).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
                If DirectCast(inestedRepeater.Items(j).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.FreeQty = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                If DirectCast(inestedRepeater.Items(j).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    ' Rate, OrgMRP and MRP are rounded to hidAmtDecimal places. Quantities,
                    ' discounts, tax amount and calculated value use hidTotalDecimal. With
                    ' hidAmtDecimal "3", a rate of "4.5" becomes "4.500".
                    BatcWithOtherCharges_Item.Rate = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidRate"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.Rate = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                BatcWithOtherCharges_Item.PurTaxPer = DirectCast(inestedRepeater.Items(j).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.SaleTaxPer = DirectCast(inestedRepeater.Items(j).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.MrpTaxPer = DirectCast(inestedRepeater.Items(j).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.TAlias = DirectCast(inestedRepeater.Items(j).FindControl("hidAlias"), HtmlInputHidden).Value
                ' TaxRequired takes its value from the hidFreeQtyTaxRequired input of the batch
                ' row.
                BatcWithOtherCharges_Item.TaxRequired = DirectCast(inestedRepeater.Items(j).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.AmtSaleTax = DirectCast(inestedRepeater.Items(j).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value
                If DirectCast(inestedRepeater.Items(j).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.DisPer = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidDisPer"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.DisPer = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                If DirectCast(inestedRepeater.Items(j).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.DisAmt = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidDisAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                If DirectCast(inestedRepeater.Items(j).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.OrgMRP = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.OrgMRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                If DirectCast(inestedRepeater.Items(j).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.MRP = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.MRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                BatcWithOtherCharges_Item.MRPqtyUnit = DirectCast(inestedRepeater.Items(j).FindControl("hidUnitMRP"), HtmlInputHidden).Value
                If DirectCast(inestedRepeater.Items(j).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatcWithOtherCharges_Item.CalculatedValue = FormatNumber(DirectCast(inestedRepeater.Items(j).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    BatcWithOtherCharges_Item.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                BatcWithOtherCharges_Item.OtherChargesCalculated = DirectCast(inestedRepeater.Items(j).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value

                BatcWithOtherCharges_Item.MedstockQty = DirectCast(inestedRepeater.Items(j).FindControl("hdnmedstock"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.BatchCess = DirectCast(inestedRepeater.Items(j).FindControl("hidBatchCess"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.CGSTratio = DirectCast(inestedRepeater.Items(j).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.SGSTratio = DirectCast(inestedRepeater.Items(j).FindControl("hidSGSTratio"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.CGSTper = DirectCast(inestedRepeater.Items(j).FindControl("hidCGSTper"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.SGSTper = DirectCast(inestedRepeater.Items(j).FindControl("hidSGSTper"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.CGSTrate = DirectCast(inestedRepeater.Items(j).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                BatcWithOtherCharges_Item.SGSTrate = DirectCast(inestedRepeater.Items(j).FindControl("hidSGSTrate"), HtmlInputHidden).Value
                ' Unlike the neighbouring raw-string copies, this value goes through Val, which
                ' reads only the leading numeric part. "5.5abc" gives 5.5, and an empty or
                ' non-numeric value gives 0 instead of throwing.
                BatcWithOtherCharges_Item.MCN_CESSPER = Val(DirectCast(inestedRepeater.Items(j).FindControl("hiItemCessPer"), HtmlInputHidden).Value)

                ' Every batch row carries its own charges repeater. A fresh list is created and
                ' the counter reset per batch, so charge Slno restarts at 1 for each batch and no
                ' batch shares another's list.
                Dim rptItemChargesList As Repeater = DirectCast(inestedRepeater.Items(j).FindControl("rptItemOtherCharges"), Repeater)
                OtherChargeListItemWise = New List(Of ItemWiseOtherCharges)
                OtherChargerowCount = 0
                For Each itemCharges_Repeater As RepeaterItem In rptItemChargesList.Items
                    OtherChargerowCount = OtherChargerowCount + 1

                    Dim ItemChargeItem As New ItemWiseOtherCharges
                    With ItemChargeItem
                        .Slno = OtherChargerowCount
                        ' FindControl searches within the charge row's naming container, so
                        ' hidAlias here is the charge row's own input, not the batch row's control
                        ' of the same name read earlier.
                        .ChargesCode = DirectCast(itemCharges_Repeater.FindControl("hidChargesCode"), HtmlInputHidden).Value
                        .ChargesName = DirectCast(itemCharges_Repeater.FindControl("hidChargesName"), HtmlInputHidden).Value
                        .ChargesAlias = DirectCast(itemCharges_Repeater.FindControl("hidAlias"), HtmlInputHidden).Value
                        ' Amount is stored as the posted string, without the decimal formatting
                        ' applied to batch amounts.
                        .Amount = DirectCast(itemCharges_Repeater.FindControl("hidAmount"), HtmlInputHidden).Value
                    End With
                    OtherChargeListItemWise.Add(ItemChargeItem)
                Next
                BatcWithOtherCharges_Item.OtherChargesList = OtherChargeListItemWise

                iMax = BatcWithOtherCharges_Item.Slno
                BatchWithOtherChargelist.Add(BatcWithOtherCharges_Item)
            Next
            inestedRepeater = Nothing
        Next
        ' Binding regenerates every display row from the collected list. If no item has any batch,
        ' the repeater is bound to an empty list and shows no rows.
        rptDisplayEnteredBatch.DataSource = BatchWithOtherChargelist
        rptDisplayEnteredBatch.DataBind()


        ' Must follow DataBind, because binding recreates the row controls and would bring back
        ' any button hidden earlier. Each display row must contain a Button named BTNoc.
        For itemcount As Integer = 0 To rptDisplayEnteredBatch.Items.Count - 1
            Dim rptItem As RepeaterItem = rptDisplayEnteredBatch.Items(itemcount)
            DirectCast(rptItem.FindControl("BTNoc"), Button).Visible = False
        Next

    End Sub
    ''' <summary>
    ''' Puts the page into a read-only state. Server-side controls are switched off here, and
    ''' client-side elements are handled by script strings handed to _genFun.RunScript.
    ''' </summary>
    Private Sub enabledisable()
        ' HTML server controls are turned off through Disabled, while DRPtype, a web control, uses
        ' Enabled, so the two kinds need different properties.
        txtDescription.Disabled = True
        txtBillDate.Disabled = True
        DRPtype.Enabled = False
        txtReceivedOn.Disabled = True
        txtInvoiceNo.Disabled = True
        txtBillAmount.Disabled = True
        chkCess.Disabled = True
        BTNSave.Disabled = True
        btnDelete.Disabled = True

        ' These jQuery statements hide rows with class lstrowgrndetl and disable the Button1 and
        ' btnorder elements by id.
        _genFun.RunScript(Me, "$('.lstrowgrndetl').hide();", True)
        _genFun.RunScript(Me, " $('#Button1').attr('disabled',true);", True)

        _genFun.RunScript(Me, " $('#btnorder').attr('disabled',true);", True)

        ' Adds class disabledbutton to the search, discount, charges and offer-item panels. Any
        ' styling or blocking this gives comes from that class, not from this code.
        _genFun.RunScript(Me, " $('#DivLast3PO').addClass('disabledbutton');$('#divItemSearch').addClass('disabledbutton');$('#DivDetailedSearch').addClass('disabledbutton'); $('#DivApplyDiscount1').addClass('disabledbutton');$('#DivApplyDiscount').addClass('disabledbutton');$('#DivCharges').addClass('disabledbutton');$('#DivOfferItem').addClass('disabledbutton');", True)

        ' Val of the trimmed hidden value is 0 for an empty or non-numeric value, so per-row icons
        ' are hidden then. A positive number leaves the edit, delete and add-batch icons visible
        ' on every row.
        If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
            For itemcount As Integer = 0 To rptGrnItems.Items.Count - 1
                Dim rptItem As RepeaterItem = rptGrnItems.Items(itemcount)
                ' The casts are to Image. Each row must hold controls with these three ids,
                ' whether plain images or image buttons, which derive from Image.
                DirectCast(rptItem.FindControl("ImageButton1"), Image).Visible = False
                DirectCast(rptItem.FindControl("imgDelete"), Image).Visible = False
                DirectCast(rptItem.FindControl("ImgBtnAddBatch"), Image).Visible = False
            Next
        End If
        ' The repeater's last child control is taken to be the footer item, and lstrow is looked
        ' up inside its first child. This needs at least one child control, or the index becomes
        ' -1 and throws.
        DirectCast(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("lstrow"), HtmlTableRow).Visible = False
    End Sub

    ''' <summary>
    ''' Gives rptGrnItems an empty data source whose column names match the fields its templates
    ''' read. Binding it renders header and footer with no item rows. Returns True on success and
    ''' False after logging any exception.
    ''' </summary>
    Private Function InitializeRepeater() As Boolean
        Try
            Dim dt As New DataTable
            ' Columns.Add with only a name creates string-typed columns. This is enough because no
            ' rows are ever added here.
            dt.Columns.Add("Slno")
            dt.Columns.Add("TypeCode")
            dt.Columns.Add("TypeName")
            dt.Columns.Add("DocNo")
            dt.Columns.Add("DocDt")
            dt.Columns.Add("ItemName")
            dt.Columns.Add("ItemCode")
            dt.Columns.Add("ItemUnit")
            dt.Columns.Add("TaxTypeName")
            dt.Columns.Add("TaxTypeCode")
            dt.Columns.Add("TotalAmount")
            dt.Columns.Add("TaxAmount")
            ' DataBind clears and rebuilds the repeater's items, so any item or batch rows already
            ' in it are lost.
            rptGrnItems.DataSource = dt
            rptGrnItems.DataBind()
            Return True
        Catch ex As Exception
            ' A new GenFunction is assigned before logging, so the catch block does not rely on
            ' _genFun having been set by earlier code.
            _genFun = New GenFunction
            ' The log entry records the current method name, found through reflection, along with
            ' the exception message and the request's raw URL, and passes the exception object
            ' along too.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

#End Region
End Class
