' Recomputes the amounts of a goods-receipt page when its buttons are clicked. It applies the
' summed common charges to the other-charge and total labels, opens and closes the discount and
' offer-item panels, and spreads one discount across every batch of every GRN item. All state
' lives in page controls and hidden fields, so each handler reads its inputs back with Val and
' writes formatted results into the same controls. Both apply handlers accept Nothing as sender so
' that code can call them, and they then skip the overlay-hiding script. The discount handler
' recalculates each batch's discount, tax, GST split and total before it refreshes the bottom
' repeater and the summary amounts.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Security.Cryptography
Imports System.Math

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
#Region "DeclaredClasses"
#End Region

    ''' <summary>
    ''' Sums the common-charges repeater into one net amount. It then moves the other-charge and
    ''' total labels from the previously applied net, kept in hidOtherChargeCommon, to the new net.
    ''' </summary>
    Protected Sub BTNCommonChargeApply_Click(sender As Object, e As EventArgs) Handles BTNCommonChargeApply.Click
        Dim rptCommonCharge As Repeater
        rptCommonCharge = rptCommonCharges
        Dim apply As Double = 0.0
        Dim totalamount As Double = 0.0
        Dim onlyDisAmount As Double = 0.0
        Dim commonOtherCharges As Double = 0.0
        Dim OldAmount As Double = 0.0
        OldAmount = Val(LBLotherAmt.Text)
        commonOtherCharges = Val(hidOtherChargeCommon.Value)
        totalamount = Val(LBLtotal.Text)
        If rptCommonCharge.Items.Count > 0 Then
            For i As Integer = 0 To rptCommonCharge.Items.Count - 1

                ' Type code A adds the row amount and D subtracts it, and any other code is
                ' ignored. Rows of A 100 and D 30 give a net of 70.
                If Trim(CType(rptCommonCharge.Items(i).FindControl("hidTypeCode"), HtmlInputHidden).Value) = "A" Then
                    apply = apply + Val(Trim(CType(rptCommonCharge.Items(i).FindControl("hidAmount"), HtmlInputHidden).Value))
                ElseIf Trim(CType(rptCommonCharge.Items(i).FindControl("hidTypeCode"), HtmlInputHidden).Value) = "D" Then
                    apply = apply - Val(Trim(CType(rptCommonCharge.Items(i).FindControl("hidAmount"), HtmlInputHidden).Value))
                End If
            Next
        Else
            ' With no common charges and no GRN items, the stored net is treated as zero, so the
            ' comparison below finds no change and the labels stay as they are. With items
            ' present, the stored net is kept, so an emptied charge list removes that net from the
            ' labels.
            If rptGrnItems.Items.Count <= 0 Then
                commonOtherCharges = 0.0
            End If
        End If
        ' Only a changed net is applied. The previous common amount is removed from both labels
        ' before the new one goes in. Other 150 with common 50, total 1000, new net 80: other
        ' becomes 180 and total becomes 950 + 80 = 1030 (the total already holds the item-wise
        ' charges). Digit grouping stays off so Val can read the labels back.
        If commonOtherCharges <> apply Then
            OldAmount = OldAmount - commonOtherCharges
            totalamount = totalamount - commonOtherCharges
            onlyDisAmount = apply + OldAmount
            hidOtherChargeCommon.Value = apply
            LBLotherAmt.Text = FormatNumber(onlyDisAmount, hidTotalDecimal.Value, , , TriState.False)
            onlyDisAmount = apply + Val(totalamount)
            LBLtotal.Text = FormatNumber(onlyDisAmount, hidTotalDecimal.Value, , , TriState.False)
        End If
        rptCommonCharge = Nothing
        divApplyCommonCharges.Visible = False

        ' A Nothing sender means a call from code rather than a click, so the overlay is left
        ' alone. The totals script and the focus script run in both cases.
        If Not IsNothing(sender) Then
            _genFun.RunScript(Page, "hideOverLayDiv('btncommonchargesapply')", True)
        End If
        _genFun.RunScript(Page, "TotalAmtAfDel();$('#DivCharges').focus();", True)
    End Sub


    ''' <summary>
    ''' Shows the discount panel. When cess is present, the client-side cess update script runs
    ''' first.
    ''' </summary>
    Protected Sub BTNforCalDiscount_Click(sender As Object, e As EventArgs) Handles BTNforCalDiscount.Click
        If Val(Trim(hidCess.Value)) > 0 Then
            _genFun.RunScript(Page, "cessUpdation();", True)
        End If
        divApplyDiscount.Style.Remove("display")
        ' Under Mono the rendered style attribute does not follow Style.Remove, nor Style.Add
        ' after a postback, so the style is written back after each change.
        divApplyDiscount.Attributes("style") = divApplyDiscount.Style.Value
        _genFun.RunScript(Page, "$('#txtEachDisPer').focus();showOverLayDiv('BTNforCalDiscount');", True)
    End Sub

    ''' <summary>
    ''' Hides the discount panel through its style rather than Visible, so its controls stay
    ''' rendered, and then removes the overlay.
    ''' </summary>
    Protected Sub btnDiscountApplyClose_Click(Sender As Object, e As ImageClickEventArgs) Handles btnDiscountApplyClose.Click
        divApplyDiscount.Style.Add("display", "none")
        divApplyDiscount.Attributes("style") = divApplyDiscount.Style.Value
        _genFun.RunScript(Page, "hideOverLayDiv('btnDiscountApplyClose');", True)
    End Sub


    ''' <summary>
    ''' The offer-items panel is hidden with Visible = False, unlike the discount panel, so it is
    ''' not rendered at all.
    ''' </summary>
    Protected Sub btncloseOfferitems_Click(sender As Object, e As ImageClickEventArgs) Handles btncloseOfferitems.Click
        divOfferItems.Visible = False
        _genFun.RunScript(Page, "hideOverLayDiv(' btncloseOfferitems');", True)
    End Sub


    ''' <summary>
    ''' Applies one discount percentage to every batch of every GRN item and recomputes the
    ''' dependent tax and totals. batchitemID is a 1-based position passed on to
    ''' UpdateBottomRepeater, and the default "x" selects the first row.
    ''' </summary>
    Protected Sub BTNeachDiscountApply_ServerClick(sender As Object, e As EventArgs, Optional ByVal batchitemID As String = "x") Handles BTNeachDiscountApply.ServerClick

        Dim TotalBatchAmount As Double = 0.0
        Dim dblDis, dblDis1 As Double
        dblDis = 0.0
        dblDis1 = 0.0
        Dim RptGrnitemList As Repeater
        RptGrnitemList = rptGrnItems
        Dim intI As Integer
        Dim rptInBatchIg As Repeater
        Dim rptInBatchItem As RepeaterItem
        Dim cTotalBatchAmount, cTotalAmountOld As Double
        Dim cDiscountAmount As Double
        Dim cTotaltax, cTotalAmountOldSum As Double
        Dim cMRPTaxPer, cdiscountamt, cmrptaxamt As Double

        Dim cQty, cFreeQty, cRate, cOrgMRP, cTaxableamount As Double

        Dim cReqQtyTaxRequired As String
        Dim cCGSTratio, cSGSTratio, cCGSTper, cSGSTper, cCGSTAmt, cSGSTAmt, cbatchcess As Double


        Dim NADimcess, otherchage_item As Double
        Dim OldValue As Double
        cTotaltax = 0.0
        cTotalAmountOldSum = 0.0
        ' The first pass adds up the gross, rate times quantity, over all batches. Any GRN item
        ' without batches disables the cash discount inputs, shows a warning and stops the handler
        ' before any batch is changed.
        For intI = 0 To RptGrnitemList.Items.Count - 1


            rptInBatchIg = RptGrnitemList.Items(intI).FindControl("rptItemBatch")
            If rptInBatchIg.Items.Count > 0 Then

                txtCashDicountPer.Disabled = False
                txtCashDicountAmount.Disabled = False
                For Each rptInBatchItem In rptInBatchIg.Items

                    cRate = Val(Trim(CType(rptInBatchItem.FindControl("hidRate"), HtmlInputHidden).Value))
                    cQty = Val(Trim(CType(rptInBatchItem.FindControl("hidQty"), HtmlInputHidden).Value))

                    '''Find total Amount without any charges
                    cTotaltax = 0.0
                    cTotalBatchAmount = cRate * cQty
                    cTotalBatchAmount -= cTotaltax
                    cTotalAmountOld += cTotalBatchAmount 'without charges
                Next
            Else

                txtCashDicountPer.Disabled = True
                txtCashDicountAmount.Disabled = True
                _genFun.RunScript(Page, "ShowError('Warning','Please enter batch details...');", True)
                Exit Sub

            End If
        Next
        ' A percentage takes precedence over an amount. An amount becomes a percentage of the
        ' gross, so 50 against a gross of 1000 gives 5%. Amounts above the gross are refused,
        ' which also keeps a zero gross from being divided by. When neither input is filled, the
        ' percentage stays 0 and existing batch discounts are cleared.
        If Val(txtEachDisPer.Value) > 0 Then
            dblDis = Val(txtEachDisPer.Value)

        ElseIf Val(txtEachDisAmt.Value) > 0 Then
            If Val(txtEachDisAmt.Value) > cTotalAmountOld Then
                _genFun.RunScript(Page, "ShowError('Warning','Discount should not be greater than Total Amount');", True)
                Exit Sub
            End If
            dblDis = Val(txtEachDisAmt.Value) * 100 / cTotalAmountOld
        End If

        cTotaltax = 0.0
        cTotalAmountOldSum = 0.0
        If txtEachDisAmt.Disabled = False And txtEachDisAmt.Disabled = False Then


            ' The second pass restarts the tax and amount totals for each item. For each batch it
            ' rewrites the discount, tax, GST split and batch total into the batch's hidden
            ' fields.
            For intI = 0 To RptGrnitemList.Items.Count - 1

                cTotaltax = 0.0
                cTotalAmountOldSum = 0.0
                rptInBatchIg = RptGrnitemList.Items(intI).FindControl("rptItemBatch")
                For Each rptInBatchItem In rptInBatchIg.Items
                    cQty = Val(Trim(CType(rptInBatchItem.FindControl("hidQty"), HtmlInputHidden).Value))
                    cRate = Val(Trim(CType(rptInBatchItem.FindControl("hidRate"), HtmlInputHidden).Value))
                    NADimcess = 0.0
                    otherchage_item = 0.0
                    If CType(rptInBatchItem.FindControl("chkofferitem"), CheckBox).Checked = False Then
                        otherchage_item = Val(Trim(CType(rptInBatchItem.FindControl("hidTaxAmt"), HtmlInputHidden).Value))

                    End If

                    'Price included other charges
                    OldValue = Val(Trim(CType(rptInBatchItem.FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value))
                    ' get batch cess
                    cbatchcess = Val(Trim(CType(rptInBatchItem.FindControl("hidBatchCess"), HtmlInputHidden).Value))
                    ' DiscountAmount Calculate on every batch
                    cDiscountAmount = 0.0
                    ' The discount is percentage × quantity × rate / 100, so 5% with quantity 10
                    ' and rate 20 gives 10. A zero quantity leaves the discount at 0.
                    If cQty > 0 Then
                        cDiscountAmount = dblDis * cQty * cRate / 100
                    End If
                    ' These values are written without digit grouping because hidDisAmt is read
                    ' back with Val a few lines below, so the tax uses the rounded discount.
                    CType(rptInBatchItem.FindControl("hidDisPer"), HtmlInputHidden).Value = FormatNumber(dblDis, CType(Val(hidTotalDecimal.Value), Integer), , , TriState.False)
                    CType(rptInBatchItem.FindControl("hidDisAmt"), HtmlInputHidden).Value = FormatNumber(cDiscountAmount, CType(Val(hidTotalDecimal.Value), Integer), , , TriState.False)

                    'Tax Calculation
                    cMRPTaxPer = 0.0
                    cmrptaxamt = 0.0
                    cTaxableamount = 0.0
                    cdiscountamt = 0.0
                    cQty = 0.0
                    cFreeQty = 0.0
                    cRate = 0.0
                    cOrgMRP = 0.0

                    ' The inputs are read again for the tax step, and the discount comes from the
                    ' hidden field just written.
                    cQty = Val(CType(rptInBatchItem.FindControl("hidQty"), HtmlInputHidden).Value)
                    cFreeQty = Val(CType(rptInBatchItem.FindControl("hidFreeQty"), HtmlInputHidden).Value)
                    cRate = Val(CType(rptInBatchItem.FindControl("hidRate"), HtmlInputHidden).Value)
                    cOrgMRP = Val(CType(rptInBatchItem.FindControl("hidOrgMRP"), HtmlInputHidden).Value)
                    cdiscountamt = Val(CType(rptInBatchItem.FindControl("hidDisAmt"), HtmlInputHidden).Value)
                    cReqQtyTaxRequired = CType(rptInBatchItem.FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value


                    ' A positive MRP tax percentage selects MRP-based tax on the original MRP;
                    ' otherwise the purchase tax percentage applies to the rate. Offer items keep
                    ' a zero percentage and a zero taxable amount. The free-quantity flag chooses
                    ' what is taxed: Y is quantity plus free, N is quantity only and F is free
                    ' only. Any other value leaves the taxable amount at 0.
                    If Val(CType(rptInBatchItem.FindControl("hidMrpTaxPer"), HtmlInputHidden).Value) > 0 Then
                        If CType(rptInBatchItem.FindControl("chkofferitem"), CheckBox).Checked = False Then
                            cMRPTaxPer = Val(CType(rptInBatchItem.FindControl("hidMrpTaxPer"), HtmlInputHidden).Value)
                            If cReqQtyTaxRequired = "Y" Then
                                cTaxableamount = cOrgMRP * (cQty + cFreeQty)
                            ElseIf cReqQtyTaxRequired = "N" Then
                                cTaxableamount = cOrgMRP * cQty
                            ElseIf cReqQtyTaxRequired = "F" Then
                                cTaxableamount = cOrgMRP * cFreeQty
                            End If
                        End If

                    Else
                        If CType(rptInBatchItem.FindControl("chkofferitem"), CheckBox).Checked = False Then
                            cMRPTaxPer = Val(CType(rptInBatchItem.FindControl("hidPurTaxPer"), HtmlInputHidden).Value)
                            If cReqQtyTaxRequired = "Y" Then
                                cTaxableamount = cRate * (cQty + cFreeQty)
                            ElseIf cReqQtyTaxRequired = "N" Then
                                cTaxableamount = cRate * cQty
                            ElseIf cReqQtyTaxRequired = "F" Then
                                cTaxableamount = cRate * cFreeQty
                            End If
                        End If

                    End If

                    ' Tax is charged on the taxable amount less the discount and is rounded to the
                    ' page's decimal count.
                    cmrptaxamt = Math.Round((cTaxableamount - cdiscountamt) * cMRPTaxPer * 0.01, Convert.ToInt32(Val(hidTotalDecimal.Value)))
                    ' In GST mode, an odd tax in the smallest unit is raised by one unit so it
                    ' splits evenly into CGST and SGST. With 2 decimals, 10.05 becomes 10.06.
                    If hidGST.Value = "Y" Then
                        If Math.Round(cmrptaxamt * (10 ^ Val(hidTotalDecimal.Value))) Mod 2 <> 0 Then
                            cmrptaxamt = cmrptaxamt + (1 / (10 ^ Val(hidTotalDecimal.Value)))
                        End If

                    End If

                    cmrptaxamt = FormatNumber(cmrptaxamt, CType(Val(hidTotalDecimal.Value), Integer))
                    ' The batch total is quantity × rate − discount + the batch's stored other
                    ' charges + tax + batch cess. It is stored per batch and added into the item's
                    ' total.
                    cTotalBatchAmount = (cQty * cRate) - cDiscountAmount


                    cTotalBatchAmount += OldValue + cmrptaxamt + cbatchcess
                    CType(rptInBatchItem.FindControl("hidCalculatedValue"), HtmlInputHidden).Value = FormatNumber(cTotalBatchAmount, CType(Val(hidTotalDecimal.Value), Integer), , , TriState.False)
                    cTotalAmountOldSum = cTotalAmountOldSum + cTotalBatchAmount


                    '''GST STarts here
                    Dim TaxCalOnGST1 As Boolean

                    cCGSTratio = Val(CType(rptInBatchItem.FindControl("hidCGSTratio"), HtmlInputHidden).Value)

                    cSGSTratio = Val(CType(rptInBatchItem.FindControl("hidSGSTratio"), HtmlInputHidden).Value)

                    ' When only one of the two GST ratios is set, the other is taken as its
                    ' complement to 100.
                    If cCGSTratio > 0 AndAlso cSGSTratio <= 0 Then
                        cSGSTratio = 100 - cCGSTratio
                    ElseIf cSGSTratio > 0 AndAlso cCGSTratio <= 0 Then
                        cCGSTratio = 100 - cSGSTratio
                    End If
                    cCGSTper = 0.0
                    cSGSTper = 0.0
                    cCGSTAmt = 0.0
                    cSGSTAmt = 0.0
                    ' Inter-state purchases put the whole percentage and tax amount in the CGST
                    ' fields and leave SGST at 0. Otherwise, when both ratios and a tax percentage
                    ' are set, the split follows the CGST ratio and SGST takes the remainder. At
                    ' 12% with ratio 50 and tax 10.06, each side gets 6% and 5.03.
                    If chkGstInterState.Checked = True Then
                        cCGSTper = cMRPTaxPer
                        cCGSTAmt = cmrptaxamt
                    ElseIf cMRPTaxPer > 0 And cCGSTratio > 0 And cSGSTratio > 0 Then

                        cCGSTper = cMRPTaxPer * cCGSTratio * 0.01
                        cSGSTper = cMRPTaxPer - cCGSTper

                        cCGSTAmt = cmrptaxamt * cCGSTratio * 0.01

                        cSGSTAmt = cmrptaxamt - cCGSTAmt
                        cCGSTAmt = FormatNumber(cCGSTAmt, CType(Val(hidTotalDecimal.Value), Integer))
                        cSGSTAmt = FormatNumber(cSGSTAmt, CType(Val(hidTotalDecimal.Value), Integer))
                    End If

                    ' GST applies when the supplier GST field is filled and does not contain the
                    ' marker text. If the marker is present, GST applies only when the text left
                    ' after removing it is Y, in any case.
                    TaxCalOnGST1 = False
                    If Len(Trim(hidSupplierGSTtin.Value)) > 0 AndAlso hidSupplierGSTtin.Value.Contains("NotApplicableInEditMode") = False Then
                        TaxCalOnGST1 = True

                    ElseIf Len(Trim(hidSupplierGSTtin.Value)) > 0 AndAlso hidSupplierGSTtin.Value.Contains("NotApplicableInEditMode") = True Then
                        If UCase(Trim(hidSupplierGSTtin.Value).Replace("NotApplicableInEditMode", "")) = "Y" Then
                            TaxCalOnGST1 = True

                        End If

                    End If


                    ' When GST does not apply and the page is in GST mode, the ratios, the split
                    ' and the tax amount are zeroed before they are stored.
                    If TaxCalOnGST1 = False Then
                        If hidGST.Value = "Y" Then
                            cCGSTper = FormatNumber(0, 2)
                            cSGSTper = FormatNumber(0, 2)
                            cCGSTratio = FormatNumber(0, 2)
                            cSGSTratio = FormatNumber(0, 2)
                            cCGSTAmt = FormatNumber(0, CType(Val(hidTotalDecimal.Value), Integer))
                            cSGSTAmt = FormatNumber(0, CType(Val(hidTotalDecimal.Value), Integer))
                            cmrptaxamt = FormatNumber(0, CType(Val(hidTotalDecimal.Value), Integer))
                        End If

                    End If

                    CType(rptInBatchItem.FindControl("hidCGSTper"), HtmlInputHidden).Value = cCGSTper
                    CType(rptInBatchItem.FindControl("hidSGSTper"), HtmlInputHidden).Value = cSGSTper
                    CType(rptInBatchItem.FindControl("hidCGSTrate"), HtmlInputHidden).Value = cCGSTAmt
                    CType(rptInBatchItem.FindControl("hidSGSTrate"), HtmlInputHidden).Value = cSGSTAmt
                    CType(rptInBatchItem.FindControl("hidTaxAmt"), HtmlInputHidden).Value = cmrptaxamt
                    ' The item's tax total adds up the stored tax amounts of its batches.
                    cTotaltax += cmrptaxamt
                Next

                ' These labels use the default number format, so they may show grouping
                ' separators.
                CType(RptGrnitemList.Items(intI).FindControl("lblTotaltax"), Label).Text = FormatNumber(cTotaltax, hidTotalDecimal.Value)
                CType(RptGrnitemList.Items(intI).FindControl("lblTotalAmount"), Label).Text = FormatNumber(cTotalAmountOldSum, hidTotalDecimal.Value)

            Next


        End If
        RptGrnitemList = Nothing

        ' batchitemID is turned from a 1-based position into a zero-based index. Convert.ToInt32
        ' throws if the value is neither numeric nor "x".
        If (Len(Trim(batchitemID)) > 0 And Trim(batchitemID) <> "x") Then
            UpdateBottomRepeater(Convert.ToInt32(batchitemID) - 1)
        Else
            UpdateBottomRepeater(0)
        End If
        ShowUpdatedAmount()

        ' The panel is hidden through its style, with the attribute written back as in the opening
        ' handler. The overlay script is skipped when sender is Nothing.
        divApplyDiscount.Style.Add("display", "none")
        divApplyDiscount.Attributes("style") = divApplyDiscount.Style.Value


        If Not IsNothing(sender) Then
            _genFun.RunScript(Page, "hideOverLayDiv('btneachdiscountapply');", True)
        End If
        _genFun.RunScript(Page, "$('#DivApplyDiscount').focus();", True)

    End Sub

End Class
