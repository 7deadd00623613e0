' Recomputes the tax on every batch row already entered on the goods receipt page, when the
' reset-tax button is clicked. Each row's hidden fields are read back into a new
' BatchListWithOtherCharges object. From these it works out the tax-exclusive MRP, the tax amount
' with any cess, the net value and the CGST/SGST split. The rows are then rebound to
' rptDisplayEnteredBatch, and the page totals are refreshed on both server and client. Tax
' percentages and the free-quantity flag come from the last control of rptGrnItems, so every batch
' row uses the same percentages.
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles the reset-tax click by rebuilding the whole batch list, not editing rows in place.
    ''' The repeater is rebound only after every row succeeds. An exception on any row is logged and
    ''' swallowed, so the repeater keeps its previous rows, but the cess label keeps whatever was
    ''' added to it before the failure.
    ''' </summary>
    Protected Sub BTNresetTax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNresetTax.Click
        Try
            ' BatchListWithOtherCharges collects one object per batch row and becomes the new data
            ' source. BatchListWithOtherChargesList is recreated for each row to hold that row's
            ' other charges.
            Dim BatchListWithOtherCharges As New List(Of BatchListWithOtherCharges)
            Dim BatchListWithOtherChargesList As New List(Of ItemWiseOtherCharges)
            Dim rptDisplayEnteredAddlnBatch As Repeater
            Dim rptDisplayEnteredBatchOtherChargesRepeater As Repeater
            ' hidslno numbers the rebuilt rows from 1 in repeater order. hidOtherChargesslno
            ' restarts at 1 for each row's charges, so earlier serial numbers are not carried
            ' over.
            Dim hidslno As Integer = 0
            Dim slno As Integer = 0
            Dim hidOtherChargesslno As Integer = 0


            Dim FFreeQtyTaxRequired As String
            ' Reads the free-quantity tax flag from the first child of the last control in
            ' rptGrnItems. It is stored on each row as TaxRequired, but the tax calculation below
            ' uses the row's own hidFreeQtyTaxRequired instead.
            FFreeQtyTaxRequired = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFFreeQtyTaxRequired"), HtmlControls.HtmlInputHidden).Value)
            Dim i As Integer

            rptDisplayEnteredAddlnBatch = rptDisplayEnteredBatch
            ' Walks every entered batch row. With no rows, an empty list is bound and the later
            ' totals and script still run.
            For i = 0 To rptDisplayEnteredAddlnBatch.Items.Count - 1

                ' Locals are declared inside the loop. In VB a Dim without an initializer keeps
                ' its value from the previous iteration. Those with "= 0.0", such as TaxableAmount
                ' and CalculatedTaxAmount, restart at zero for each row, so an unmatched flag
                ' yields zero tax rather than the prior row's value.
                Dim objBatchListWithOtherCharges As New BatchListWithOtherCharges
                Dim TaxableAmount As Double = 0.0
                Dim DiscountAmount As Double = 0.0
                Dim Amount As Double = 0.0
                Dim CalculatedValue As Double = 0.0
                Dim EnteredFreeQty As Double = 0.0
                Dim EnteredQty As Double = 0.0
                Dim EnteredMrp As Double = 0.0
                Dim OrgMrp As Double = 0.0
                Dim Rate As Double = 0.0
                Dim Qty As Double = 0.0
                Dim GstPer As Double = 0.0
                Dim TaxAmount As Double
                Dim NetAmount As Double
                Dim TaxPer As Double
                Dim MrpTaxPer As Double
                Dim SaleTaxPer As Double
                Dim Roundoff As Integer
                Dim OrgTaxableAmount As Double
                Dim TotalTaxAmount As Double
                Dim CalculatedTaxAmount As Double = 0.0
                Dim Cess As Double
                Dim CessAmount As Double
                Dim FreeQtyTaxRequired As String

                hidslno = hidslno + 1
                objBatchListWithOtherCharges.Slno = hidslno

                ' CBool accepts only boolean text such as "True" or a number. Any other value
                ' throws and abandons the whole reset via the Catch.
                objBatchListWithOtherCharges.IsBSaved = CBool(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidBSaved"), HtmlControls.HtmlInputHidden).Value)
                objBatchListWithOtherCharges.QtyEdit = CBool(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidQtyEdit"), HtmlControls.HtmlInputHidden).Value)

                objBatchListWithOtherCharges.BatchNo = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidBatchNo"), HtmlControls.HtmlInputHidden).Value
                objBatchListWithOtherCharges.PoQtyUnit = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("HidTempPoQtyUnit"), HtmlControls.HtmlInputHidden).Value

                ' Blank hidden quantities become a formatted zero. Non-blank ones are reformatted
                ' to hidTotalDecimal places without digit grouping, so the later Val calls are not
                ' stopped by a thousands separator.
                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidTempPOQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.PoQty = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidTempPOQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.PoQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                objBatchListWithOtherCharges.PoFreeQtyUnit = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("HidTempPoFreeQtyUnit"), HtmlControls.HtmlInputHidden).Value
                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("HidTempPoFreeQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.PoFreeQty = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("HidTempPoFreeQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.PoFreeQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("HidActualQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.ActualQty = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("HidActualQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.ActualQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("HidActualFreeQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.ActualFreeQty = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("HidActualFreeQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.ActualFreeQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                ' Offer items get zero tax here and keep zero percentages below. The value set in
                ' either branch is replaced when TaxAmt is recomputed after the tax calculation.
                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("chkofferitem"), CheckBox).Checked Then
                    objBatchListWithOtherCharges.offeritem = True
                    objBatchListWithOtherCharges.TaxAmt = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.offeritem = False
                    If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidTaxAmt"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        objBatchListWithOtherCharges.TaxAmt = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidTaxAmt"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objBatchListWithOtherCharges.TaxAmt = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                End If

                ' These fields are copied as raw strings, with no formatting or checks.
                objBatchListWithOtherCharges.ItcFlag = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidItcFlag"), HtmlControls.HtmlInputHidden).Value
                objBatchListWithOtherCharges.ItcSlno = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidItcSlno"), HtmlControls.HtmlInputHidden).Value
                objBatchListWithOtherCharges.PdcType = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidPdcType"), HtmlControls.HtmlInputHidden).Value
                objBatchListWithOtherCharges.BatchRequired = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidBatchRequired"), HtmlControls.HtmlInputHidden).Value
                objBatchListWithOtherCharges.ExpDate = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidExpDate"), HtmlControls.HtmlInputHidden).Value
                objBatchListWithOtherCharges.QtyUnit = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidQtyUnit"), HtmlControls.HtmlInputHidden).Value

                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.Qty = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.Qty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                objBatchListWithOtherCharges.FreeQtyUnit = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidFreeQtyUnit"), HtmlControls.HtmlInputHidden).Value

                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidFreeQty"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.FreeQty = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidFreeQty"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.FreeQty = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                ' Rate, OrgMRP and MRP are formatted to hidAmtDecimal places, whereas quantities,
                ' discounts and tax use hidTotalDecimal.
                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidRate"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.Rate = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidRate"), HtmlControls.HtmlInputHidden).Value, hidAmtDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.Rate = FormatNumber(0, hidAmtDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                ' Purchase, sale and MRP tax percentages come from the footer hidden fields, so
                ' each batch row receives the same three values.
                objBatchListWithOtherCharges.PurTaxPer = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPurTaxPer"), HtmlControls.HtmlInputHidden).Value)
                objBatchListWithOtherCharges.SaleTaxPer = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFSaleTaxPer"), HtmlControls.HtmlInputHidden).Value)
                objBatchListWithOtherCharges.MrpTaxPer = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFMrpTaxPer"), HtmlControls.HtmlInputHidden).Value)
                objBatchListWithOtherCharges.TAlias = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFAlias"), HtmlControls.HtmlInputHidden).Value)
                objBatchListWithOtherCharges.TaxRequired = FFreeQtyTaxRequired
                ' The posted AmtSaleTax is only a placeholder. It is replaced by the tax-exclusive
                ' MRP computed below.
                objBatchListWithOtherCharges.AmtSaleTax = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidAmtSaleTax"), HtmlControls.HtmlInputHidden).Value

                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidDisPer"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.DisPer = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidDisPer"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.DisPer = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidDisAmt"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.DisAmt = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidDisAmt"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.DisAmt = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidOrgMRP"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.OrgMRP = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidOrgMRP"), HtmlControls.HtmlInputHidden).Value, hidAmtDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.OrgMRP = FormatNumber(0, hidAmtDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidMRP"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.MRP = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidMRP"), HtmlControls.HtmlInputHidden).Value, hidAmtDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.MRP = FormatNumber(0, hidAmtDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                '/...To avoid Null Conversion Error
                EnteredQty = Val(objBatchListWithOtherCharges.Qty)
                ' Val returns 0 for blank or non-numeric text and stops at the first character it
                ' cannot read. A value such as "12abc" therefore gives 12.
                Rate = Val(objBatchListWithOtherCharges.Rate)
                EnteredMrp = Val(objBatchListWithOtherCharges.MRP)
                OrgMrp = Val(objBatchListWithOtherCharges.OrgMRP)
                EnteredFreeQty = Val(objBatchListWithOtherCharges.FreeQty)
                DiscountAmount = Val(objBatchListWithOtherCharges.DisAmt)


                MrpTaxPer = 0.0
                SaleTaxPer = 0.0
                TaxPer = 0.0

                ' Percentages stay 0 for offer items, which keeps both tax branches below from
                ' producing any tax for them.
                If Not objBatchListWithOtherCharges.offeritem Then
                    MrpTaxPer = Val(objBatchListWithOtherCharges.MrpTaxPer)
                    SaleTaxPer = Val(objBatchListWithOtherCharges.SaleTaxPer)
                    TaxPer = Val(objBatchListWithOtherCharges.PurTaxPer)
                End If
                ' Cess comes from a page-level hidden field and applies to every row.
                Cess = Val(hidCess.Value)
                CessAmount = 0

                ' The effective GST rate adds cess as a percentage of the sale tax. For example,
                ' SaleTaxPer 12 and Cess 5 give 12 × 5 / 100 = 0.6, rounded to 2 places, so GstPer
                ' is 12.6.
                If Cess > 0 Then
                    GstPer = Math.Round((SaleTaxPer * Cess / 100), 2)
                    GstPer = GstPer + SaleTaxPer
                Else
                    GstPer = SaleTaxPer
                End If


                ' Strips the GST from the original MRP. With OrgMrp 112 and GstPer 12 this gives
                ' 112 / 112 × 100 = 100; with GstPer 12.6 it gives about 99.4671, shown as 99.47
                ' at 2 places. A GstPer of -100 would divide by zero.
                OrgTaxableAmount = (OrgMrp) / (100 + GstPer) * 100

                ' Uses 2 decimals unless hidAmtDecimal holds a positive number. Both AmtSaleTax
                ' and the displayed MRP then take the tax-exclusive value, while OrgMRP keeps the
                ' original.
                Roundoff = 2
                If Val(hidAmtDecimal.Value) > 0 Then Roundoff = Val(hidAmtDecimal.Value)
                objBatchListWithOtherCharges.AmtSaleTax = FormatNumber(OrgTaxableAmount, Roundoff, TriState.UseDefault, TriState.UseDefault, TriState.False)
                objBatchListWithOtherCharges.MRP = FormatNumber(OrgTaxableAmount, Roundoff, TriState.UseDefault, TriState.UseDefault, TriState.False)


                TaxAmount = 0
                TotalTaxAmount = 0
                ' The row's own flag decides which quantities are taxed. "Y" taxes paid plus free
                ' quantity, "N" paid only, and "F" free only. Any other value leaves TaxableAmount
                ' at 0.
                FreeQtyTaxRequired = (CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidFreeQtyTaxRequired"), HtmlControls.HtmlInputHidden).Value)
                ' When an MRP tax percentage exists, tax is charged on original MRP times
                ' quantity, with no discount deducted. For example, OrgMrp 20, quantity 5, free 1,
                ' flag "Y" and MrpTaxPer 5 give 20 × 6 × 0.05 = 6.
                If MrpTaxPer > 0 AndAlso Not CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("chkofferitem"), CheckBox).Checked Then
                    If (FreeQtyTaxRequired) = "Y" Then
                        TaxableAmount = (OrgMrp * (EnteredQty + EnteredFreeQty))
                    ElseIf (FreeQtyTaxRequired) = "N" Then
                        TaxableAmount = (OrgMrp * EnteredQty)
                    ElseIf (FreeQtyTaxRequired) = "F" Then
                        TaxableAmount = (OrgMrp * EnteredFreeQty)
                    End If
                    CalculatedTaxAmount = Math.Round((TaxableAmount * MrpTaxPer * 0.01), Convert.ToInt16(Val(hidTotalDecimal.Value)))
                    ' TaxAmount holds the percentage applied, not money. It is later used as the
                    ' tax percent that gets split into CGST and SGST.
                    TaxAmount = MrpTaxPer
                ElseIf Not CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("chkofferitem"), CheckBox).Checked Then
                    If (FreeQtyTaxRequired = "Y") Then
                        TaxableAmount = (Rate * (EnteredQty + EnteredFreeQty))
                    ElseIf (FreeQtyTaxRequired = "N") Then
                        TaxableAmount = (Rate * EnteredQty)
                    ElseIf (FreeQtyTaxRequired = "F") Then
                        TaxableAmount = (Rate * EnteredFreeQty)
                    End If

                    CalculatedTaxAmount = Math.Round(((TaxableAmount - DiscountAmount) * TaxPer * 0.01), Convert.ToInt16(Val(hidTotalDecimal.Value)))

                    TaxAmount = TaxPer
                End If
                If hidGST.Value = "Y" Then
                    ' When GST applies, a tax amount with an odd count of smallest units gets one
                    ' more unit, making the count even so it halves exactly at that precision.
                    ' Example with 2 decimals: 45.61 is 4561 units, which is odd, so it becomes
                    ' 45.62 and halves to 22.81. The product is rounded to a whole count first,
                    ' since a Double such as 72.6 x 100 lands just off 7260.
                    If (Math.Round(CalculatedTaxAmount * (Math.Pow(10, Val(hidTotalDecimal.Value)))) Mod 2) <> 0 Then
                        CalculatedTaxAmount = CalculatedTaxAmount + (1 / (Math.Pow(10, Val(hidTotalDecimal.Value))))
                    End If
                End If


                ' Cess is levied on the tax amount, not on the goods value. With tax 6.6 and Cess
                ' 5 the cess is 0.33.
                If chkCess.Checked = True Then
                    CessAmount = (CalculatedTaxAmount * Cess * 0.01)
                End If

                ' Adds this row's cess to the label's current value. The label is not cleared in
                ' this method, so it accumulates across rows and across repeated clicks unless
                ' cleared elsewhere.
                LBLcess.Text = (FormatNumber((Val(LBLcess.Text) + CessAmount), Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False))


                ' Stored tax includes cess. Passing TriState.False for the leading digit makes
                ' values below 1 print without a leading zero, e.g. ".33". Val and CDbl still read
                ' these.
                objBatchListWithOtherCharges.TaxAmt = (FormatNumber(((CalculatedTaxAmount) + CessAmount), Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False))

                objBatchListWithOtherCharges.MRPqtyUnit = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidUnitMRP"), HtmlControls.HtmlInputHidden).Value

                ' The posted calculated value is read but then replaced by the freshly computed
                ' net amount.
                If CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidCalculatedValue"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    objBatchListWithOtherCharges.CalculatedValue = FormatNumber(CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidCalculatedValue"), HtmlControls.HtmlInputHidden).Value, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    objBatchListWithOtherCharges.CalculatedValue = FormatNumber(0, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If
                objBatchListWithOtherCharges.OtherChargesCalculated = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidOtherChargesCalculated"), HtmlControls.HtmlInputHidden).Value


                ' Net value charges only the paid quantity at the purchase rate, less the
                ' discount, plus tax without cess, plus the row's other charges. For example, 10 ×
                ' 5 − 5 + 6.6 + 2 = 53.6.
                NetAmount = (Rate * EnteredQty) - DiscountAmount + CalculatedTaxAmount + Val(objBatchListWithOtherCharges.OtherChargesCalculated)
                objBatchListWithOtherCharges.CalculatedValue = FormatNumber(NetAmount, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)

                ' The stock quantity and the per-row cess are carried onto the rebuilt row for
                ' later use.
                objBatchListWithOtherCharges.MedstockQty = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hdnmedstock"), HtmlControls.HtmlInputHidden).Value

                objBatchListWithOtherCharges.BatchCess = CessAmount

                'Added on 02Jun2022 for CGST and SGST accountability
                objBatchListWithOtherCharges.CGSTratio = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidCGSTratio"), HtmlControls.HtmlInputHidden).Value
                objBatchListWithOtherCharges.SGSTratio = CType(rptDisplayEnteredAddlnBatch.Items(i).FindControl("hidSGSTratio"), HtmlControls.HtmlInputHidden).Value
                Dim EnteredCgstRatio As Double = Val(objBatchListWithOtherCharges.CGSTratio)
                Dim EnteredSgstRatio As Double = Val(objBatchListWithOtherCharges.SGSTratio)
                'Ends here 02Jun2022 for CGST and SGST accountability

                'If the tax percent is greater than 0 then the CGST and SGST ratios need to be fetched from db and used.
                'Else, use the ratios entered by the user
                If TaxAmount > 0 Then
                    ' The ratios are looked up by the item code from the footer, the store counter
                    ' held in session and the supplier code. The same lookup therefore runs once
                    ' per row. Only the first returned row is used; with no rows, the posted
                    ' ratios stay.
                    Dim dtItemdata As New DataTable
                    Dim FitemCode As String
                    FitemCode = CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlControls.HtmlInputHidden).Value
                    dtItemdata = New PharmacyStoreBLL().GetItemisedDetailsForGRN(Trim(HttpContext.Current.Session("StoreCounter")), FitemCode, "ItCode", True, hidSupplierCode.Value)

                    If dtItemdata.Rows.Count > 0 Then
                        EnteredCgstRatio = dtItemdata.Rows(0)("ITN_CGSTPER")
                        EnteredSgstRatio = dtItemdata.Rows(0)("ITN_SGSTPER")
                        objBatchListWithOtherCharges.SGSTratio = EnteredSgstRatio
                        objBatchListWithOtherCharges.CGSTratio = EnteredCgstRatio
                    End If

                End If
                ' A missing ratio is filled as the complement to 100. For example, CGST 60 with
                ' SGST 0 becomes SGST 40, so the two always add to 100 after this step when either
                ' is positive.
                If EnteredCgstRatio > 0 AndAlso EnteredSgstRatio <= 0 Then
                    EnteredSgstRatio = 100 - EnteredCgstRatio
                    objBatchListWithOtherCharges.SGSTratio = EnteredSgstRatio
                ElseIf EnteredSgstRatio > 0 AndAlso EnteredCgstRatio <= 0 Then
                    EnteredCgstRatio = 100 - EnteredSgstRatio
                    objBatchListWithOtherCharges.CGSTratio = EnteredCgstRatio
                End If

                Dim CGSTper As Double = 0.0
                Dim SGSTper As Double = 0.0
                Dim CGSTrate As Double = 0.0
                Dim SGSTrate As Double = 0.0

                ' For inter-state supply, the whole percentage and the whole tax go on the CGST
                ' fields and SGST stays 0. Otherwise the split happens only when the percentage
                ' and both ratios are positive.
                If chkGstInterState.Checked Then
                    CGSTper = TaxAmount
                    CGSTrate = objBatchListWithOtherCharges.TaxAmt
                Else
                    If TaxAmount > 0 And EnteredCgstRatio > 0 And EnteredSgstRatio > 0 Then
                        ' SGST is taken as the remainder so the halves sum to the total. For
                        ' example, a 12 percent rate with ratio 50 gives 6 and 6, and TaxAmt 6.93
                        ' (6.6 + 0.33 cess) gives 3.465 and 3.465, each rounded to hidTotalDecimal
                        ' places. The cess is split along with the tax.
                        CGSTper = TaxAmount * EnteredCgstRatio * 0.01
                        SGSTper = TaxAmount - CGSTper

                        CGSTrate = CDbl(objBatchListWithOtherCharges.TaxAmt) * EnteredCgstRatio * 0.01
                        SGSTrate = CDbl(objBatchListWithOtherCharges.TaxAmt) - CGSTrate

                        CGSTrate = FormatNumber(CGSTrate, CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False)
                        SGSTrate = FormatNumber(SGSTrate, CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False)

                    End If
                End If

                'End Changes to implement CGST and SGST
                Dim IsStateGST As Boolean = False

                ' State GST applies when the supplier GST field is non-blank and lacks the
                ' edit-mode marker. If the marker is present, state GST applies only when the
                ' remaining text, trimmed and upper-cased, is "Y". A blank field never sets it.
                If Len(Trim(hidSupplierGSTtin.Value)) > 0 AndAlso Not hidSupplierGSTtin.Value.Contains("NotApplicableInEditMode") Then
                    IsStateGST = True
                ElseIf Len(Trim(hidSupplierGSTtin.Value)) > 0 AndAlso hidSupplierGSTtin.Value.Contains("NotApplicableInEditMode") Then
                    If UCase(Trim(hidSupplierGSTtin.Value).Replace("NotApplicableInEditMode", "")) = "Y" Then
                        IsStateGST = True
                    End If
                End If

                ' Without state GST but with GST enabled, all split values and the stored tax are
                ' zeroed. This happens after the cess label and net amount were set, so those
                ' still reflect the computed tax.
                If Not IsStateGST AndAlso hidGST.Value = "Y" Then
                    CGSTper = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    SGSTper = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    EnteredCgstRatio = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    EnteredSgstRatio = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    CGSTrate = FormatNumber(0, Val(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    SGSTrate = FormatNumber(0, Val(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    objBatchListWithOtherCharges.TaxAmt = (FormatNumber(0, Val(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False))
                End If

                objBatchListWithOtherCharges.CGSTper = CGSTper
                objBatchListWithOtherCharges.SGSTper = SGSTper
                objBatchListWithOtherCharges.CGSTrate = CGSTrate
                objBatchListWithOtherCharges.SGSTrate = SGSTrate

                ' Rebuilds this row's other charges from its nested repeater, copying code, name,
                ' alias and amount as raw strings and renumbering them from 1.
                rptDisplayEnteredBatchOtherChargesRepeater = rptDisplayEnteredAddlnBatch.Items(i).FindControl("rptItemOtherChargesInBatchRow")
                BatchListWithOtherChargesList = New List(Of ItemWiseOtherCharges)
                hidOtherChargesslno = 0
                For Each item As RepeaterItem In rptDisplayEnteredBatchOtherChargesRepeater.Items
                    hidOtherChargesslno = hidOtherChargesslno + 1
                    Dim objItemWiseOtherCharges As New ItemWiseOtherCharges
                    With objItemWiseOtherCharges
                        .Slno = hidOtherChargesslno
                        .ChargesCode = CType(item.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                        .ChargesName = CType(item.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                        .ChargesAlias = CType(item.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                        .Amount = CType(item.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value
                    End With
                    BatchListWithOtherChargesList.Add(objItemWiseOtherCharges)
                Next
                objBatchListWithOtherCharges.OtherChargesList = BatchListWithOtherChargesList
                slno = objBatchListWithOtherCharges.Slno
                BatchListWithOtherCharges.Add(objBatchListWithOtherCharges)

            Next
            rptDisplayEnteredAddlnBatch = Nothing

            ' Binding the rebuilt list replaces every row with the recomputed values and new
            ' serial numbers.
            rptDisplayEnteredBatch.DataSource = BatchListWithOtherCharges
            rptDisplayEnteredBatch.DataBind()

            ' Runs only after the rebind, once the new row values are in place.
            ShowUpdatedAmount()

            'Calls the Js on loading of enter entered batch control button click
            _genFun.RunScript(Me, "TotalAmtAfDel();", True)
            ' Returns focus to the add-batch button in the last control of rptGrnItems, so entry
            ' can continue after the reset.
            rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("BTNaddBatch").Focus()
            '--logic in Js file--

        Catch ex As Exception
            ' Logs the method name, exception message and request URL. The exception is not
            ' rethrown, so the user sees no error.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
