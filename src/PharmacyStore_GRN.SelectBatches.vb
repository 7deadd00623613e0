Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles confirmation of the batch popup for the item in the last row of rptGrnItems, here
    ''' called the entry row. Each popup row in rptPOPUPGrnBatches is checked in a fixed order:
    ''' batch number, expiry, quantities and their allowances, rate, MRP, selling price, discount,
    ''' purchase-order rate and selling price against cost. The first failure shows a warning
    ''' through _genFun.RunScript, focuses the field and leaves. Rows that pass have their edited
    ''' values copied into hidden fields and become a BatchListWithOtherCharges list, which is bound
    ''' back to the popup. The rebound rows are then read again into a formatted list, checked for
    ''' duplicate batch numbers, and shown in rptDisplayEnteredBatch before the popup closes and
    ''' item entry is unlocked.
    ''' </summary>
    Protected Sub BTNselectBatches_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BTNselectBatches.ServerClick
        ' Counter that becomes each row's Slno, so serial numbers run 1, 2, 3… in popup order. It
        ' is reset for the second pass. iSlno only mirrors the last Slno assigned.
        Dim i As Integer = 0
        Dim iSlno As Integer = 0
        ' Collects one entry per validated popup row. It is bound back to the popup after the loop
        ' and replaced by a fresh list for the second pass.
        Dim BatchList As New List(Of BatchListWithOtherCharges)
        ' JAlias holds the previous batch number during the duplicate scan at the end. jslno
        ' latches to True once a row has locked the page-level each-discount controls, so no later
        ' row in the same click can unlock them.
        Dim JAlias As String = ""
        Dim jslno As Boolean = False
        ' One pass per popup row. Any failed check ends the whole handler with Exit Sub, so
        ' nothing is rebound or displayed. Hidden fields already synced for earlier rows keep
        ' their new values only in this response's control tree.
        For j As Integer = 0 To rptPOPUPGrnBatches.Items.Count - 1
            ' Runs for every row before its checks, and again when batch or expiry validation
            ' fails.
            disableofferitem(j)
            Dim IName As String
            Dim rptgrp As System.Web.UI.Control = Nothing
            ' The item-level hidden fields (code, name, pack and strip quantities, batch flag,
            ' document number) are always read from the last child of rptGrnItems and its first
            ' control. The handler assumes that row exists and carries these controls.
            rptgrp = rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0)
            ' Or evaluates both operands, so both hidden fields must exist. A blank item code or a
            ' blank item name stops the click before any row is examined.
            If Len(Trim(CType(rptgrp.FindControl("hidFitemCode"), HtmlInputHidden).Value)) = 0 Or Len(Trim(CType(rptgrp.FindControl("hidFitemName"), HtmlInputHidden).Value)) = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Choose the item first');", True)
                Exit Sub
            End If
            ' IName holds the item code, not the name. It is passed to IsMrpLesserPurchaseAmt
            ' further down.
            IName = Trim(CType(rptgrp.FindControl("hidFitemCode"), HtmlInputHidden).Value)
            rptgrp = Nothing

            ' A blank batch number is rejected only when the entry row's hidFBatchRequired is "Y".
            ' Otherwise a row may go through with an empty batch number.
            If Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), HtmlInputText).Value)) = 0 Then
                If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFBatchRequired"), HtmlInputHidden).Value = "Y" Then
                    ' The script also calls callBatchInfo on the client along with the warning.
                    _genFun.RunScript(Me, "ShowError('Warning','Batch cannot be blank');callBatchInfo();", True)
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), HtmlInputText).Focus()
                    disableofferitem(j)
                    Exit Sub
                End If
            End If
            ' The expiry date is governed by the row-level hidBatchRequired flag, not the
            ' item-level one used for the batch number. An item can therefore demand one check
            ' without the other.
            If Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtexpdate"), HtmlInputText).Value)) = 0 Then
                If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchRequired"), HtmlInputHidden).Value = "Y" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Expiry date cannot be blank');", True)
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtexpdate"), HtmlInputText).Focus()
                    disableofferitem(j)
                    Exit Sub

                End If
            End If
            ' Records that a row came in with only a free quantity and had its quantity forced to
            ' zero.
            Dim qtynull As Boolean = False
            ' A row needs a nonzero quantity or a nonzero free quantity. Val reads non-numeric
            ' text as 0, so "abc" counts as missing. With qty blank and free qty 5 the row passes.
            ' With both blank or zero it is rejected.
            If Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value)) = 0 Or Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value) = 0 Then
                If Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value)) = 0 Or Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value) = 0 Then
                    _genFun.RunScript(Me, "ShowError('Warning','Either Quantity or Free Quantity required');", True)
                    ' Offer rows get focus on the free-quantity box, because that is the field
                    ' they are expected to fill. Other rows get focus on the quantity box.
                    If CType(rptPOPUPGrnBatches.Items(j).FindControl("chkofferitem"), CheckBox).Checked = True Then
                        CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Focus()
                    Else
                        CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Focus()
                    End If
                    Exit Sub
                Else
                    ' For a free-only row the quantity text becomes "0". Every later Val read, the
                    ' rate rule and hidQty then treat it as zero rather than blank.
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value = 0
                    qtynull = True
                End If
            End If
            '''''''''''''''''''''''''''''''''''''''''POQTY VALIDATION''''''''''''''''''''''''''''''''''''''''
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidPdcType"), HtmlInputHidden).Value = "G" Then
                Dim dQty As Double = 0
                Dim iQty As Double = 0
                ' dQty starts as the entered quantity in the unit chosen in ddlqtyunit.
                dQty = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value.Trim)
                iQty = 0
                ' Unit "B" divides by pack × strip, and "P" divides by strip. The division happens
                ' only when the quantity is an exact multiple. With pack 10 and strip 10, 200
                ' becomes 2 while 150 stays 150, because 150 Mod 100 is 50. If the divisor is 0,
                ' Mod yields NaN, the test fails and nothing is divided.
                If CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlqtyunit"), DropDownList).SelectedValue = "B" Then
                    ' The hidden strings are multiplied through implicit conversion. A blank or
                    ' non-numeric pack or strip value raises a conversion error instead of reading
                    ' as zero.
                    If dQty Mod (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value * CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value) = 0 Then
                        dQty = dQty / (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value * CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value)
                    End If
                ElseIf CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlqtyunit"), DropDownList).SelectedValue = "P" Then
                    If dQty Mod (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value) = 0 Then
                        dQty = dQty / (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value)
                    End If
                Else
                    iQty = dQty
                End If
                ' Whichever branch ran, the value compared is dQty after any conversion.
                iQty = dQty
                ' The allowance in hidTempPOQty goes through the same conversion rule using its
                ' own unit in HidTempPoQtyUnit. Both sides end up in the same unit only when both
                ' divide exactly.
                Dim dtempQty As Double = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim)
                Dim itempQty As Double = 0
                If CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value = "B" Then
                    If dtempQty Mod (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value * CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value) = 0 Then
                        dtempQty = dtempQty / (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value * CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value)
                    End If
                ElseIf CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value = "P" Then
                    If dtempQty Mod (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value) = 0 Then
                        dtempQty = dtempQty / (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value)
                    End If
                Else
                    itempQty = dtempQty
                End If
                ' As with the entered quantity, itempQty is the allowance after any conversion.
                itempQty = dtempQty

                ' Worked case: 200 entered in "B" with pack 10 and strip 10 gives 2, and an
                ' allowance of 3 in another unit stays 3. Since 2 ≤ 3 the row passes. An entry of
                ' 4 in that other unit would exceed 3 and be rejected.
                If iQty > itempQty Then
                    ' On excess, the quantity box is reset to the raw allowance, formatted to
                    ' hidTotalDecimal places. TriState.False means no digit grouping. The warning
                    ' is then shown and the handler stops.
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value = FormatNumber(Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim), CInt(hidTotalDecimal.Value), , , TriState.False)
                    _genFun.RunScript(Me, "ShowError('Warning','Qty cannot be greater than GRN qty');", True)
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Focus()
                    Exit Sub
                End If

                'FREEQTY VALIDATION
                Dim dFQty As Double = 0
                Dim dtempFQty As Double = 0
                Dim iFQty As Double = 0
                ' The free quantity follows the same conversion rule, using the unit in
                ' ddlfreeqtyunit.
                dFQty = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value.Trim)
                iFQty = 0
                ' Same divisibility rule as the quantity: "B" divides by pack × strip and "P" by
                ' strip, each only on an exact multiple.
                If CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlfreeqtyunit"), DropDownList).SelectedValue = "B" Then
                    If dFQty Mod (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value * CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value) = 0 Then
                        dFQty = dFQty / (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value * CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value)
                    End If
                ElseIf CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlfreeqtyunit"), DropDownList).SelectedValue = "P" Then
                    If dFQty Mod (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value) = 0 Then
                        dFQty = dFQty / (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value)
                    End If
                Else
                    iFQty = dFQty
                End If
                ' iFQty is the entered free quantity after any conversion.
                iFQty = dFQty

                ' The free allowance comes from HidTempPoFreeQty and is converted by its own unit,
                ' HidTempPoFreeQtyUnit.
                dtempFQty = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim)
                Dim itempFQty As Double = 0
                If CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value = "B" Then
                    If dtempFQty Mod (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value * CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value) = 0 Then
                        dtempFQty = dtempFQty / (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFPackQty"), HtmlInputHidden).Value * CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value)
                    End If
                ElseIf CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value = "P" Then
                    If dtempFQty Mod (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value) = 0 Then
                        dtempFQty = dtempFQty / (CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFStripQty"), HtmlInputHidden).Value)
                    End If
                Else
                    itempFQty = dtempFQty
                End If
                ' itempFQty is the free allowance after any conversion.
                itempFQty = dtempFQty

                ' A free quantity above its allowance is rejected independently of the quantity
                ' check above. A row can pass one and fail the other.
                If iFQty > itempFQty Then

                    _genFun.RunScript(Me, "ShowError('Warning','Free qty cannot be greater than GRN free qty');", True)
                    ' The free-quantity box is reset to the raw allowance, formatted to
                    ' hidTotalDecimal places, before the user is sent back to it.
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value = FormatNumber(Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim), CInt(hidTotalDecimal.Value), , , TriState.False)
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Focus()
                    Exit Sub
                End If
            End If
            ' Rate rules apply only when the rate is blank or zero. Such a rate is then rejected
            ' in two cases: a free-only row whose purchase tax is above zero and whose
            ' hidFreeQtyTaxRequired is "Y", or any row with a positive quantity. A free-only row
            ' without that tax requirement may keep a zero rate.
            If (Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Value)) = 0 Or Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Value) = 0) Then
                If (Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value)) > 0 And Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value) > 0) And (Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value)) = 0 Or Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value) = 0) And CDbl(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidPurTaxPer"), HtmlInputHidden).Value) > 0 And CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value = "Y" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Rate cannot be blank or zero');", True)
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Focus()
                    Exit Sub
                End If
                ' Any positive quantity needs a positive rate, whatever the tax settings.
                If (Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value)) > 0 And Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value) > 0) Then
                    _genFun.RunScript(Me, "ShowError('Warning','Rate cannot be blank or zero');", True)
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Focus()
                    Exit Sub
                End If
            End If
            ' Both the original MRP (txtorgMRP) and the selling price (txtmrp) must be present and
            ' nonzero. Each is checked separately, with its own message.
            If Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtorgMRP"), HtmlInputText).Value)) = 0 Or Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtorgMRP"), HtmlInputText).Value) = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','MRP cannot be blank or zero');", True)
                CType(rptPOPUPGrnBatches.Items(j).FindControl("txtorgMRP"), HtmlInputText).Focus()
                Exit Sub
            End If
            If Len(Trim(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtmrp"), HtmlInputText).Value)) = 0 Or Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtmrp"), HtmlInputText).Value) = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Selling price cannot be blank or zero');", True)
                CType(rptPOPUPGrnBatches.Items(j).FindControl("txtmrp"), HtmlInputText).Focus()
                Exit Sub
            End If

            ' Only a non-blank discount percentage is checked. Assigning the text to a Double
            ' converts it implicitly, so non-numeric text raises an error rather than reading as 0
            ' the way Val would. A value above 100 is rejected, and exactly 100 passes.
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("txtDisPer"), HtmlInputText).Value.Trim.Length > 0 Then
                Dim itemDiscountPer As Double = CType(rptPOPUPGrnBatches.Items(j).FindControl("txtDisPer"), HtmlInputText).Value
                If itemDiscountPer > 100 Then
                    _genFun.RunScript(Me, "ShowError('Warning','Discount Percentage Cannot be greater than 100');", False)
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtDisPer"), HtmlInputText).Focus()
                    Exit Sub
                End If
            End If


            ' The row's discount amount is compared with the page-level gross in txtOrginalAmount.
            Dim dDisAmt As Double = 0
            dDisAmt = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisAmt"), HtmlInputText).Value)
            ' If the gross is empty or not positive, it is filled from this row's rate × quantity.
            ' Rate 12.5 and qty 8 give 100, so a discount of 120 is refused. Because the field is
            ' page-level, once it holds a value it is reused for later rows in the same click.
            If Val(txtOrginalAmount.Value) <= 0 Then
                txtOrginalAmount.Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Value) * Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value)
            End If

            ' The Double discount goes through Decimal.Parse and back to Double before the numeric
            ' comparison with the gross.
            If Convert.ToDouble(Decimal.Parse(dDisAmt)) > Val(txtOrginalAmount.Value) Then
                _genFun.RunScript(Me, "ShowError('Warning','Discount amount cannot be greater than gross amount');", True)
                CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisAmt"), HtmlInputText).Focus()
                Exit Sub
            End If

            ' The purchase-order rate ceiling is skipped when the rights table in
            ' ViewState("Rights") has a row with CMENU_UNIQUEID 'ALLOWPOAMOUNTHIGHGRN'. That table
            ' must already be in ViewState, since Select is called on it directly.
            If CType(ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOWPOAMOUNTHIGHGRN'").Count() = 0 Then
                ' The ceiling applies only to rows whose hidPdcType is "P".
                If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidPdcType"), HtmlInputHidden).Value = "P" Then
                    ' Fetches details for the document number in the entry row's hidFDocNo with
                    ' mode "S". This makes one call per "P" row per click.
                    Dim dtpoItem As DataTable = New PharmacyStoreBLL().GetSelectPOdetails("" + CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFDocNo"), HtmlInputHidden).Value.Trim() + "", "S")
                    If dtpoItem.Rows.Count > 0 Then
                        Dim dtCheck As DataTable = New DataTable
                        ' Single quotes in the item code are doubled, so the code remains a valid
                        ' string literal inside the DataTable filter expression.
                        Dim itemCodeFilter As String = "IT_CODE='" + CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value.Trim().Replace("'", "''") + "'"
                        If dtpoItem.Select(itemCodeFilter).Length > 0 Then
                            ' Only the first matching row's PDN_RATE is used as the ceiling. With
                            ' a ceiling of 50, a rate of 52 is refused and 50 passes.
                            dtCheck = dtpoItem.Select(itemCodeFilter).CopyToDataTable()
                            If dtCheck.Rows.Count > 0 Then
                                ' Appending "" turns a DBNull PDN_RATE into an empty string, which
                                ' Val reads as 0. With no stored rate, any positive entered rate
                                ' is therefore above the ceiling.
                                If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Value) > Val(dtCheck.Rows(0).Item("PDN_RATE") & "") Then
                                    _genFun.RunScript(Me, "ShowError('Warning','Rate cannot be greater than purchase order rate');", True)
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Focus()
                                    Exit Sub
                                End If
                            End If
                        End If

                    End If
                End If

            End If

            ' mrp and rate are parsed once here for the selling-price comparison below.
            Dim mrp As Double
            mrp = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtmrp"), HtmlInputText).Value.Trim)

            Dim rate As Double
            rate = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Value.Trim)


            Dim itemAlias As String = ""

            ' The entry row's alias, together with the session's StoreCounter, selects the
            ' item-wise settings row.
            itemAlias = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFItemAlias"), HtmlInputHidden).Value.Trim())
            Dim dtItemWisedtls As New DataTable()
            ' Defaults to "N". The flag stays "N" when no settings row comes back or the column is
            ' DBNull.
            Dim ItcMrpLessThanStkVal As String = "N"
            dtItemWisedtls = New PharmacyStoreBLL().GetItemisedDetailsForGRN(Trim(HttpContext.Current.Session("StoreCounter")), itemAlias, "Code", True, "")
            If dtItemWisedtls.Rows.Count > 0 Then
                If Not IsDBNull(dtItemWisedtls.Rows(0).Item("ITC_MRPLESS_STOCKVAL")) Then

                    ' The value is upper-cased and trimmed. Any value other than "N" turns off the
                    ' selling-price-versus-cost check below.
                    ItcMrpLessThanStkVal = Trim(UCase(dtItemWisedtls.Rows(0).Item("ITC_MRPLESS_STOCKVAL").ToString()))


                End If
            End If

            Dim MRPlesserthanPurchaseAmt As String
            ' The comparison runs only when both selling price and rate are above zero and the
            ' flag is "N". Otherwise the row passes this stage untouched.
            If Decimal.Parse(mrp) > 0 AndAlso Decimal.Parse(rate) > 0 AndAlso ItcMrpLessThanStkVal = "N" Then

                Dim SaleUnit As String = CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlqtyunit"), DropDownList).SelectedValue
                Dim unitMRP As String = CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlmrpqtyunit"), DropDownList).SelectedValue
                Dim Rateqty As Double
                Dim CalValue As Double
                Dim OtherChrges As Double

                Dim SaleTax As Double
                Dim Cessper As Double


                ' The inputs to the comparison are: the quantity, the row's calculated value, its
                ' already computed other charges, its sale-tax percent, and the page-level cess in
                ' hidCess.
                Rateqty = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value.Trim())
                CalValue = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtcalvalue"), HtmlInputText).Value.Trim())
                OtherChrges = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value)
                SaleTax = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value)
                Cessper = Val(hidCess.Value)


                Dim FreeQty As Double = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value.Trim)
                ' The tax carried by free goods at the purchase rate. Free qty 10, rate 5 and sale
                ' tax 12 give 10 × 5 × 0.12 = 6.
                Dim FreeQtymrp = (FreeQty * rate * (SaleTax / 100))

                MRPlesserthanPurchaseAmt = ""

                ' Runs only when the row has no discount amount. A discounted row leaves the
                ' result "" and is never refused here. The cost passed is the calculated value
                ' less other charges and free-goods tax: 500 − 20 − 6 = 474.
                If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisAmt"), HtmlInputText).Value) = 0 Then
                    MRPlesserthanPurchaseAmt = IsMrpLesserPurchaseAmt(IName, Rateqty, (CalValue - OtherChrges) - FreeQtymrp, Decimal.Parse(mrp), SaleUnit, unitMRP, SaleTax, Cessper)
                End If
                ' A result of "Y" means the selling price does not cover the cost. The script also
                ' reopens the batch info and runs disableqtyforofferitem before focus returns to
                ' the selling price.
                If (MRPlesserthanPurchaseAmt = "Y") Then
                    _genFun.RunScript(Me, "ShowError('Warning','Selling price should be greater than Purchase Rate');callBatchInfo();disableqtyforofferitem();", True)
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtmrp"), HtmlInputText).Focus()
                    Exit Sub
                End If

                ' The button loses its disabled attribute only after this comparison has run and
                ' passed, not when the comparison was skipped.
                BTNselectBatches.Attributes.Remove("disabled")

            End If

            ' Each edited field is copied into its hidden twin when they differ, because BatchRow
            ' below reads only the hidden fields. Without this sync, the list would carry values
            ' from before the edit.
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchNo"), HtmlInputHidden).Value <> CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), HtmlInputText).Value Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchNo"), HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), HtmlInputText).Value
            End If
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidExpDate"), HtmlInputHidden).Value <> CType(rptPOPUPGrnBatches.Items(j).FindControl("txtexpdate"), HtmlInputText).Value Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidExpDate"), HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("txtexpdate"), HtmlInputText).Value
            End If
            ' Unit fields are compared as text, so any change in the dropdown selection is copied.
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyUnit"), HtmlInputHidden).Value <> CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlqtyunit"), DropDownList).SelectedValue Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyUnit"), HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlqtyunit"), DropDownList).SelectedValue
            End If
            ' Numeric pairs are compared through Val, so "5" and "5.00" count as equal and the
            ' hidden text stays as it was. When they differ, the hidden field receives the Val
            ' result without formatting.
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQty"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQty"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtqty"), HtmlInputText).Value.Trim)
                ' A change in quantity or free quantity sets hidQtyEdit to the text of True.
                ' Nothing here sets it back, so the mark survives into QtyEdit and through the
                ' rebind.
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyEdit"), HtmlInputHidden).Value = True
            End If
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value <> CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlfreeqtyunit"), DropDownList).SelectedValue Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlfreeqtyunit"), DropDownList).SelectedValue
            End If
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQty"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtfreeqty"), HtmlInputText).Value.Trim)
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyEdit"), HtmlInputHidden).Value = True
            End If

            ' Rate, tax amount, discount, MRP and GST rates below follow the same
            ' compare-then-copy rule through Val.
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidRate"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidRate"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtrate"), HtmlInputText).Value.Trim)
            End If
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txttaxamt"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTaxAmt"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txttaxamt"), HtmlInputText).Value.Trim)
            End If
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtDisPer"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisPer"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtDisPer"), HtmlInputText).Value.Trim)
            End If
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtDisAmt"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisAmt"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtDisAmt"), HtmlInputText).Value.Trim)
            End If
            ' Locks the page-level each-discount controls when this row has its own discount and
            ' neither page-level value is set, then latches jslno. A later row can then no longer
            ' unlock them. Example: row 1 has discount 5 with page values 0/0, so the controls
            ' lock; row 2 without a discount leaves them locked.
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisAmt"), HtmlInputHidden).Value) > 0 AndAlso (Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0) Then
                If Not jslno Then
                    txtEachDisPer.Disabled = True
                    txtEachDisAmt.Disabled = True
                    BTNeachDiscountApply.Disabled = True
                    jslno = True
                End If
            ElseIf Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisAmt"), HtmlInputHidden).Value) > 0 AndAlso (Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0) Then
                If Not jslno Then
                    txtEachDisPer.Disabled = False
                    txtEachDisAmt.Disabled = False
                    BTNeachDiscountApply.Disabled = False
                End If
            ElseIf Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                If Not jslno Then
                    txtEachDisPer.Disabled = False
                    txtEachDisAmt.Disabled = False
                    BTNeachDiscountApply.Disabled = False
                End If
            End If

            ' Original MRP, selling price, MRP unit, calculated value and the two GST rates are
            ' synced the same way before the row is built.
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtorgmrp"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidOrgMRP"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtorgmrp"), HtmlInputText).Value.Trim)
            End If
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidMRP"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtmrp"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidMRP"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtmrp"), HtmlInputText).Value.Trim)
            End If
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidUnitMRP"), HtmlInputHidden).Value <> CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlmrpqtyunit"), DropDownList).SelectedValue Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidUnitMRP"), HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlmrpqtyunit"), DropDownList).SelectedValue
            End If
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtcalvalue"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCalculatedValue"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtcalvalue"), HtmlInputText).Value.Trim)
            End If
            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCGSTrate"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtCGSTrate"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCGSTrate"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtCGSTrate"), HtmlInputText).Value.Trim)
            End If

            If Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSGSTrate"), HtmlInputHidden).Value.Trim) <> Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtSGSTrate"), HtmlInputText).Value.Trim) Then
                CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSGSTrate"), HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("txtSGSTrate"), HtmlInputText).Value.Trim)
            End If

            ' The row is assembled from the synced hidden fields. Quantities are formatted to
            ' hidTotalDecimal places and money values to hidAmtDecimal places.
            Dim BatchRow As BatchListWithOtherCharges = New BatchListWithOtherCharges
            i = i + 1
            BatchRow.Slno = i
            BatchRow.IsBSaved = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBSaved"), HtmlInputHidden).Value
            BatchRow.QtyEdit = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyEdit"), HtmlInputHidden).Value
            BatchRow.BatchNo = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchNo"), HtmlInputHidden).Value
            BatchRow.PoQtyUnit = CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value
            ' A blank quantity field is replaced by a formatted zero, so FormatNumber never
            ' receives empty text from these fields.
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow.PoQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If

            BatchRow.PoFreeQtyUnit = CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow.PoFreeQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow.ActualQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("HidActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            If CType(rptPOPUPGrnBatches.Items(j).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow.ActualFreeQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            ' Offer status travels as a Boolean taken from the row's checkbox.
            If (CType(rptPOPUPGrnBatches.Items(j).FindControl("chkofferitem"), CheckBox).Checked = True) Then
                BatchRow.offeritem = True
            Else
                BatchRow.offeritem = False
            End If
            BatchRow.ItcFlag = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidItcFlag"), HtmlInputHidden).Value
            BatchRow.ItcSlno = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidItcSlno"), HtmlInputHidden).Value
            BatchRow.PdcType = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidPdcType"), HtmlInputHidden).Value

            BatchRow.BatchRequired = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchRequired"), HtmlInputHidden).Value
            BatchRow.ExpDate = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidExpDate"), HtmlInputHidden).Value
            BatchRow.QtyUnit = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyUnit"), HtmlInputHidden).Value
            ' Quantity is formatted here, while free quantity is copied as raw text. The second
            ' pass formats both.
            BatchRow.Qty = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            BatchRow.FreeQtyUnit = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
            BatchRow.FreeQty = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQty"), HtmlInputHidden).Value
            BatchRow.Rate = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidRate"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
            ' Val is used here for the number of decimal places, where the other fields use CInt.
            ' For integer text both give the same count.
            BatchRow.TaxAmt = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTaxAmt"), HtmlInputHidden).Value, Val(hidTotalDecimal.Value), , , TriState.False)
            BatchRow.PurTaxPer = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
            BatchRow.SaleTaxPer = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
            BatchRow.MrpTaxPer = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
            BatchRow.TAlias = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidAlias"), HtmlInputHidden).Value
            BatchRow.TaxRequired = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
            BatchRow.AmtSaleTax = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value
            BatchRow.DisPer = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisPer"), HtmlInputHidden).Value
            BatchRow.DisAmt = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisAmt"), HtmlInputHidden).Value


            ' Repeats the each-discount locking using BatchRow.DisAmt. That value was just copied
            ' from the synced hidDisAmt, so it reaches the same outcome as the earlier block for
            ' this row.
            If Val(BatchRow.DisAmt) > 0 AndAlso (Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0) Then
                If Not jslno Then
                    txtEachDisPer.Disabled = True
                    txtEachDisAmt.Disabled = True
                    BTNeachDiscountApply.Disabled = True
                    jslno = True
                End If
            ElseIf Val(BatchRow.DisAmt) > 0 AndAlso (Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0) Then
                If Not jslno Then
                    txtEachDisPer.Disabled = False
                    txtEachDisAmt.Disabled = False
                    BTNeachDiscountApply.Disabled = False
                End If
            ElseIf Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                If Not jslno Then
                    txtEachDisPer.Disabled = False
                    txtEachDisAmt.Disabled = False
                    BTNeachDiscountApply.Disabled = False
                End If
            End If

            BatchRow.OrgMRP = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
            BatchRow.MRP = FormatNumber(CType(rptPOPUPGrnBatches.Items(j).FindControl("hidMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
            BatchRow.MRPqtyUnit = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidUnitMRP"), HtmlInputHidden).Value
            BatchRow.CalculatedValue = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCalculatedValue"), HtmlInputHidden).Value
            BatchRow.OtherChargesCalculated = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value
            BatchRow.MedstockQty = CType(rptPOPUPGrnBatches.Items(j).FindControl("hdnmedstock"), HtmlInputHidden).Value
            BatchRow.BatchCess = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchCess"), HtmlInputHidden).Value

            BatchRow.CGSTratio = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCGSTratio"), HtmlInputHidden).Value
            BatchRow.SGSTratio = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSGSTratio"), HtmlInputHidden).Value
            BatchRow.CGSTper = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCGSTper"), HtmlInputHidden).Value
            BatchRow.SGSTper = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSGSTper"), HtmlInputHidden).Value
            BatchRow.CGSTrate = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCGSTrate"), HtmlInputHidden).Value
            BatchRow.SGSTrate = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSGSTrate"), HtmlInputHidden).Value

            ' Val reads a blank cess percentage as 0.
            BatchRow.MCN_CESSPER = Val(DirectCast(rptPOPUPGrnBatches.Items(j).FindControl("hiItemCessPer"), HtmlInputHidden).Value)

            ' Copies the row's nested other-charges repeater into a list. Each charge gets a Slno
            ' starting at 1 within its own batch row.
            Dim rptotherchrgs As Repeater = DirectCast(rptPOPUPGrnBatches.Items(j).FindControl("rptotherchargesitemwise"), Repeater)
            Dim otherchargesList As New List(Of ItemWiseOtherCharges)
            Dim itemslno As Integer = 0
            Dim othrchrg As ItemWiseOtherCharges
            For Each otherchargesItem As RepeaterItem In rptotherchrgs.Items
                itemslno = itemslno + 1
                othrchrg = New ItemWiseOtherCharges
                With othrchrg
                    .Slno = itemslno
                    .ChargesCode = DirectCast(otherchargesItem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                    .ChargesName = DirectCast(otherchargesItem.FindControl("hidChargesName"), HtmlInputHidden).Value
                    .ChargesAlias = DirectCast(otherchargesItem.FindControl("hidAlias"), HtmlInputHidden).Value
                    .Amount = DirectCast(otherchargesItem.FindControl("hidAmount"), HtmlInputHidden).Value
                End With
                otherchargesList.Add(othrchrg)
            Next
            BatchRow.OtherChargesList = otherchargesList
            iSlno = CInt(BatchRow.Slno)
            BatchList.Add(BatchRow)
        Next
        ' Rebinding rebuilds every popup row from BatchList. The second loop therefore reads the
        ' values as the row template renders them, not as they were typed.
        rptPOPUPGrnBatches.DataSource = BatchList
        rptPOPUPGrnBatches.DataBind()


        ' Second pass over the rebound rows. It produces the list that is finally displayed, with
        ' a blank-to-zero guard on each numeric field. Example: with hidTotalDecimal "3", a
        ' quantity of 12.5 becomes "12.500".
        BatchList = New List(Of BatchListWithOtherCharges)
        i = 0
        For b As Integer = 0 To rptPOPUPGrnBatches.Items.Count - 1
            Dim BatchRow1 As BatchListWithOtherCharges = New BatchListWithOtherCharges
            i = i + 1
            BatchRow1.Slno = i
            BatchRow1.IsBSaved = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidBSaved"), HtmlInputHidden).Value
            BatchRow1.QtyEdit = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidQtyEdit"), HtmlInputHidden).Value
            BatchRow1.BatchNo = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidBatchNo"), HtmlInputHidden).Value
            BatchRow1.PoQtyUnit = CType(rptPOPUPGrnBatches.Items(b).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.PoQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If

            BatchRow1.PoFreeQtyUnit = CType(rptPOPUPGrnBatches.Items(b).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.PoFreeQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.ActualQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("HidActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.ActualFreeQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            ' Offer rows always carry a tax amount of zero here, whatever hidTaxAmt holds.
            If (CType(rptPOPUPGrnBatches.Items(b).FindControl("chkofferitem"), CheckBox).Checked = True) Then
                BatchRow1.offeritem = True
                BatchRow1.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.offeritem = False

                If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                    BatchRow1.TaxAmt = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    BatchRow1.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If
            End If

            BatchRow1.ItcFlag = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidItcFlag"), HtmlInputHidden).Value
            BatchRow1.ItcSlno = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidItcSlno"), HtmlInputHidden).Value
            BatchRow1.PdcType = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidPdcType"), HtmlInputHidden).Value
            BatchRow1.BatchRequired = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidBatchRequired"), HtmlInputHidden).Value

            BatchRow1.ExpDate = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidExpDate"), HtmlInputHidden).Value

            BatchRow1.QtyUnit = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidQtyUnit"), HtmlInputHidden).Value
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.Qty = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            BatchRow1.FreeQtyUnit = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.FreeQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.Rate = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidRate"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
            Else
                BatchRow1.Rate = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
            End If

            BatchRow1.PurTaxPer = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
            BatchRow1.SaleTaxPer = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
            BatchRow1.MrpTaxPer = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
            BatchRow1.TAlias = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidAlias"), HtmlInputHidden).Value
            BatchRow1.TaxRequired = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
            BatchRow1.AmtSaleTax = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value

            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                ' Discount percentage is always fixed at two places, so 7.5 becomes "7.50",
                ' regardless of hidTotalDecimal.
                BatchRow1.DisPer = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidDisPer"), HtmlInputHidden).Value, 2, , , TriState.False)
            Else
                BatchRow1.DisPer = FormatNumber(0, 2, , , TriState.False)
            End If
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.DisAmt = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidDisAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.OrgMRP = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
            Else
                BatchRow1.OrgMRP = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
            End If
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.MRP = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), , , TriState.False)
            Else
                BatchRow1.MRP = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
            End If

            BatchRow1.MRPqtyUnit = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidUnitMRP"), HtmlInputHidden).Value
            If CType(rptPOPUPGrnBatches.Items(b).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                BatchRow1.CalculatedValue = FormatNumber(CType(rptPOPUPGrnBatches.Items(b).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
            Else
                BatchRow1.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            BatchRow1.OtherChargesCalculated = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value
            BatchRow1.MedstockQty = CType(rptPOPUPGrnBatches.Items(b).FindControl("hdnmedstock"), HtmlInputHidden).Value
            BatchRow1.BatchCess = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidBatchCess"), HtmlInputHidden).Value

            BatchRow1.CGSTratio = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidCGSTratio"), HtmlInputHidden).Value
            BatchRow1.SGSTratio = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidSGSTratio"), HtmlInputHidden).Value
            BatchRow1.CGSTper = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidCGSTper"), HtmlInputHidden).Value
            BatchRow1.SGSTper = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidSGSTper"), HtmlInputHidden).Value
            BatchRow1.CGSTrate = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidCGSTrate"), HtmlInputHidden).Value
            BatchRow1.SGSTrate = CType(rptPOPUPGrnBatches.Items(b).FindControl("hidSGSTrate"), HtmlInputHidden).Value
            BatchRow1.MCN_CESSPER = Val(DirectCast(rptPOPUPGrnBatches.Items(b).FindControl("hiItemCessPer"), HtmlInputHidden).Value)

            ' After rebinding, other charges are read from the nested repeater
            ' rptItemOtherChargesInBatchRow, a different ID from the one read in the first loop.
            Dim rptotherchrgs As Repeater = DirectCast(rptPOPUPGrnBatches.Items(b).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
            Dim otherchargesList As New List(Of ItemWiseOtherCharges)
            Dim itemslno As Integer = 0
            Dim othrchrg As ItemWiseOtherCharges
            For Each otherchargesItem As RepeaterItem In rptotherchrgs.Items
                itemslno = itemslno + 1
                othrchrg = New ItemWiseOtherCharges
                With othrchrg
                    .Slno = itemslno
                    .ChargesCode = DirectCast(otherchargesItem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                    .ChargesName = DirectCast(otherchargesItem.FindControl("hidChargesName"), HtmlInputHidden).Value
                    .ChargesAlias = DirectCast(otherchargesItem.FindControl("hidAlias"), HtmlInputHidden).Value
                    .Amount = DirectCast(otherchargesItem.FindControl("hidAmount"), HtmlInputHidden).Value
                End With
                otherchargesList.Add(othrchrg)
            Next
            BatchRow1.OtherChargesList = otherchargesList
            iSlno = CInt(BatchRow1.Slno)

            BatchList.Add(BatchRow1)

        Next

        JAlias = ""

        Dim BatchList4 As String = ""

        ' Sorting by BatchNo puts equal batch numbers next to each other, so one comparison with
        ' the previous value finds repeats. OrderBy is stable, so equal entries keep their popup
        ' order.
        Dim sortedItems = BatchList.OrderBy(Function(BatchNo) BatchNo.BatchNo).ToList()

        For Each BatchRw As BatchListWithOtherCharges In sortedItems

            BatchList4 = BatchRw.BatchNo

            ' A repeat is reported only when the later entry of an equal pair has BatchRequired
            ' "Y". Two "B1" rows both flagged "Y" are refused. Blank batch numbers on rows without
            ' the flag pass. By this point the popup has already been rebound, but the display
            ' list is left unchanged.
            If BatchList4 = JAlias And BatchRw.BatchRequired = "Y" Then
                _genFun.RunScript(Me, "ShowError('Warning','Duplicate Batch ');", False)
                Exit Sub
            End If

            JAlias = BatchList4
        Next

        ' The displayed list keeps popup order, not the sorted order used for the duplicate scan.
        rptDisplayEnteredBatch.DataSource = BatchList
        rptDisplayEnteredBatch.DataBind()

        ' Hides the popup and clears the popup-mode and edit-click markers, so the next opening
        ' starts fresh.
        divBatchInfo.Visible = False
        hdnpopupbatchmode.Value = ""
        hidEditBatchCliked.Value = ""

        ' Once at least one batch is shown, the inter-state GST choice is locked. The supplier
        ' name is also locked, but only if it has been filled in.
        If rptDisplayEnteredBatch.Items.Count > 0 Then
            chkGstInterState.Disabled = True

            If Len(Trim(txtSupplierName.Value)) > 0 Then
                txtSupplierName.Disabled = True
            End If
        End If
        ' Client scripts run after a successful confirmation: TriggerItemAdd, then restoring the
        ' batch section's visibility and hiding the overlay for BTNselectBatches.
        _genFun.RunScript(Me, "TriggerItemAdd();", True)

        _genFun.RunScript(Me, "BatchinformationVisibility();hideOverLayDiv('BTNselectBatches')", True)
        ' The add image is re-enabled. Item name and code are re-enabled only when hidFromPO is
        ' not "Y" and the request carries BlockAdd=Y. Unit and tax-type boxes are always
        ' re-enabled.
        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("imgAdd"), Image).Enabled = True
        If hidFromPO.Value <> "Y" And Request("BlockAdd") = "Y" Then
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = False
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = False
        End If
        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Disabled = False
        CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtaxTypeName"), HtmlInputText).Disabled = False

    End Sub


End Class
