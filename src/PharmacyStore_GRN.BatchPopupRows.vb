Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports Cylaza.Mediware.CAS.Domain.ADMINISTRATION
Imports Cylaza.Mediware.CAS.Domain.Factory
Imports Cylaza.Mediware.CAS.Domain.PharmacyManagemt

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Handles every command raised from the batch popup. Each postback first copies the visible
    ''' row inputs into hidden fields and rebuilds the batch list. It then runs the command and
    ''' applies the edit-mode locks. Last, it sets the discount state, the batch-required state of
    ''' the entry row and the item row marks, and runs the closing scripts.
    ''' </summary>
    Protected Sub rptPOPUPGrnBatches_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles rptPOPUPGrnBatches.ItemCommand
        ' The whole handler runs inside one Try with no Finally. An Exit Sub inside it leaves at
        ' once, skips the Catch and skips every step after the Select, so anything already written
        ' to controls in this request stays as it is.
        Try
            Dim dtOITypes As New DataTable
            Dim intItemCount As Integer = 0
            ' intBatchSlNo first counts rows while the list is rebuilt. It is then reset to the
            ' last row's Slno before the command runs, and AddRow adds one to it for a new batch.
            ' The same number feeds the padded ItcSlno of that batch.
            Dim intBatchSlNo As Integer = 0
            ' grvBatchesnew receives rows in screen order, so list position and Slno agree. AddRow
            ' binds it, with any new or edited batch included, and DeleteRow filters it. EditRow
            ' and the other-charges commands read the repeater controls directly and do not use
            ' this list.
            Dim grvBatchesnew As New List(Of BatchListWithOtherCharges)
            Dim item As BatchListWithOtherCharges
            ' otherchargeitemwise is given a fresh list before every fill: in the row scan, the
            ' add and edit paths, the rebinding loops and the popup commands. A list already
            ' attached to a batch or bound to a repeater is therefore never appended to again.
            Dim otherchargeitemwise As New List(Of ItemWiseOtherCharges)
            ' Charge serials start at 1 within each fill, and this counter is reset before each
            ' one. slnootherchargeiteminLoop1 is the separate counter used only by the AddRow
            ' rebinding loop.
            Dim slnootherchargeiteminLoop As Integer = 0
            Dim slnootherchargeiteminLoop1 As Integer = 0
            Dim i As Integer
            Dim j As Integer
            ' blnCheckEachDiscount is local and starts False on every postback. Discount ownership
            ' is therefore decided afresh in each request from the posted header and row values,
            ' and nothing from an earlier request carries over.
            Dim blnCheckEachDiscount As Boolean = False
            dtOITypes.Clear()
            ' The whole batch list is rebuilt from the screen on every command, because rebinding
            ' the repeater below would otherwise drop values typed into the rows. Visible inputs
            ' are copied into their hidden fields first. The list is then built from the hidden
            ' fields only.
            For i = 0 To rptPOPUPGrnBatches.Items.Count - 1
                ' Text fields such as the batch number are compared as plain strings, so any
                ' difference, even in spacing or case, triggers the copy. If a named control is
                ' missing from the row template, FindControl returns Nothing, and reading Value on
                ' it throws into the Catch.
                If (CType(rptPOPUPGrnBatches.Items(i).FindControl("hidBatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden)).Value <> CType(rptPOPUPGrnBatches.Items(i).FindControl("txtbatch"), System.Web.UI.HtmlControls.HtmlInputText).Value Then
                    ' The typed batch number is copied as is, so the list, the duplicate
                    ' comparison and the saved-batch key see the text as typed.
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidBatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(i).FindControl("txtbatch"), System.Web.UI.HtmlControls.HtmlInputText).Value
                End If

                ' The expiry is compared and copied as raw text with no date parsing. Two
                ' spellings of the same date count as a change, and the list receives exactly what
                ' was typed.
                If (CType(rptPOPUPGrnBatches.Items(i).FindControl("hidExpDate"), System.Web.UI.HtmlControls.HtmlInputHidden)).Value <> CType(rptPOPUPGrnBatches.Items(i).FindControl("txtexpdate"), System.Web.UI.HtmlControls.HtmlInputText).Value Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidExpDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(i).FindControl("txtexpdate"), System.Web.UI.HtmlControls.HtmlInputText).Value
                End If

                ' The quantity unit is compared through the server dropdown's SelectedValue. The
                ' hidden copy is what the rebuilt list, the later rebinding and the edit-mode
                ' stock conversion read.
                If (CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden)).Value <> CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlqtyunit"), System.Web.UI.WebControls.DropDownList).SelectedValue Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlqtyunit"), System.Web.UI.WebControls.DropDownList).SelectedValue
                End If

                ' Val reads leading numeric text only, so "10" and "10.00" compare equal and do
                ' not count as a change, and "12abc" reads as 12. The numeric result is what gets
                ' stored back, so a typed "5.50" is kept as 5.5.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtqty"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtqty"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                    ' Marking the row as edited here is what later exempts it from the
                    ' approved-stock lock in edit mode.
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQtyEdit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = True
                End If

                ' The free-quantity unit follows the same rule as the quantity unit: the dropdown
                ' wins whenever it differs from the hidden copy.
                If (CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden)).Value <> CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlfreeqtyunit"), System.Web.UI.WebControls.DropDownList).SelectedValue Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlfreeqtyunit"), System.Web.UI.WebControls.DropDownList).SelectedValue
                End If

                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtfreeqty"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtfreeqty"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                    ' A change to free quantity counts as a quantity edit too; both are summed in
                    ' the stock comparison.
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQtyEdit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = True
                End If

                ' Rate uses the same Val comparison as quantity but does not set hidQtyEdit. A
                ' changed rate on its own therefore leaves the row subject to the approved-stock
                ' lock in edit mode.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidRate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidRate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If

                ' Tax amount is synced the same way. Whether it reaches the list also depends on
                ' the offer checkbox and on hidQty being non-blank.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidTaxAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txttaxamt"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidTaxAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txttaxamt"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If

                ' Discount percent and amount are synced before the ownership test below. That
                ' test reads the freshly written hidDisAmt, not the visible box.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisper"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisper"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If

                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisamt"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisamt"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If

                ' This block decides whether the discount belongs to a row or to the each-discount
                ' header fields. The first row with a discount amount while both header fields are
                ' zero disables the header inputs and the apply button, leaves that row's inputs
                ' editable and sets blnCheckEachDiscount. Once that latch is set, none of the
                ' branches that test it run again in this request. That covers later rows, the
                ' second test on item.DisAmt and the tests for a new or edited batch.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) > 0 And Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0 Then
                    ' Example: two rows with discounts 10 and 5 while both header fields are zero.
                    ' The first row disables the header and frees its own discount inputs. The
                    ' second row finds the latch set and changes nothing here, though the closing
                    ' discount pass may still change its inputs.
                    If blnCheckEachDiscount = False Then
                        txtEachDisPer.Disabled = True
                        txtEachDisAmt.Disabled = True
                        BTNeachDiscountApply.Disabled = True
                        ' Row discount inputs are switched through their raw disabled attribute.
                        ' The closing discount pass uses the same attribute on the listed rows, so
                        ' whatever is set here can be overridden there before the page renders.
                        CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisPer"), HtmlControls.HtmlInputText).Attributes.Remove("disabled")
                        CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisAmt"), HtmlControls.HtmlInputText).Attributes.Remove("disabled")
                        blnCheckEachDiscount = True
                    End If
                Else
                    ' This covers a row that carries a discount while the header already holds a
                    ' value. The header stays usable and the row's own discount inputs are locked,
                    ' so the header value governs that row.
                    If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) > 0 Then
                        If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                            If blnCheckEachDiscount = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisPer"), HtmlControls.HtmlInputText).Attributes.Add("disabled", "disabled")
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisAmt"), HtmlControls.HtmlInputText).Attributes.Add("disabled", "disabled")
                            End If

                        End If
                    Else
                        ' Here one zero among the two header fields is enough to re-enable the
                        ' header, while the first test needs both to be zero. For a row with no
                        ' discount amount, this also disables the row's own discount inputs.
                        If Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                            If blnCheckEachDiscount = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisPer"), HtmlControls.HtmlInputText).Attributes.Add("disabled", "disabled")
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisAmt"), HtmlControls.HtmlInputText).Attributes.Add("disabled", "disabled")
                            End If
                        End If
                    End If
                End If

                ' Original MRP is synced as a number and later formatted to hidAmtDecimal places.
                ' A typed "45" is stored back as 45 and appears in the list as "45.00" when that
                ' setting is 2.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidOrgMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtorgmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidOrgMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtorgmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If

                ' MRP follows the same rule as original MRP, with the same precision.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If

                ' The MRP unit mirrors its dropdown, like the other unit fields.
                If (CType(rptPOPUPGrnBatches.Items(i).FindControl("hidUnitMRP"), System.Web.UI.HtmlControls.HtmlInputHidden)).Value <> CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlmrpqtyunit"), System.Web.UI.WebControls.DropDownList).SelectedValue Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidUnitMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlmrpqtyunit"), System.Web.UI.WebControls.DropDownList).SelectedValue
                End If

                ' The calculated value is taken over as a number and later stored at
                ' hidTotalDecimal places.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtcalvalue"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtcalvalue"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If

                ' CGST and SGST rates are synced here but copied into the list unformatted, as the
                ' number Val produced.
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtCGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtCGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If
                If Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidSGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim()) <> Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtSGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim()) Then
                    CType(rptPOPUPGrnBatches.Items(i).FindControl("hidSGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("txtSGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                End If

                ' A new object is created for each row. The list built from these objects replaces
                ' the repeater's data whenever AddRow or DeleteRow rebinds.
                item = New BatchListWithOtherCharges
                ' Slno is reassigned 1..n in display order on every postback. Rows numbered 1, 3,
                ' 4 after a delete come back as 1, 2, 3 here. DeleteRow and the edit branch of
                ' AddRow compare against these fresh numbers.
                intBatchSlNo += 1
                item.Slno = intBatchSlNo
                ' The saved and edit flags are copied as posted. hidQtyEdit may already read True
                ' because of the sync just above.
                item.IsBSaved = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidBSaved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.QtyEdit = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQtyEdit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.BatchNo = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidBatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' The sync loop does not touch the purchase-order fields, so they pass through
                ' from their hidden copies unchanged.
                item.PoQtyUnit = CType(rptPOPUPGrnBatches.Items(i).FindControl("HidTempPoQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' An empty hidden quantity becomes zero. TriState.False for grouping drops
                ' thousands separators, so 1234.5 at 2 places is stored as "1234.50". CInt on
                ' hidTotalDecimal throws for a blank or non-numeric setting, which ends in the
                ' Catch.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    ' Example: hidTempPOQty "8" with hidTotalDecimal "3" is stored as "8.000".
                    item.PoQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If
                item.PoFreeQtyUnit = CType(rptPOPUPGrnBatches.Items(i).FindControl("HidTempPoFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' Purchase-order free quantity follows the same blank-to-zero and formatting rule
                ' as the purchase-order quantity.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("HidTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    item.PoFreeQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("HidTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If

                ' Actual and actual-free quantities follow the same blank-to-zero and formatting
                ' rule as the purchase-order figures.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("HidActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    item.ActualQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("HidActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("HidActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    item.ActualFreeQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("HidActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If

                ' An offer item always carries zero tax, whatever the tax field holds.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("chkofferitem"), System.Web.UI.WebControls.CheckBox).Checked Then
                    item.offeritem = True
                    ' Zero tax here is formatted at hidTotalDecimal places, giving "0.000" when
                    ' the setting is 3. The add and edit paths instead write the literal text
                    ' "0.00".
                    item.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.offeritem = False

                    ' The tax amount is taken only when the row's quantity field is non-empty.
                    ' With an empty quantity it is zero even if hidTaxAmt holds a value.
                    If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                        ' The hidden tax value is formatted at hidTotalDecimal places. Non-numeric
                        ' text there makes FormatNumber throw into the Catch.
                        item.TaxAmt = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidTaxAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                    Else
                        item.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                    End If
                End If

                ' ITC fields and the product type are copied as posted. They are written by AddRow
                ' or EditRow and never by the sync loop.
                item.ItcFlag = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidItcFlag"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.ItcSlno = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidItcSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.PdcType = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidPdcType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.BatchRequired = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' Expiry comes from the hidden field synced above, so it holds the visible text
                ' from this postback.
                item.ExpDate = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidExpDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.QtyUnit = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' Quantity is stored at hidTotalDecimal places: 12 with a setting of 2 becomes
                ' "12.00", and a blank becomes zero at the same precision.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    item.Qty = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If
                item.FreeQtyUnit = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' Free quantity uses the same rule as quantity.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    item.FreeQty = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidRate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    ' A rate that is present is rounded to hidAmtDecimal places, the same
                    ' precision as MRP. An empty rate becomes zero at hidTotalDecimal places.
                    item.Rate = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidRate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, hidAmtDecimal.Value, , , TriState.False)
                Else
                    item.Rate = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If
                ' Tax percentages, alias, the free-quantity-tax flag and the sale-tax amount are
                ' copied verbatim. The sync loop has no visible field for any of them.
                item.PurTaxPer = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidPurTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.SaleTaxPer = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidSaleTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.MrpTaxPer = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidMrpTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.TAlias = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidAlias"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.TaxRequired = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQtyTaxRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.AmtSaleTax = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidAmtSaleTax"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    ' Discount percent is always kept to 2 places whatever the decimal settings,
                    ' e.g. 7.5 is stored as "7.50".
                    item.DisPer = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, 2, , , TriState.False)
                Else
                    ' A blank discount percent becomes "0.00".
                    item.DisPer = FormatNumber(0, 2, , , TriState.False)
                End If
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    ' Discount amount uses hidTotalDecimal places, like the quantities, while
                    ' discount percent is fixed at 2.
                    item.DisAmt = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidDisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If
                ' Repeats the ownership test on the formatted item.DisAmt and shares the same
                ' latch, so it has no effect once a row has latched above.
                If Val(item.DisAmt) > 0 And Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0 Then
                    If blnCheckEachDiscount = False Then
                        txtEachDisPer.Disabled = True
                        txtEachDisAmt.Disabled = True
                        BTNeachDiscountApply.Disabled = True
                        blnCheckEachDiscount = True
                    End If
                Else
                    If Val(item.DisAmt) > 0 Then
                        If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                            If blnCheckEachDiscount = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisPer"), HtmlControls.HtmlInputText).Disabled = True
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtdisAmt"), HtmlControls.HtmlInputText).Disabled = True
                            End If

                        End If
                    Else
                        If Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                            If blnCheckEachDiscount = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False
                            End If
                        End If
                    End If
                End If

                ' Example: "45" with hidAmtDecimal "2" gives "45.00". A blank gives zero at the
                ' same precision.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidOrgMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    item.OrgMRP = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidOrgMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, hidAmtDecimal.Value, , , TriState.False)
                Else
                    item.OrgMRP = FormatNumber(0, hidAmtDecimal.Value, , , TriState.False)
                End If
                ' MRP uses the same precision and blank rule as original MRP.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    item.MRP = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, hidAmtDecimal.Value, , , TriState.False)
                Else
                    item.MRP = FormatNumber(0, hidAmtDecimal.Value, , , TriState.False)
                End If
                ' The MRP unit comes from the hidden copy synced above.
                item.MRPqtyUnit = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidUnitMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' The calculated value is stored at hidTotalDecimal places, and a blank becomes
                ' zero.
                If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                    item.CalculatedValue = FormatNumber(CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                Else
                    item.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                End If
                ' The other-charges total, the stock figure, cess and GST fields are copied as
                ' posted. The edit-mode lock further down reads hdnmedstock from the repeater rows
                ' for its stock comparison.
                item.OtherChargesCalculated = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidOtherChargesCalculated"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.MedstockQty = CType(rptPOPUPGrnBatches.Items(i).FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.BatchCess = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidBatchCess"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.CGSTratio = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.SGSTratio = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidSGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.CGSTper = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.SGSTper = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidSGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.CGSTrate = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidCGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                item.SGSTrate = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidSGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' Cess percent passes through Val, so blank or non-numeric text becomes 0 instead
                ' of throwing.
                item.MCN_CESSPER = Val(CType(rptPOPUPGrnBatches.Items(i).FindControl("hiItemCessPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)

                'Code for getting other charges batchwise
                Dim rptRptOtherChargesbatchwise As Repeater
                Dim otherchargeitem As ItemWiseOtherCharges
                ' Each row's charges are read from its own nested repeater into a new list
                ' numbered from 1. Rows never share a list instance even though the variable is
                ' reused.
                rptRptOtherChargesbatchwise = CType(rptPOPUPGrnBatches.Items(i).FindControl("rptotherchargesitemwise"), Repeater)
                otherchargeitemwise = New List(Of ItemWiseOtherCharges)
                slnootherchargeiteminLoop = 0
                ' Charges are read from the row's rptotherchargesitemwise repeater. The rebinding
                ' loops refill that same repeater, and CallOtherChargeItemWise reads it.
                For Each RptRptOtherChargesItem As RepeaterItem In rptRptOtherChargesbatchwise.Items
                    slnootherchargeiteminLoop += 1
                    otherchargeitem = New ItemWiseOtherCharges
                    With otherchargeitem
                        .Slno = slnootherchargeiteminLoop
                        .ChargesCode = CType(RptRptOtherChargesItem.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                        .ChargesName = CType(RptRptOtherChargesItem.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                        .ChargesAlias = CType(RptRptOtherChargesItem.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                        ' The charge amount is kept as posted text, with no numeric conversion.
                        .Amount = CType(RptRptOtherChargesItem.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value
                    End With
                    otherchargeitemwise.Add(otherchargeitem)
                Next
                item.OtherChargesList = otherchargeitemwise
                ' intItemCount ends as the Slno of the last row, which equals the row count, so a
                ' new batch gets count + 1. With no rows it stays 0 and the first new batch gets
                ' 1.
                intItemCount = item.Slno
                ' Rows are appended in screen order, which keeps each Slno equal to its position
                ' in the list.
                grvBatchesnew.Add(item)
            Next


            ' From here intBatchSlNo starts at the row count, so a new batch added after three
            ' listed rows gets 4.
            intBatchSlNo = intItemCount

            ' Command names are matched exactly. An unrecognised command runs none of the cases
            ' but still runs the edit-mode, discount and closing steps below.
            Select Case e.CommandName
                Case "AddRow"
                    Dim functionstatus As Object
                    ' The manual add below runs only when this call does not return True.
                    ' functionstatus is an Object, so the comparison with True is late bound.
                    functionstatus = addBatchAutomaticallyforDebug(100, False)
                    ' When the call returns True, this case does nothing further: no validation,
                    ' rebinding or focus. The shared steps after the Select still run.
                    If functionstatus <> True Then
                        ' slnooforItem receives the trimmed item code of the item entry row. It is
                        ' the first argument of the selling-price check.
                        Dim slnooforItem As String = ""
                        Dim valdatebatch As Boolean = False
                        Dim rowFstrip As Control
                        ' The repeater's last control holds the entry row, whose field names carry
                        ' an F prefix. Every check and the new batch below read from it, not from
                        ' the bound rows.
                        rowFstrip = rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0)
                        ' A batch can be added only after an item is chosen in the item entry row;
                        ' a blank code or name stops here. Every validation failure leaves through
                        ' Exit Sub. That skips the rebinding, the edit-mode locks, the discount
                        ' pass and the closing scripts for this postback, while the hidden fields
                        ' synced above keep their new values.
                        If Len(Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFitemCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)) = 0 Or Len(Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFitemName"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)) = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning','Choose the item first');", True)
                            _genFun.RunScript(Me, "disableqtyforofferitem();", True)
                            Exit Sub
                        Else
                            ' This branch is reached only when both the code and the name are
                            ' present.
                            slnooforItem = Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFitemCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                        End If

                        ' Batch number and expiry are mandatory only when hidFBatchRequired is
                        ' exactly "Y". The comparison is case-sensitive and untrimmed.
                        If Len(Trim(CType(rowFstrip.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Value)) = 0 AndAlso CType(rowFstrip.FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "Y" Then
                            ' Each failure script shows the warning and then calls callBatchInfo
                            ' and disableqtyforofferitem in the browser. Focus moves to the field
                            ' that failed.
                            _genFun.RunScript(Me, "ShowError('Warning','Batch cannot be blank');callBatchInfo();disableqtyforofferitem();", True)
                            CType(rowFstrip.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                            Exit Sub
                        End If
                        ' The expiry check mirrors the batch check. Only blank or whitespace text
                        ' is refused, and the text is not parsed as a date here.
                        If Len(Trim(CType(rowFstrip.FindControl("txtFexpDate"), System.Web.UI.HtmlControls.HtmlInputText).Value)) = 0 AndAlso CType(rowFstrip.FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "Y" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Expiry date cannot be blank');callBatchInfo();disableqtyforofferitem();", True)
                            CType(rowFstrip.FindControl("txtFexpDate"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                            Exit Sub
                        End If
                        valdatebatch = False
                        ' Quantity and free quantity cannot both be blank or zero. A row with only
                        ' free quantity gets its quantity written back as 0, so the checks and
                        ' formatting below see a number instead of blank text.
                        If (Len(Trim(CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value)) = 0 Or Val(CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value) = 0) Then
                            ' Example: quantity blank and free quantity 0 is refused. Quantity
                            ' blank and free quantity 3 passes, with quantity rewritten to 0.
                            If (Len(Trim(CType(rowFstrip.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value)) = 0 Or Val(CType(rowFstrip.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value) = 0) Then
                                _genFun.RunScript(Me, "ShowError('Warning','Either Quantity or Free Quantity required');callBatchInfo();disableqtyforofferitem();", True)
                                CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                                Exit Sub

                            Else
                                ' This write changes the visible entry field itself, so the add
                                ' below formats "0" instead of reading a blank.
                                CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value = 0
                                valdatebatch = True
                            End If

                        End If

                        ' A blank or zero rate is refused when the quantity is positive. For a
                        ' free-only row it is refused only when purchase tax is above zero and
                        ' free-quantity tax is required ("Y"). Any other free-only row may carry a
                        ' zero rate.
                        If (Len(Trim(CType(rowFstrip.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Value)) = 0 Or Val(CType(rowFstrip.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Value) = 0) Then
                            ' And does not short-circuit, so every operand is evaluated whenever
                            ' the rate is blank or zero. That includes converting the
                            ' hidFPurTaxPer text to a number for the greater-than test, and text
                            ' that cannot convert, a blank value included, throws into the Catch.
                            If (Len(Trim(CType(rowFstrip.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value)) > 0 And Val(CType(rowFstrip.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value) > 0) And (Len(Trim(CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value)) = 0 Or Val(CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value) = 0) And CType(rowFstrip.FindControl("hidFPurTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value > 0 And CType(rowFstrip.FindControl("hidFFreeQtyTaxRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "Y" Then
                                _genFun.RunScript(Me, "ShowError('Warning','Rate cannot be blank or zero');callBatchInfo();disableqtyforofferitem();", True)
                                CType(rowFstrip.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                                Exit Sub
                            ElseIf (Len(Trim(CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value)) > 0 And Val(CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value) > 0) Then
                                _genFun.RunScript(Me, "ShowError('Warning','Rate cannot be blank or zero');callBatchInfo();disableqtyforofferitem();", True)
                                CType(rowFstrip.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                                Exit Sub
                            End If

                        End If
                        ' Original MRP and MRP must both be non-zero for every batch, offer items
                        ' included.
                        If (Len(Trim(CType(rowFstrip.FindControl("txtForgMRP"), System.Web.UI.HtmlControls.HtmlInputText).Value)) = 0 Or Val(CType(rowFstrip.FindControl("txtForgMRP"), System.Web.UI.HtmlControls.HtmlInputText).Value) = 0) Then
                            _genFun.RunScript(Me, "ShowError('Warning','Original MRP cannot be blank or zero');callBatchInfo();disableqtyforofferitem();", True)
                            CType(rowFstrip.FindControl("txtForgMRP"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                            Exit Sub

                        End If
                        ' MRP follows the same rule as original MRP: blank or zero is refused with
                        ' its own message.
                        If (Len(Trim(CType(rowFstrip.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value)) = 0 Or Val(CType(rowFstrip.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value) = 0) Then
                            _genFun.RunScript(Me, "ShowError('Warning','MRP cannot be blank or zero');callBatchInfo();disableqtyforofferitem();", True)
                            CType(rowFstrip.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                            Exit Sub

                        End If
                        Dim dblDisPer As Double
                        ' The percent check runs only when the field has non-whitespace text. A
                        ' blank discount percent skips the check.
                        If (CType(rowFstrip.FindControl("txtFdisPer"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then

                            ' Only percentages above 100 are refused; exactly 100 passes. Text
                            ' that does not convert to a number throws on this assignment and ends
                            ' in the Catch.
                            dblDisPer = CType(rowFstrip.FindControl("txtFdisPer"), System.Web.UI.HtmlControls.HtmlInputText).Value
                            ' Example: "100" passes and "100.5" is refused.
                            If dblDisPer > 100 Then
                                _genFun.RunScript(Me, "ShowError('Warning','Discount Percentage Cannot be greater than 100');callBatchInfo();disableqtyforofferitem();", False)
                                CType(rowFstrip.FindControl("txtFdisPer"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                                Exit Sub
                            End If

                        End If
                        Dim dcblDisAmt As Double
                        ' Val turns a blank or non-numeric discount amount into 0, so such a value
                        ' always passes the gross check below.
                        dcblDisAmt = Val(CType(rowFstrip.FindControl("txtFdisAmt"), HtmlControls.HtmlInputText).Value)
                        ' When no gross amount is stored yet, it is taken as rate times quantity
                        ' of the entry row. Rate 12.50 and quantity 8 give 100, so a discount of
                        ' 100 passes and 100.01 is refused. An existing positive value is used as
                        ' it is. For a free-only row the quantity is 0, so any positive discount
                        ' is refused when the gross has to be computed here.
                        If Not Val(txtOrginalAmount.Value) > 0 Then
                            ' The computed gross is written back into txtOrginalAmount. From then
                            ' on it is an existing positive value and is used as it is, not
                            ' recomputed, for as long as that field keeps it.
                            txtOrginalAmount.Value = (Val(CType(rowFstrip.FindControl("txtFrate"), HtmlControls.HtmlInputText).Value) * Val(CType(rowFstrip.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value))
                        End If

                        ' The Double is turned into text and parsed back as Decimal before the
                        ' comparison, so the value compared is the one Val read.
                        If Convert.ToDouble(Decimal.Parse(dcblDisAmt)) > Val(txtOrginalAmount.Value) Then
                            _genFun.RunScript(Me, "ShowError('Warning','Discount amount cannot be greater than gross amount');callBatchInfo();disableqtyforofferitem();", True)
                            CType(rowFstrip.FindControl("txtFdisAmt"), HtmlControls.HtmlInputText).Focus()
                            Exit Sub
                        End If
                        Dim dbrateTax As Double
                        Dim dbMrp As Double
                        Dim strItemAlias As String

                        ' MRP and rate are read through Val, so the positivity test below sees 0
                        ' for blank or non-numeric text.
                        dbMrp = Val(CType(rowFstrip.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                        dbrateTax = Val(CType(rowFstrip.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim())
                        ' The item alias for the lookup comes from the item entry row, not from
                        ' the batch entry row.
                        strItemAlias = Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFItemAlias"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim())

                        ' The stock-value flag comes from the first row of the item lookup by
                        ' alias for the session's store counter. DBNull leaves it "N", and an
                        ' empty result makes Rows(0) throw into the Catch.
                        Dim dtItemPrice As New DataTable
                        Dim strItcMrplessStockvalFlag As String = "N"
                        dtItemPrice = New PharmacyStoreBLL().GetItemisedDetailsForGRN(Trim(HttpContext.Current.Session("StoreCounter")), strItemAlias, "Code", True, "")
                        If Not IsDBNull(dtItemPrice.Rows(0).Item("ITC_MRPLESS_STOCKVAL")) Then
                            ' The column value is converted to text, trimmed and upper-cased
                            ' before the "N" test.
                            strItcMrplessStockvalFlag = Trim(UCase(dtItemPrice.Rows(0).Item("ITC_MRPLESS_STOCKVAL").ToString()))
                        End If

                        ' The selling-price check runs only when MRP and rate are both positive
                        ' and the flag is "N". The flag is trimmed and upper-cased, so a lowercase
                        ' "n" from the lookup also runs the check, and any other value skips it.
                        If Decimal.Parse(dbMrp) > 0 AndAlso Decimal.Parse(dbrateTax) > 0 AndAlso strItcMrplessStockvalFlag = "N" Then

                            Dim checkMRPlessPurchase As String
                            Dim slValueforMrpcheck As Double = 0
                            Dim dblOCcalValue As Double = 0
                            Dim dblSaleTaxPer As Double = 0
                            Dim dblCess As Double = 0

                            'Getdefaultprice of the item batchwise
                            Dim freeNum As Double = 0
                            Dim totAmtTax As Double = 0
                            Dim freeItemPrice As Double = 0

                            ' Both units are read straight from the entry row's HtmlSelect
                            ' dropdowns, not from their hidden copies.
                            Dim unit As String = CType(rowFstrip.FindControl("DRPFqtyUnit"), HtmlControls.HtmlSelect).Value
                            Dim unitMrp As String = CType(rowFstrip.FindControl("DRPFMRPqtyUnit"), HtmlControls.HtmlSelect).Value

                            ' Only the paid quantity is passed. Free quantity affects the check
                            ' only through the tax deducted from the calculated value.
                            slValueforMrpcheck = Val(CType(rowFstrip.FindControl("txtFqty"), HtmlControls.HtmlInputText).Value.Trim())
                            dblOCcalValue = Val(CType(rowFstrip.FindControl("txtFcalculatedValue"), HtmlControls.HtmlInputText).Value.Trim())
                            ' The other-charges figure deducted below comes from the entry row's
                            ' hidFOtherChargesCalculated, through Val.
                            dblCess = Val(CType(rowFstrip.FindControl("hidFOtherChargesCalculated"), HtmlControls.HtmlInputHidden).Value)
                            dblSaleTaxPer = Val(CType(rowFstrip.FindControl("hidFSaleTaxPer"), HtmlControls.HtmlInputHidden).Value)
                            ' freeNum comes from the page-level hidCess field and is passed as the
                            ' last argument of the check.
                            freeNum = Val(hidCess.Value)
                            freeItemPrice = Val(CType(rowFstrip.FindControl("txtFfreeQty"), HtmlControls.HtmlInputText).Value.Trim())
                            ' Tax on the free quantity at the sale tax rate: free 2, rate 50 and
                            ' sale tax 12 give 2 × 50 × 0.12 = 12. It is deducted with the
                            ' other-charges figure from the calculated value before the
                            ' comparison, e.g. 1120 − 20 − 12 = 1088.
                            totAmtTax = freeItemPrice * dbrateTax * (dblSaleTaxPer / 100)
                            checkMRPlessPurchase = ""

                            ' The comparison runs only when the entry row has no discount amount.
                            ' With any discount the result stays blank and the row passes.
                            If Val(CType(rowFstrip.FindControl("txtFdisAmt"), HtmlControls.HtmlInputText).Value) = 0 Then
                                ' Only a "Y" result from IsMrpLesserPurchaseAmt blocks the add.
                                ' The value passed as the calculated amount is the net figure
                                ' after both deductions.
                                checkMRPlessPurchase = IsMrpLesserPurchaseAmt(slnooforItem, slValueforMrpcheck, (dblOCcalValue - dblCess) - totAmtTax, Convert.ToDouble(Decimal.Parse(dbMrp)), unit, unitMrp, dblSaleTaxPer, freeNum)
                            End If

                            ' Any result other than "Y" counts as a pass and enables the Select
                            ' Batches button.
                            If checkMRPlessPurchase = "Y" Then

                                _genFun.RunScript(Me, "ShowError('Warning','Selling price should be greater than Purchase Rate');callBatchInfo();disableqtyforofferitem();", True)
                                CType(rowFstrip.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                                Exit Sub
                            Else
                                ' A passing check also enables the Select Batches button before
                                ' the list is rebound.
                                BTNselectBatches.Attributes.Remove("disabled")
                            End If
                        End If


                        Dim rowT As Control
                        ' rowT is the same entry row as rowFstrip, fetched again by position.
                        rowT = rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0)
                        ' Any mode other than "E" adds a new batch. The duplicate test runs only
                        ' for batch-required items. It is an exact, case-sensitive match of the
                        ' trimmed entry against the batch numbers already listed, so "ab12" and
                        ' "AB12" are different batches. Edit mode skips it.
                        If Not hdnPOPUPMode.Value = "E" Then
                            If (Trim(CType(rowT.FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) = "Y") Then
                                For Each itmx As BatchListWithOtherCharges In grvBatchesnew
                                    ' The listed batch number comes from the hidden field without
                                    ' trimming, so a listed "AB12 " does not match an entry of
                                    ' "AB12".
                                    If itmx.BatchNo = Trim(CType(rowT.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Value) Then
                                        _genFun.RunScript(Me, "ShowError('Warning','Duplicate Batch  ');callBatchInfo();disableqtyforofferitem();", False)
                                        CType(rowT.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Focus()

                                        ' Leaving here keeps the repeater as posted: no rebinding,
                                        ' and no new row.
                                        Exit Sub
                                    End If
                                Next

                            End If
                            Dim other As BatchListWithOtherCharges
                            ' The new batch is assembled from the entry row and appended after the
                            ' rebuilt rows.
                            other = New BatchListWithOtherCharges()
                            ' ItcSlno is the serial padded to three digits: 7 gives "007" and 12
                            ' gives "012". Right keeps only the last three characters, so serial
                            ' 1000 gives "000".
                            intBatchSlNo = intBatchSlNo + 1
                            other.Slno = intBatchSlNo
                            other.IsBSaved = (False)
                            other.QtyEdit = (False)

                            ' The batch number is stored as typed, without the trimming that the
                            ' duplicate test applied.
                            other.BatchNo = (CType(rowT.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                            other.PoQtyUnit = CType(rowT.FindControl("HidFTempPoQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            ' Purchase-order and actual quantities for a new batch come from the
                            ' entry row's hidden fields, with the same blank-to-zero and
                            ' formatting rule as the listed rows.
                            If CType(rowT.FindControl("hidFTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                other.PoQty = FormatNumber(CType(rowT.FindControl("hidFTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If
                            other.PoFreeQtyUnit = CType(rowT.FindControl("HidFTempPoFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            If CType(rowT.FindControl("HidFTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                other.PoFreeQty = FormatNumber(CType(rowT.FindControl("HidFTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If

                            If CType(rowT.FindControl("HidFActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                other.ActualQty = FormatNumber(CType(rowT.FindControl("HidFActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If
                            If CType(rowT.FindControl("HidFActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                other.ActualFreeQty = FormatNumber(CType(rowT.FindControl("HidFActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If

                            If CType(rowT.FindControl("chkFofferitem"), System.Web.UI.WebControls.CheckBox).Checked Then
                                other.offeritem = True
                                ' The literal "0.00" is written whatever the decimal settings are.
                                other.TaxAmt = "0.00"
                            Else
                                other.offeritem = False
                                ' The tax amount for a non-offer batch is stored as typed, without
                                ' formatting.
                                other.TaxAmt = (CType(rowT.FindControl("txtFtaxAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                            End If

                            ' A new batch always starts unsaved, unedited and with ItcFlag "Y".
                            ' Its type code comes from the item entry row, not from the batch
                            ' entry row.
                            other.ItcFlag = "Y"
                            other.ItcSlno = (Right("000" + intBatchSlNo.ToString(), 3))
                            other.PdcType = Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFtypeCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            other.BatchRequired = (CType(rowT.FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)

                            ' Expiry is stored as typed. The mandatory check above only tested it
                            ' for blank text.
                            other.ExpDate = (CType(rowT.FindControl("txtFexpDate"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                            ' Units prefer the hidden copy and fall back to the dropdown when the
                            ' hidden field is blank.
                            If (CType(rowT.FindControl("hidFqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0) Then
                                other.QtyUnit = (CType(rowT.FindControl("hidFqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            Else
                                other.QtyUnit = (CType(rowT.FindControl("DRPFqtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Value)
                            End If
                            If (CType(rowT.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                ' For a free-only batch this reads the "0" written during
                                ' validation, giving zero at hidTotalDecimal places.
                                other.Qty = FormatNumber(CType(rowT.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If

                            If (CType(rowT.FindControl("hidFfreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0) Then
                                other.FreeQtyUnit = (CType(rowT.FindControl("hidFfreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            Else
                                other.FreeQtyUnit = (CType(rowT.FindControl("DRPFfreeQtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Value)
                            End If
                            If (CType(rowT.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                other.FreeQty = FormatNumber(CType(rowT.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If

                            'Rate
                            If (CType(rowT.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                ' Rate uses hidAmtDecimal places: "12.5" with a setting of 2 gives
                                ' "12.50".
                                other.Rate = FormatNumber(CType(rowT.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Value, hidAmtDecimal.Value, , , TriState.False)
                            Else
                                other.Rate = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
                            End If

                            'CGSTrate
                            If (CType(rowT.FindControl("txtFCGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                ' CGST and SGST rates come from the visible entry boxes and are
                                ' formatted at hidTotalDecimal places.
                                other.CGSTrate = FormatNumber(CType(rowT.FindControl("txtFCGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.CGSTrate = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
                            End If
                            'SGSTrate
                            If (CType(rowT.FindControl("txtFSGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                other.SGSTrate = FormatNumber(CType(rowT.FindControl("txtFSGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.SGSTrate = FormatNumber(0, CInt(hidAmtDecimal.Value), , , TriState.False)
                            End If

                            ' GST ratios and percentages, tax percentages, alias and the
                            ' free-quantity-tax flag are copied from the entry row's hidden fields
                            ' unchanged.
                            other.CGSTratio = CType(rowT.FindControl("hidFCGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            other.SGSTratio = CType(rowT.FindControl("hidFSGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            other.CGSTper = CType(rowT.FindControl("hidFCGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            other.SGSTper = CType(rowT.FindControl("hidFSGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            other.PurTaxPer = CType(rowT.FindControl("hidFPurTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            other.SaleTaxPer = CType(rowT.FindControl("hidFSaleTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            other.MrpTaxPer = CType(rowT.FindControl("hidFMrpTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            other.TAlias = (CType(rowT.FindControl("hidFAlias"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            other.TaxRequired = CType(rowT.FindControl("hidFFreeQtyTaxRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Cess percent passes through Val, so the blank left by ClearTxt
                            ' becomes 0.
                            other.MCN_CESSPER = Val(CType(rowT.FindControl("hidFCessPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            If (CType(rowT.FindControl("txtFdisPer"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                ' A present discount percent is fixed at 2 places, matching the
                                ' listed rows: 7.5 is stored as "7.50".
                                other.DisPer = FormatNumber(CType(rowT.FindControl("txtFdisPer"), System.Web.UI.HtmlControls.HtmlInputText).Value, 2, , , TriState.False)
                            Else
                                other.DisPer = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If
                            If (CType(rowT.FindControl("txtFdisAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                ' Val lets a blank or non-numeric decimals setting count as 0
                                ' places here, so 12.345 is stored as "12". The other FormatNumber
                                ' calls in this method throw in that case.
                                other.DisAmt = FormatNumber(CType(rowT.FindControl("txtFdisAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value, CInt(Val(hidTotalDecimal.Value)), , , TriState.False)
                            Else
                                other.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If
                            ' Same discount-ownership test for the new batch, sharing the latch
                            ' set while scanning the listed rows. If a listed row latched, the
                            ' header state stays as that row left it.
                            If Val(other.DisAmt) > 0 And Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0 Then
                                If blnCheckEachDiscount = False Then
                                    txtEachDisPer.Disabled = True
                                    txtEachDisAmt.Disabled = True
                                    BTNeachDiscountApply.Disabled = True
                                    blnCheckEachDiscount = True
                                End If
                            Else
                                If Val(other.DisAmt) > 0 Then
                                    If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                                        If blnCheckEachDiscount = False Then
                                            txtEachDisPer.Disabled = False
                                            txtEachDisAmt.Disabled = False
                                            BTNeachDiscountApply.Disabled = False
                                        End If

                                    End If
                                Else
                                    If Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                                        If blnCheckEachDiscount = False Then
                                            txtEachDisPer.Disabled = False
                                            txtEachDisAmt.Disabled = False
                                            BTNeachDiscountApply.Disabled = False
                                        End If
                                    End If
                                End If
                            End If

                            If (CType(rowT.FindControl("txtForgMRP"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                ' Original MRP and MRP are stored at hidAmtDecimal places, as for
                                ' the listed rows.
                                other.OrgMRP = FormatNumber(CType(rowT.FindControl("txtForgMRP"), System.Web.UI.HtmlControls.HtmlInputText).Value, hidAmtDecimal.Value, , , TriState.False)
                            Else
                                other.OrgMRP = FormatNumber(0, hidAmtDecimal.Value, , , TriState.False)
                            End If
                            If (CType(rowT.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                other.MRP = FormatNumber(CType(rowT.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value, hidAmtDecimal.Value, , , TriState.False)
                            Else
                                other.MRP = FormatNumber(0, hidAmtDecimal.Value, , , TriState.False)
                            End If

                            If (CType(rowT.FindControl("hidFMRPqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0) Then
                                ' The MRP unit prefers the hidden copy, like the other units.
                                other.MRPqtyUnit = (CType(rowT.FindControl("hidFMRPqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            Else
                                other.MRPqtyUnit = CType(rowT.FindControl("DRPFMRPqtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Value
                            End If
                            If (CType(rowT.FindControl("txtFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                ' The calculated value is stored at hidTotalDecimal places, and a
                                ' blank becomes zero.
                                other.CalculatedValue = FormatNumber(CType(rowT.FindControl("txtFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputText).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                            Else
                                other.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                            End If
                            other.OtherChargesCalculated = CType(rowT.FindControl("hidFOtherChargesCalculated"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            other.BatchCess = CType(rowT.FindControl("hidFBatchCess"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            'code for other charges
                            Dim rptFotherchargesBatchwise As Repeater
                            Dim otherchargeitem As ItemWiseOtherCharges

                            ' A new batch takes its charges from the item-level other-charges
                            ' popup, not from a row repeater. Charges entered there before the add
                            ' go with the new batch.
                            rptFotherchargesBatchwise = rptOtherChargesForItem
                            otherchargeitemwise = New List(Of ItemWiseOtherCharges)
                            slnootherchargeiteminLoop = 0
                            ' Every row currently in the item-level popup repeater becomes a
                            ' charge of the new batch, numbered from 1.
                            For Each RptFOtherChargesItem As RepeaterItem In rptFotherchargesBatchwise.Items
                                otherchargeitem = New ItemWiseOtherCharges
                                slnootherchargeiteminLoop += 1
                                otherchargeitem.Slno = slnootherchargeiteminLoop
                                otherchargeitem.ChargesName = CType(RptFOtherChargesItem.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                                otherchargeitem.ChargesCode = CType(RptFOtherChargesItem.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                                otherchargeitem.ChargesAlias = CType(RptFOtherChargesItem.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                                otherchargeitem.Amount = CType(RptFOtherChargesItem.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value
                                otherchargeitemwise.Add(otherchargeitem)
                            Next
                            other.OtherChargesList = otherchargeitemwise
                            ' Appended last, so its Slno is one more than the listed rows and
                            ' stays in step with the renumbering on the next postback.
                            grvBatchesnew.Add(other)

                        ElseIf hdnPOPUPMode.Value = "E" Then
                            ' Edit mode updates the listed row whose Slno equals hidFitemSlno, set
                            ' by EditRow. No row is added and no duplicate test runs. If no Slno
                            ' matches, the list is rebound unchanged. QtyEdit is forced True,
                            ' which keeps the row out of the approved-stock lock.
                            For Each item In grvBatchesnew
                                If (item.Slno = Trim(CType(rowT.FindControl("hidFitemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)) Then
                                    ' IsBSaved comes from hidFBSaved, which EditRow copied from
                                    ' the listed row, so a saved batch stays saved after editing.
                                    item.IsBSaved = (CType(rowT.FindControl("hidFBSaved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    item.QtyEdit = (True)
                                    ' The batch number is stored as typed in the entry row,
                                    ' without trimming.
                                    item.BatchNo = CType(rowT.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Value

                                    item.PoQtyUnit = CType(rowT.FindControl("HidFTempPoQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    If CType(rowT.FindControl("hidFTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                        item.PoQty = FormatNumber(CType(rowT.FindControl("hidFTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    Else
                                        item.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    End If

                                    item.PoFreeQtyUnit = CType(rowT.FindControl("HidFTempPoFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    If CType(rowT.FindControl("HidFTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                        item.PoFreeQty = FormatNumber(CType(rowT.FindControl("HidFTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    Else
                                        item.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    End If

                                    If CType(rowT.FindControl("HidFActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                        item.ActualQty = FormatNumber(CType(rowT.FindControl("HidFActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    Else
                                        item.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    End If
                                    If CType(rowT.FindControl("HidFActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                        item.ActualFreeQty = FormatNumber(CType(rowT.FindControl("HidFActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    Else
                                        item.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    End If

                                    If CType(rowT.FindControl("chkFofferitem"), System.Web.UI.WebControls.CheckBox).Checked Then
                                        item.offeritem = True
                                        item.TaxAmt = "0.00"
                                    Else
                                        item.offeritem = False
                                        item.TaxAmt = CType(rowT.FindControl("txtFtaxAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                    End If
                                    ' The edited row keeps its own ITC serial, ITC flag and
                                    ' product type from the hidden copies EditRow made. The add
                                    ' path generates these values instead.
                                    item.ItcSlno = (CType(rowT.FindControl("hidFItcSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    item.ItcFlag = (CType(rowT.FindControl("hidFItcFlag"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    item.PdcType = (CType(rowT.FindControl("hidFPdcType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    item.BatchRequired = (CType(rowT.FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)

                                    item.ExpDate = (CType(rowT.FindControl("txtFexpDate"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                                    ' The unit is taken from the hidden copy only, with no
                                    ' fallback to the dropdown as on the add path.
                                    item.QtyUnit = (CType(rowT.FindControl("hidFqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    If (CType(rowT.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim.Length > 0) Then
                                        ' Quantity alone among the typed numbers is formatted on
                                        ' the edit path, at hidTotalDecimal places.
                                        item.Qty = FormatNumber(CType(rowT.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    Else
                                        item.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                                    End If
                                    item.FreeQtyUnit = (CType(rowT.FindControl("hidFfreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    ' The edit path stores free quantity, rate, discount, MRP and
                                    ' calculated value as typed, without FormatNumber, so their
                                    ' decimal places follow the user's input.
                                    item.FreeQty = (CType(rowT.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value)

                                    item.Rate = (CType(rowT.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                                    item.PurTaxPer = CType(rowT.FindControl("hidFPurTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.SaleTaxPer = CType(rowT.FindControl("hidFSaleTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.MrpTaxPer = CType(rowT.FindControl("hidFMrpTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.TAlias = (CType(rowT.FindControl("hidFAlias"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    item.TaxRequired = (CType(rowT.FindControl("hidFFreeQtyTaxRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    item.AmtSaleTax = (CType(rowT.FindControl("hidFAmtSaleTax"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)

                                    ' Discount percent and amount are stored as typed, so the
                                    ' ownership test below reads them through Val.
                                    item.DisPer = (CType(rowT.FindControl("txtFdisPer"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                                    item.DisAmt = (CType(rowT.FindControl("txtFdisAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                                    item.CGSTratio = CType(rowT.FindControl("hidFCGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.SGSTratio = CType(rowT.FindControl("hidFSGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.CGSTper = CType(rowT.FindControl("hidFCGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.SGSTper = CType(rowT.FindControl("hidFSGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.CGSTrate = CType(rowT.FindControl("hidFCGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.SGSTrate = CType(rowT.FindControl("hidFSGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    If Val(item.DisAmt) > 0 And Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0 Then
                                        If blnCheckEachDiscount = False Then
                                            txtEachDisPer.Disabled = True
                                            txtEachDisAmt.Disabled = True
                                            BTNeachDiscountApply.Disabled = True
                                            blnCheckEachDiscount = True
                                        End If
                                    Else
                                        If Val(item.DisAmt) > 0 Then
                                            If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                                                If blnCheckEachDiscount = False Then
                                                    txtEachDisPer.Disabled = False
                                                    txtEachDisAmt.Disabled = False
                                                    BTNeachDiscountApply.Disabled = False
                                                End If

                                            End If
                                        Else
                                            If Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                                                If blnCheckEachDiscount = False Then
                                                    txtEachDisPer.Disabled = False
                                                    txtEachDisAmt.Disabled = False
                                                    BTNeachDiscountApply.Disabled = False
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' MRP values and the calculated value are stored as typed. The
                                    ' MRP unit comes from its hidden copy.
                                    item.OrgMRP = (CType(rowT.FindControl("txtForgMRP"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                                    item.MRP = (CType(rowT.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value)
                                    item.MRPqtyUnit = CType(rowT.FindControl("hidFMRPqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    item.CalculatedValue = (CType(rowT.FindControl("txtFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputText).Value)

                                    item.OtherChargesCalculated = CType(rowT.FindControl("hidFOtherChargesCalculated"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                                    'Code for other charges item

                                    Dim otherchargeitem As ItemWiseOtherCharges
                                    Dim rptForOtherCharges As Repeater
                                    ' The row's charges are replaced entirely by the item-level
                                    ' popup contents. EditRow loaded that popup with the row's
                                    ' charges, so charges left untouched come back unchanged.
                                    rptForOtherCharges = rptOtherChargesForItem
                                    otherchargeitemwise = New List(Of ItemWiseOtherCharges)
                                    slnootherchargeiteminLoop = 0
                                    For Each RptFOtherCharges As RepeaterItem In rptForOtherCharges.Items
                                        otherchargeitem = New ItemWiseOtherCharges
                                        slnootherchargeiteminLoop += 1
                                        otherchargeitem.Slno = slnootherchargeiteminLoop
                                        otherchargeitem.ChargesName = CType(RptFOtherCharges.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                                        otherchargeitem.ChargesCode = CType(RptFOtherCharges.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                                        otherchargeitem.ChargesAlias = CType(RptFOtherCharges.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                                        otherchargeitem.Amount = CType(RptFOtherCharges.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value
                                        otherchargeitemwise.Add(otherchargeitem)
                                    Next
                                    item.OtherChargesList = otherchargeitemwise
                                End If
                            Next
                        End If

                        ' Rebinding replaces the posted rows with the list. The dropdowns, nested
                        ' repeaters and enabled states must then be restored in the loop below.
                        rptPOPUPGrnBatches.DataSource = grvBatchesnew
                        rptPOPUPGrnBatches.DataBind()
                        ' Select Batches is enabled only while at least one batch is listed.
                        If rptPOPUPGrnBatches.Items.Count > 0 Then
                            BTNselectBatches.Attributes.Remove("disabled")
                        Else

                            BTNselectBatches.Attributes.Add("disabled", "disabled")
                        End If
                        ' The unit list is fixed to N, B and P, the same codes the stock
                        ' conversion recognises. Rows.Add copies the array's values, so clearing
                        ' and reusing the array leaves rows already added unchanged.
                        Dim dt As New DataTable
                        dt.Columns.Add("Unit")
                        dt.Columns.Add("Uname")

                        ' A two-element array, one text and one value, reused for each of the
                        ' three unit rows.
                        Dim row(1) As String
                        row(0) = "N"
                        row(1) = "No"

                        dt.Rows.Add(row)

                        Array.Clear(row, 0, row.Length)
                        row(0) = "B"
                        row(1) = "Box"

                        dt.Rows.Add(row)
                        Array.Clear(row, 0, row.Length)
                        row(0) = "P"
                        row(1) = "Pack"

                        dt.Rows.Add(row)
                        Array.Clear(row, 0, row.Length)

                        With rptPOPUPGrnBatches

                            ' DataBind recreated the rows, so each row's three unit dropdowns,
                            ' nested charges, batch-field state and delete image are restored one
                            ' row at a time.
                            For j = 0 To rptPOPUPGrnBatches.Items.Count - 1

                                Dim ddlqty As New DropDownList
                                ddlqty = CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlqtyunit"), DropDownList)

                                ddlqty.DataSource = dt
                                ddlqty.DataTextField = "Uname"
                                ddlqty.DataValueField = "Unit"
                                ' DataBind fills the dropdown with N, B and P. The selection comes
                                ' from the hidden unit the list just bound into the row.
                                ddlqty.DataBind()
                                ' On postback, a hidden unit that is not N, B or P makes this
                                ' SelectedValue setter throw, ending in the Catch.
                                ddlqty.SelectedValue = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value


                                Dim ddlFreeqty As New DropDownList
                                ddlFreeqty = CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlfreeqtyunit"), DropDownList)

                                ddlFreeqty.DataSource = dt
                                ddlFreeqty.DataTextField = "Uname"
                                ddlFreeqty.DataValueField = "Unit"
                                ddlFreeqty.DataBind()
                                ' The free-quantity unit dropdown is restored the same way, from
                                ' hidFreeQtyUnit.
                                ddlFreeqty.SelectedValue = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                                Dim ddlMrpqty As New DropDownList
                                ddlMrpqty = CType(rptPOPUPGrnBatches.Items(j).FindControl("ddlmrpqtyunit"), DropDownList)
                                ddlMrpqty.DataSource = dt
                                ddlMrpqty.DataTextField = "Uname"
                                ddlMrpqty.DataValueField = "Unit"
                                ddlMrpqty.DataBind()
                                ' The MRP unit dropdown is restored from hidUnitMRP.
                                ddlMrpqty.SelectedValue = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidUnitMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                                Dim rptItemBatchOtherCharges As Repeater
                                Dim otherchargeitem As ItemWiseOtherCharges
                                ' Charges are copied into rptotherchargesitemwise only when
                                ' rptItemOtherChargesInBatchRow has rows. An empty one leaves
                                ' whatever DataBind produced.
                                rptItemBatchOtherCharges = CType(rptPOPUPGrnBatches.Items(j).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                                ' A fresh list per row, numbered from 1, built from the charges
                                ' held in the row's second nested repeater.
                                otherchargeitemwise = New List(Of ItemWiseOtherCharges)
                                slnootherchargeiteminLoop1 = 0
                                For Each RptItemOtherChargesRow As RepeaterItem In rptItemBatchOtherCharges.Items
                                    slnootherchargeiteminLoop1 += 1
                                    otherchargeitem = New ItemWiseOtherCharges
                                    With otherchargeitem
                                        .Slno = slnootherchargeiteminLoop1
                                        .ChargesCode = CType(RptItemOtherChargesRow.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                                        .ChargesName = CType(RptItemOtherChargesRow.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                                        .ChargesAlias = CType(RptItemOtherChargesRow.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                                        .Amount = CType(RptItemOtherChargesRow.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value
                                    End With
                                    otherchargeitemwise.Add(otherchargeitem)
                                Next
                                ' Rows that need no batch get batch and expiry disabled and
                                ' emptied. Type "G" rows are disabled but keep their values. All
                                ' others are editable.
                                If CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "N" Then
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), HtmlControls.HtmlInputText).Disabled = True
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtexpdate"), HtmlControls.HtmlInputText).Disabled = True
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), HtmlControls.HtmlInputText).Value = ""
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtexpdate"), HtmlControls.HtmlInputText).Value = ""
                                ElseIf CType(rptPOPUPGrnBatches.Items(j).FindControl("hidPdcType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "G" Then
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), HtmlControls.HtmlInputText).Disabled = True
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtexpdate"), HtmlControls.HtmlInputText).Disabled = True

                                Else
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), HtmlControls.HtmlInputText).Disabled = False
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtexpdate"), HtmlControls.HtmlInputText).Disabled = False
                                End If
                                ' Only a non-empty list rebinds rptotherchargesitemwise. With no
                                ' charges in rptItemOtherChargesInBatchRow, the nested repeater
                                ' keeps what the outer DataBind gave it.
                                If otherchargeitemwise.Count > 0 Then
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("rptotherchargesitemwise"), Repeater).DataSource = otherchargeitemwise
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("rptotherchargesitemwise"), Repeater).DataBind()
                                End If
                                ' disableofferitem runs for each row after its controls are
                                ' restored, with the row index.
                                disableofferitem(j)
                                ' For item type G or P the delete image is hidden on every batch
                                ' row. The display style set below cannot bring it back, since a
                                ' control with Visible False is not rendered.
                                If (Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFtypeCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) = "G" Or Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFtypeCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) = "P") Then
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("imgDelete"), ImageButton).Visible = False
                                Else
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("imgDelete"), ImageButton).Visible = True
                                End If
                            Next
                        End With
                        ' Saved-batch locking applies only when hdnHeldPucSlNo is blank or not
                        ' positive. The key is the item code, a hyphen and the batch number: item
                        ' "IT01" with batch "B7" gives "IT01-B7", searched for as a whole entry of
                        ' hdnSavedBatches. A found batch loses its delete image and offer
                        ' checkbox.
                        If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
                            For Each batchRow As RepeaterItem In rptPOPUPGrnBatches.Items
                                Dim batchdeleteidentifierstring As String = ""
                                ' The item code is taken from the item entry row for every batch,
                                ' so all keys in one pass share the same prefix.
                                batchdeleteidentifierstring = Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFitemCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "-"
                                batchdeleteidentifierstring = batchdeleteidentifierstring & CType(batchRow.FindControl("hidBatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                If ContainsSavedKey(hdnSavedBatches.Value, batchdeleteidentifierstring) Then
                                    ' Here the delete image is hidden through the display style
                                    ' rather than Visible, and the offer checkbox through its
                                    ' Enabled property.
                                    CType(batchRow.FindControl("imgDelete"), System.Web.UI.WebControls.ImageButton).Style.Add("display", "none")
                                    CType(batchRow.FindControl("chkofferitem"), System.Web.UI.WebControls.CheckBox).Enabled = False
                                Else
                                    CType(batchRow.FindControl("imgDelete"), System.Web.UI.WebControls.ImageButton).Style.Remove("display")
                                    CType(batchRow.FindControl("chkofferitem"), System.Web.UI.WebControls.CheckBox).Enabled = True
                                End If
                            Next
                        End If

                        ' When hidexpbatch is "Y", the entry row is prefilled with the latest
                        ' batch stored for the item at the session's store counter. The expiry is
                        ' shown as dd/MM/yyyy.
                        If hidexpbatch.Value = "Y" Then

                            Dim rowExpBatch As Control
                            ' The entry row to prefill is the repeater's last control, the same
                            ' one the validations read.
                            rowExpBatch = rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0)

                            Dim dtBatch As New DataTable
                            Dim itemCodeold As String
                            itemCodeold = Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFitemCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            ' The lookup uses the trimmed item code and the session's store
                            ' counter. Only the first returned row is used.
                            dtBatch = New PharmacyStoreBLL().GetLatestBachDetails(itemCodeold, Trim(HttpContext.Current.Session("StoreCounter")))
                            ' With no stored batch the entry row is left as it was.
                            If dtBatch.Rows.Count > 0 Then
                                CType(rowExpBatch.FindControl("hidFbatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Trim(dtBatch.Rows(0).Item("itc_batchno"))
                                ' The hidden expiry gets the raw text of the stored value, while
                                ' the visible field gets the formatted date. A DBNull expiry
                                ' leaves the hidden copy blank and the visible field unchanged.
                                CType(rowExpBatch.FindControl("hidFexpDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Trim(dtBatch.Rows(0).Item("itd_expdate").ToString())
                                CType(rowExpBatch.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Value = Trim(dtBatch.Rows(0).Item("itc_batchno"))
                                If Not IsDBNull(dtBatch.Rows(0).Item("itd_expdate")) Then
                                    CType(rowExpBatch.FindControl("txtFexpDate"), System.Web.UI.HtmlControls.HtmlInputText).Value = New GenFunction().GetDateString(CDate(dtBatch.Rows(0).Item("itd_expdate")), "dd/MM/yyyy")
                                End If
                            End If
                        End If

                        ' Clearing hdnPOPUPMode at the end makes the next AddRow add rather than
                        ' edit, even when this one updated a row.
                        ViewState("Added") = "Y"
                        ' The batch popup script is scheduled after every completed add or edit.
                        _genFun.RunScript(Me, "callBatchInfo();", True)
                        ' Called after each successful add, as also in DeleteRow and ClearTxt, and
                        ' at the start of EditRow's popup loading.
                        InitializeOtherChargesPopupRepeater()
                        ' Focus goes to the batch field for batch-required items, otherwise
                        ' straight to quantity.
                        If Trim(CType(rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) = "Y" Then
                            rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFbatchNo").Focus()
                        Else
                            rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFqty").Focus()
                        End If
                        hdnPOPUPMode.Value = ""
                    End If
                Case "DeleteRow"

                    ' dtnew collects the surviving rows in their original order.
                    Dim dtnew As New List(Of BatchListWithOtherCharges)
                    For Each batchItem As BatchListWithOtherCharges In grvBatchesnew
                        ' Deletion keeps every row whose Slno differs from the argument. Survivors
                        ' are renumbered 1..n as the next postback would, so deleting 2 of 1, 2, 3
                        ' binds 1 and 2.
                        If (batchItem.Slno <> e.CommandArgument) Then
                            ' Renumbering by dtnew.Count keeps the serials gap-free before they
                            ' are bound.
                            batchItem.Slno = dtnew.Count + 1
                            dtnew.Add(batchItem)
                        End If
                    Next

                    ' The filtered list replaces the repeater rows. This path runs no validation
                    ' and no duplicate check.
                    rptPOPUPGrnBatches.DataSource = dtnew
                    rptPOPUPGrnBatches.DataBind()
                    ' The Select Batches button is disabled when the last batch has been deleted.
                    If rptPOPUPGrnBatches.Items.Count > 0 Then
                        BTNselectBatches.Attributes.Remove("disabled")
                    Else

                        BTNselectBatches.Attributes.Add("disabled", "disabled")
                    End If
                    Dim dt As New DataTable
                    dt.Columns.Add("Unit")
                    dt.Columns.Add("Uname")

                    Dim row(1) As String
                    row(0) = "N"
                    row(1) = "No"

                    dt.Rows.Add(row)

                    Array.Clear(row, 0, row.Length)
                    row(0) = "B"
                    row(1) = "Box"

                    dt.Rows.Add(row)
                    Array.Clear(row, 0, row.Length)
                    row(0) = "P"
                    row(1) = "Pack"

                    dt.Rows.Add(row)
                    Array.Clear(row, 0, row.Length)

                    With rptPOPUPGrnBatches
                        ' The restore loop matches AddRow's, except that delete images are not
                        ' hidden here for item type G or P.
                        For i = 0 To rptPOPUPGrnBatches.Items.Count - 1

                            Dim ddlqty As New DropDownList
                            ddlqty = CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlqtyunit"), DropDownList)

                            ddlqty.DataSource = dt
                            ddlqty.DataTextField = "Uname"
                            ddlqty.DataValueField = "Unit"
                            ddlqty.DataBind()
                            ' The dropdown selection comes from the hidden unit of the rebound
                            ' row, as in AddRow.
                            ddlqty.SelectedValue = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value


                            Dim ddlFreeqty As New DropDownList
                            ddlFreeqty = CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlfreeqtyunit"), DropDownList)

                            ddlFreeqty.DataSource = dt
                            ddlFreeqty.DataTextField = "Uname"
                            ddlFreeqty.DataValueField = "Unit"
                            ddlFreeqty.DataBind()
                            ddlFreeqty.SelectedValue = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            Dim ddlMrpqty As New DropDownList
                            ddlMrpqty = CType(rptPOPUPGrnBatches.Items(i).FindControl("ddlmrpqtyunit"), DropDownList)

                            ddlMrpqty.DataSource = dt
                            ddlMrpqty.DataTextField = "Uname"
                            ddlMrpqty.DataValueField = "Unit"
                            ddlMrpqty.DataBind()
                            ddlMrpqty.SelectedValue = CType(rptPOPUPGrnBatches.Items(i).FindControl("hidUnitMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            Dim rptItemBatchOtherCharges As Repeater
                            rptItemBatchOtherCharges = CType(rptPOPUPGrnBatches.Items(i).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                            otherchargeitemwise = New List(Of ItemWiseOtherCharges)
                            slnootherchargeiteminLoop = 0
                            Dim otherchargeitem As ItemWiseOtherCharges
                            For Each RptItemOtherChargesRow As RepeaterItem In rptItemBatchOtherCharges.Items
                                slnootherchargeiteminLoop += 1
                                otherchargeitem = New ItemWiseOtherCharges
                                With otherchargeitem
                                    .Slno = slnootherchargeiteminLoop
                                    .ChargesCode = CType(RptItemOtherChargesRow.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                                    .ChargesName = CType(RptItemOtherChargesRow.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                                    .ChargesAlias = CType(RptItemOtherChargesRow.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                                    .Amount = CType(RptItemOtherChargesRow.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value
                                End With
                                otherchargeitemwise.Add(otherchargeitem)
                            Next
                            ' Batch-required and type-G rows get the same enabled and emptied
                            ' states as after an add.
                            If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "N" Then
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtbatch"), HtmlControls.HtmlInputText).Disabled = True
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtexpdate"), HtmlControls.HtmlInputText).Disabled = True
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtbatch"), HtmlControls.HtmlInputText).Value = ""
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtexpdate"), HtmlControls.HtmlInputText).Value = ""
                            ElseIf CType(rptPOPUPGrnBatches.Items(i).FindControl("hidPdcType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "G" Then
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtbatch"), HtmlControls.HtmlInputText).Disabled = True
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtexpdate"), HtmlControls.HtmlInputText).Disabled = True

                            Else
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtbatch"), HtmlControls.HtmlInputText).Disabled = False
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("txtexpdate"), HtmlControls.HtmlInputText).Disabled = False
                            End If
                            If otherchargeitemwise.Count > 0 Then
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("rptotherchargesitemwise"), Repeater).DataSource = otherchargeitemwise
                                CType(rptPOPUPGrnBatches.Items(i).FindControl("rptotherchargesitemwise"), Repeater).DataBind()
                            End If
                            ' disableofferitem is called for each surviving row, with its new
                            ' index.
                            disableofferitem(i)
                            Dim batchdeleteidentifierstring As String = ""
                            batchdeleteidentifierstring = Trim(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFitemCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) & "-"
                            batchdeleteidentifierstring = batchdeleteidentifierstring & CType(rptPOPUPGrnBatches.Items(i).FindControl("hidBatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            ' Same saved-batch rule as in AddRow; here the checkbox is switched
                            ' through its disabled attribute.
                            If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
                                If ContainsSavedKey(hdnSavedBatches.Value, batchdeleteidentifierstring) Then
                                    CType(rptPOPUPGrnBatches.Items(i).FindControl("imgDelete"), System.Web.UI.WebControls.ImageButton).Style.Add("display", "none")
                                    ' The checkbox is disabled through its raw attribute, not
                                    ' through Enabled as in AddRow.
                                    CType(rptPOPUPGrnBatches.Items(i).FindControl("chkofferitem"), System.Web.UI.WebControls.CheckBox).Attributes.Add("disabled", "disabled")
                                Else
                                    CType(rptPOPUPGrnBatches.Items(i).FindControl("imgDelete"), System.Web.UI.WebControls.ImageButton).Style.Remove("display")
                                    CType(rptPOPUPGrnBatches.Items(i).FindControl("chkofferitem"), System.Web.UI.WebControls.CheckBox).Attributes.Remove("disabled")
                                End If
                            End If

                        Next
                    End With
                    ' Same closing pair as a successful add. hdnPOPUPMode is left as it was, so a
                    ' pending edit is matched later against the renumbered serials.
                    _genFun.RunScript(Me, "callBatchInfo();", True)
                    InitializeOtherChargesPopupRepeater()

                    'editing a row
                Case "EditRow"
                    ' Mode "E" makes the next AddRow update a row instead of adding one;
                    ' hidFitemSlno below records which row.
                    hdnPOPUPMode.Value = "E"
                    ' The command argument is compared with each row's hidSlno text. Only the
                    ' matching row is copied into the entry row.
                    For j = 0 To rptPOPUPGrnBatches.Items.Count - 1
                        If e.CommandArgument = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value Then
                            Dim rowT As Control
                            ' The same entry row that AddRow validates and reads.
                            rowT = rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0)
                            ' Each field is copied into both its visible and its hidden entry
                            ' field, because AddRow reads some values from visible inputs and
                            ' others from hidden ones.
                            CType(rowT.FindControl("hidFBSaved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBSaved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            ' The listed row's hidden batch number fills both the visible and the
                            ' hidden batch field of the entry row.
                            CType(rowT.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFbatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Purchase-order and actual quantities travel through hidden fields
                            ' only, so the edit branch of AddRow finds them unchanged.
                            CType(rowT.FindControl("HidFTempPoQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            CType(rowT.FindControl("HidFTempPoFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("HidFTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("HidTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            CType(rowT.FindControl("HidFActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("HidActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("HidFActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("HidActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            ' For an offer item, quantity, its unit and the other-charges button
                            ' are locked in the entry row and tax is shown as 0.00. This matches
                            ' the zero tax the list always stores for offer items.
                            If CType(rptPOPUPGrnBatches.Items(j).FindControl("chkofferitem"), System.Web.UI.WebControls.CheckBox).Checked Then
                                ' The offer flag is copied to the entry row's checkbox. The edit
                                ' branch of AddRow reads that checkbox to decide between zero tax
                                ' and the typed tax.
                                CType((rowT.FindControl("chkFofferitem")), System.Web.UI.WebControls.CheckBox).Checked = True
                                CType(rowT.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                CType(rowT.FindControl("DRPFqtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Disabled = True
                                CType(rowT.FindControl("BTNaddOtherCharges"), System.Web.UI.WebControls.Button).Enabled = False
                                CType(rowT.FindControl("txtFtaxAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value = "0.00"
                            Else
                                CType((rowT.FindControl("chkFofferitem")), System.Web.UI.WebControls.CheckBox).Checked = False
                                CType(rowT.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = False
                                CType(rowT.FindControl("DRPFqtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Disabled = False
                                CType(rowT.FindControl("BTNaddOtherCharges"), System.Web.UI.WebControls.Button).Enabled = True
                                ' A non-offer row shows its stored tax amount in the entry row.
                                CType(rowT.FindControl("txtFtaxAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidTaxAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            End If

                            ' These hidden copies are what the edit branch of AddRow writes back,
                            ' so the row keeps its serial, flag and type.
                            CType(rowT.FindControl("hidFItcSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidItcSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFItcFlag"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidItcFlag"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFbatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFPdcType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidPdcType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Expiry goes to both the visible and the hidden entry field as the
                            ' stored text.
                            CType(rowT.FindControl("txtFexpDate"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidExpDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFexpDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidExpDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Units are set on the entry row's HtmlSelect dropdowns and on their
                            ' hidden copies. The add and edit paths read the hidden copy.
                            CType(rowT.FindControl("DRPFqtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Quantity is copied to both the visible and the hidden entry field.
                            CType(rowT.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFqty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value


                            CType(rowT.FindControl("DRPFfreeQtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFfreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Free quantity is copied into the visible field only. The edit branch
                            ' of AddRow reads that visible field.
                            CType(rowT.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Rate goes to both the visible and the hidden entry field.
                            CType(rowT.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidRate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidRate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Tax percentages, alias, the free-quantity-tax flag and the sale-tax
                            ' amount are copied into the entry row's hidden fields for the edit
                            ' branch of AddRow.
                            CType(rowT.FindControl("hidFPurTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidPurTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFSaleTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSaleTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFMrpTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidMrpTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFAlias"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidAlias"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFFreeQtyTaxRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidFreeQtyTaxRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFAmtSaleTax"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidAmtSaleTax"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Discount percent and amount each fill both the hidden and the
                            ' visible entry field.
                            CType(rowT.FindControl("hidFDisPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("txtFdisPer"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFdisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("txtFdisAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidDisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Original MRP is copied to the visible field only, while MRP and its
                            ' unit go to both the visible and the hidden copies.
                            CType(rowT.FindControl("txtForgMRP"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidOrgMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFMRPqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidUnitMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("DRPFMRPqtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidUnitMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFmrp"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' The calculated value goes to both the visible and the hidden entry
                            ' field.
                            CType(rowT.FindControl("txtFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' The other-charges total and batch cess are copied to hidden fields
                            ' for the edit branch of AddRow.
                            CType(rowT.FindControl("hidFOtherChargesCalculated"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidOtherChargesCalculated"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFBatchCess"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchCess"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' GST ratios, percentages and rates are copied to the entry row's
                            ' hidden fields. The edit branch of AddRow reads the rates from these
                            ' hidden fields, not from the visible rate boxes.
                            CType(rowT.FindControl("hidFCGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFSGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value


                            CType(rowT.FindControl("hidFCGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFSGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            CType(rowT.FindControl("hidFCGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidCGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            CType(rowT.FindControl("hidFSGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                            ' Cess percent is carried as a number; a blank value becomes 0.
                            CType(rowT.FindControl("hidFCessPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = Val(CType(rptPOPUPGrnBatches.Items(j).FindControl("hiItemCessPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            ' The edit branch of AddRow matches this value against Slno to find
                            ' the row to update.
                            CType(rowT.FindControl("hidFitemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value


                            Dim rptRptOtherChargesbatchwise As Repeater
                            Dim otherchargeitem As ItemWiseOtherCharges
                            ' The edit reads charges from rptItemOtherChargesInBatchRow, not from
                            ' rptotherchargesitemwise, which CallOtherChargeItemWise reads.
                            rptRptOtherChargesbatchwise = CType(rptPOPUPGrnBatches.Items(j).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                            otherchargeitemwise = New List(Of ItemWiseOtherCharges)
                            slnootherchargeiteminLoop = 0
                            For Each RptRptOtherChargesItem As RepeaterItem In rptRptOtherChargesbatchwise.Items
                                slnootherchargeiteminLoop += 1
                                otherchargeitem = New ItemWiseOtherCharges
                                With otherchargeitem
                                    .Slno = slnootherchargeiteminLoop
                                    .ChargesCode = CType(RptRptOtherChargesItem.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                                    .ChargesName = CType(RptRptOtherChargesItem.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                                    .ChargesAlias = CType(RptRptOtherChargesItem.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                                    .Amount = CType(RptRptOtherChargesItem.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value
                                End With
                                otherchargeitemwise.Add(otherchargeitem)
                            Next
                            ' The item-level charges popup is reset, then loaded with this batch's
                            ' charges so it shows them for the row being edited.
                            InitializeOtherChargesPopupRepeater()
                            ' The popup is rebound to a list holding only this batch's charges.
                            rptOtherChargesForItem.DataSource = otherchargeitemwise
                            rptOtherChargesForItem.DataBind()
                            'code for expiry date and batch disabled if batch not required

                            If CType(rowT.FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "N" Then
                                CType(rowT.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Value = ""
                                CType(rowT.FindControl("txtFexpDate"), System.Web.UI.HtmlControls.HtmlInputText).Value = ""
                                ' The entry fields are blanked on the server and again by client
                                ' script, and the client script disables them and moves focus to
                                ' quantity.
                                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').attr('disabled', 'disabled');$('#divBatchInfo').find('input[id*=txtFexpDate]').attr('disabled', 'disabled');$('#divBatchInfo').find('input[id*=txtFqty]').focus();", True)
                                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').val('');$('#divBatchInfo').find('input[id*=txtFexpDate]').val('');", True)
                            Else
                                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').removeAttr('disabled');$('#divBatchInfo').find('input[id*=txtFexpDate]').removeAttr('disabled');$('#divBatchInfo').find('input[id*=txtFbatchNo]').focus();", True)

                            End If

                        End If
                    Next
                    ' hidEditBatchCliked is cleared whether or not a row matched the argument.
                    hidEditBatchCliked.Value = ""
                ' Opens the charges popup for one listed batch. A batch-required row must have a
                ' batch number in its visible field first, and "y" in either case counts as
                ' required.
                Case "CallOtherChargeItemWise"
                    For j = 0 To rptPOPUPGrnBatches.Items.Count - 1
                        If e.CommandArgument = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value Then
                            Dim strbatchNumberforcheck, batchrequired As String
                            ' The check reads the row's visible batch box, not its hidden copy, so
                            ' a batch number typed in this postback counts.
                            strbatchNumberforcheck = CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), System.Web.UI.HtmlControls.HtmlInputText).Value
                            batchrequired = CType(rptPOPUPGrnBatches.Items(j).FindControl("hidBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            If Len(Trim(strbatchNumberforcheck)) <= 0 Then
                                ' The flag is upper-cased and trimmed, so "y" or " Y " counts as
                                ' required, unlike the exact "Y" tests in AddRow.
                                If Trim(batchrequired.ToUpper()) = "Y" Then
                                    _genFun.RunScript(Me, "ShowError('Warning', 'Specify Batch First');callBatchInfo();disableqtyforofferitem();", True)
                                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtbatch"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                                    ' Leaving here keeps the popup closed and skips all shared
                                    ' closing steps.
                                    Exit Sub

                                End If

                            End If
                        End If
                    Next
                    ' hdnslnoforOC records the batch serial the popup was opened for.
                    hdnslnoforOC.Value = e.CommandArgument

                    For i = 0 To rptPOPUPGrnBatches.Items.Count - 1
                        ' The matching row is looked up again in a second pass, after the batch
                        ' check has passed.
                        If CType(rptPOPUPGrnBatches.Items(i).FindControl("hidSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = e.CommandArgument Then
                            Dim rptOtherchargesBatchwise As Repeater
                            ' Charges are read from the row's rptotherchargesitemwise, the
                            ' repeater that the row scan and the rebinding loops keep current.
                            rptOtherchargesBatchwise = CType(rptPOPUPGrnBatches.Items(i).FindControl("rptotherchargesitemwise"), Repeater)
                            Dim otherchargeitem As ItemWiseOtherCharges
                            otherchargeitemwise = New List(Of ItemWiseOtherCharges)
                            slnootherchargeiteminLoop = 0
                            For Each RptOtherChargesItem As RepeaterItem In rptOtherchargesBatchwise.Items
                                slnootherchargeiteminLoop += 1
                                otherchargeitem = New ItemWiseOtherCharges
                                With otherchargeitem
                                    .Slno = slnootherchargeiteminLoop
                                    .ChargesCode = CType(RptOtherChargesItem.FindControl("hidChargesCode"), HtmlControls.HtmlInputHidden).Value
                                    .ChargesName = CType(RptOtherChargesItem.FindControl("hidChargesName"), HtmlControls.HtmlInputHidden).Value
                                    .ChargesAlias = CType(RptOtherChargesItem.FindControl("hidAlias"), HtmlControls.HtmlInputHidden).Value
                                    .Amount = CType(RptOtherChargesItem.FindControl("hidAmount"), HtmlControls.HtmlInputHidden).Value

                                End With
                                otherchargeitemwise.Add(otherchargeitem)
                            Next

                            ' The popup is bound to the charges currently on that row, and only
                            ' the item-wise select button is shown.
                            rptOtherChargesForItem.DataSource = otherchargeitemwise
                            ' Only a matching row rebinds the popup. With no match, the popup
                            ' keeps its previous contents.
                            rptOtherChargesForItem.DataBind()
                        End If
                    Next


                    _genFun.RunScript(Me, "callOtherChargesForItem(this);callBatchInfo();", True)
                    ' The charges popup panel is made visible on the server as well as through the
                    ' client script.
                    divOtherChargesForItem.Visible = True

                    ' Only one select button is visible. Which one is visible tells the popup
                    ' whether its result belongs to a listed batch or to the entry row.
                    BTNselectItemOtherCharges.Visible = False
                    BTNselectItemOtherChargesItemWise.Visible = True
                    ' Focus goes to the charge name in the popup's entry row, the last control of
                    ' rptOtherChargesForItem.
                    rptOtherChargesForItem.Controls((rptOtherChargesForItem.Controls.Count - 1)).Controls(0).FindControl("txtFChargesName").Focus()
                    _genFun.RunScript(Me, "disableqtyforofferitem();", True)
                ' Same check for the entry row, but against the hidden copy hidFbatchNo. The popup
                ' keeps its current contents, and only the plain select button is shown.
                Case "CallOtherCharge"
                    Dim rowT As Control
                    ' The entry row is checked rather than a listed row.
                    rowT = rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0)
                    Dim strbatchNumberforcheck, batchrequired As String
                    strbatchNumberforcheck = CType(rowT.FindControl("hidFbatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    batchrequired = CType(rowT.FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    If Len(Trim(strbatchNumberforcheck)) <= 0 Then
                        ' Same case-insensitive required test as for a listed row.
                        If Trim(batchrequired.ToUpper()) = "Y" Then
                            _genFun.RunScript(Me, "ShowError('Warning', 'Specify Batch First');callBatchInfo();disableqtyforofferitem();", True)
                            Exit Sub
                        End If

                    End If
                    _genFun.RunScript(Me, "callOtherChargesForItem(this);disableqtyforofferitem();", True)
                    ' The popup is shown with whatever charges it already holds for the entry row.
                    divOtherChargesForItem.Visible = True

                    ' The plain select button is shown for the entry row, the reverse of the
                    ' listed-row case.
                    BTNselectItemOtherCharges.Visible = True
                    BTNselectItemOtherChargesItemWise.Visible = False
                    rptOtherChargesForItem.Controls((rptOtherChargesForItem.Controls.Count - 1)).Controls(0).FindControl("txtFChargesName").Focus()
                ' Cleared fields are set to a single space rather than empty. The Trim-length and
                ' Val checks in this method treat " " as blank and zero.
                Case "ClearTxt"
                    Dim rowClear As Control
                    rowClear = rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0)
                    ' The batch number is reset to a single space in both its visible and hidden
                    ' fields.
                    CType(rowClear.FindControl("txtFbatchNo"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFbatchNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFTempPOQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("HidFTempPoQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("HidFTempPoFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("HidFTempPoFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("HidFActualQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("HidFActualFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")

                    ' The offer state is reset: checkbox cleared, quantity unlocked and the
                    ' other-charges button re-enabled.
                    CType((rowClear.FindControl("chkFofferitem")), System.Web.UI.WebControls.CheckBox).Checked = False
                    CType(rowClear.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = False
                    CType(rowClear.FindControl("BTNaddOtherCharges"), System.Web.UI.WebControls.Button).Enabled = True
                    ' A single space here is neither "Y" nor "N", so the mandatory batch and
                    ' expiry checks in AddRow do not fire until the flag is set again.
                    CType(rowClear.FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFexpDate"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFqty"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFqty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFfreeQty"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFrate"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFtaxAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFtaxAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFtaxType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFPurTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFSaleTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFMrpTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFAlias"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFFreeQtyTaxRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFAmtSaleTax"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFBatchCess"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    ' The cess percent is emptied rather than spaced. Val reads it as 0 either
                    ' way.
                    CType(rowClear.FindControl("hidFCessPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = ""
                    CType(rowClear.FindControl("txtFdisPer"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFdisPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFdisAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFdisAmt"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtForgMRP"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidForgMRP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFMRPqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFmrp"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFmrp"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFrmrpChanged"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFOtherChargesCalculated"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFcalculatedValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFOtherChargesCalculated"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    ' Units go back to N in both the dropdowns and their hidden copies, since
                    ' AddRow prefers the hidden copy.
                    CType(rowClear.FindControl("DRPFqtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Value = "N"
                    CType(rowClear.FindControl("DRPFfreeQtyUnit"), System.Web.UI.HtmlControls.HtmlSelect).Value = "N"
                    CType(rowClear.FindControl("hidFqtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "N"
                    CType(rowClear.FindControl("hidFfreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "N"
                    ' GST ratios, percentages and rates are reset in the hidden fields and in the
                    ' two visible rate boxes.
                    CType(rowClear.FindControl("hidFCGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFSGSTratio"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFCGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFSGSTper"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFCGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("hidFSGSTrate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFCGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    CType(rowClear.FindControl("txtFSGSTrate"), System.Web.UI.HtmlControls.HtmlInputText).Value = CStr(" ")
                    ' The same closing client call as after an add.
                    _genFun.RunScript(Me, "callBatchInfo();", True)
                    InitializeOtherChargesPopupRepeater()

                    ' Focus returns to the batch field of the cleared entry row.
                    rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFbatchNo").Focus()
                    ' Clearing the mode means the next AddRow adds a new batch even if EditRow ran
                    ' before.
                    hdnPOPUPMode.Value = ""
                    ' The pending-edit click flag is cleared along with the mode.
                    hidEditBatchCliked.Value = ""
            End Select

            ' Only editmode "Y" in the request applies the locks below. Any other non-blank value
            ' re-enables the item entry row, and a blank value does neither.
            If Len(Trim(Request("editmode"))) > 0 Then
                ' Only "Y" after trimming counts as edit mode. Other non-blank values take the
                ' unlocking branch.
                If Trim(Request("editmode")) = "Y" Then
                    Dim strItemCode As String
                    ' The item code is read untrimmed from the item entry row and tested for
                    ' non-blank text.
                    strItemCode = CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFitemCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    ' With no item chosen, edit mode changes nothing in the item entry row and
                    ' runs no stock checks.
                    If Len(Trim(strItemCode)) > 0 Then
                        ' The add image starts enabled. The displayed-batch check below may
                        ' disable it again in this same request.
                        CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("imgAdd"), Image).Enabled = True
                        ' On a GRN from a purchase order with BlockAdd "Y", item name and code
                        ' stay disabled while the add button is enabled.
                        If hidFromPO.Value = "Y" And Request("BlockAdd") = "Y" Then
                            ' Item name and code stay locked only when both conditions hold. Each
                            ' is an exact, case-sensitive "Y" test.
                            CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemName"), HtmlControls.HtmlInputText).Disabled = True
                            CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemCode"), HtmlControls.HtmlInputText).Disabled = True
                        Else
                            CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemName"), HtmlControls.HtmlInputText).Disabled = False
                            CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemCode"), HtmlControls.HtmlInputText).Disabled = False
                        End If
                        ' Unit and tax type start enabled and are locked again below when a
                        ' displayed batch mismatches.
                        CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtUnit"), HtmlControls.HtmlInputText).Disabled = False
                        CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFtaxTypeName"), HtmlControls.HtmlInputText).Disabled = False
                        strItemCode = Trim(strItemCode).TrimEnd(","c)
                        Dim rowBatch As RepeaterItem
                        Dim qtyinBat As Integer
                        Dim strUnitbat As String
                        Dim intStripQtyBatcheledit As Integer
                        Dim intPackqtyBatcheledit As Integer
                        ' Rows with an empty hdnmedstock are skipped. For the rest, quantity and
                        ' free quantity are brought to the smallest unit before they are compared
                        ' with hdnmedstock. B multiplies by strip and pack, P by strip only, and N
                        ' or any other code stays as entered. Example: 2 boxes with strip 10 and
                        ' pack 5 give 100, plus 1 free pack giving 10, so the row matches only
                        ' when hdnmedstock is 110.
                        For Each rowBatch In rptPOPUPGrnBatches.Items
                            Dim freeQtyinBat As Integer
                            Dim freeStrUnitbat As String
                            ' Only an exactly empty stock figure skips the row. A single space
                            ' passes this test and Val reads it as 0.
                            If Not CType(rowBatch.FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "" Then

                                ' CInt rounds half to even after Val, so a fractional quantity is
                                ' compared as a whole number. 2.5 becomes 2 and 3.5 becomes 4
                                ' before the unit multiplication.
                                qtyinBat = CInt(Val(CType(rowBatch.FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value))
                                strUnitbat = Trim(CType(rowBatch.FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                freeQtyinBat = CInt(Val(CType(rowBatch.FindControl("hidFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value))
                                freeStrUnitbat = Trim(CType(rowBatch.FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)

                                ' Strip and pack default to 1, and a blank or zero setting also
                                ' counts as 1, so the multiplication never zeroes a quantity. Both
                                ' are read from the item entry row, not from the batch row, so
                                ' every batch is converted with the selected item's factors.
                                intStripQtyBatcheledit = 1
                                intPackqtyBatcheledit = 1
                                If CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFStripQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                    ' Val returns a Double that is assigned to an Integer, so a
                                    ' fractional strip quantity is rounded: 2.5 becomes 2 and 3.5
                                    ' becomes 4.
                                    intStripQtyBatcheledit = Val(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFStripQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    If intStripQtyBatcheledit = 0 Then
                                        intStripQtyBatcheledit = 1
                                    End If
                                End If
                                If CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFPackQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                    intPackqtyBatcheledit = Val(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFPackQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    If intPackqtyBatcheledit = 0 Then
                                        intPackqtyBatcheledit = 1
                                    End If
                                End If
                                If strUnitbat = "B" Then
                                    ' Example for P: 3 packs with strip 10 give 30.
                                    qtyinBat = qtyinBat * intStripQtyBatcheledit * intPackqtyBatcheledit

                                ElseIf strUnitbat = "P" Then
                                    qtyinBat = qtyinBat * intStripQtyBatcheledit
                                End If
                                If freeStrUnitbat = "B" Then
                                    freeQtyinBat = freeQtyinBat * intStripQtyBatcheledit * intPackqtyBatcheledit

                                ElseIf freeStrUnitbat = "P" Then
                                    freeQtyinBat = freeQtyinBat * intStripQtyBatcheledit
                                End If
                                ' The lock applies only to rows whose quantity was not changed in
                                ' this popup. hidQtyEdit becomes True when the sync loop sees a
                                ' changed quantity or free quantity. Every row saved through the
                                ' edit branch of AddRow also gets QtyEdit True, so an edited row
                                ' stays editable even when its stock figure no longer matches.
                                ' CBool accepts "True", "False" or a number; any other text,
                                ' including an empty value, throws and ends in the Catch.
                                If Not CBool(CType(rowBatch.FindControl("hidQtyEdit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) Then


                                    ' A row is locked only when hdnmedstock differs from the
                                    ' converted total and hdnGRNapproved is "Y". Every input, the
                                    ' unit dropdowns, the offer checkbox, the other-charges button
                                    ' and the delete image are turned off together. Any later step
                                    ' that re-enables one of them leaves the rest locked.
                                    If Not Val(CType(rowBatch.FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) = (qtyinBat + freeQtyinBat) Then
                                        If hdnGRNapproved.Value = "Y" Then
                                            ' ImageButton1 and the delete image are hidden through
                                            ' Visible, so neither is rendered for a locked row.
                                            CType(rowBatch.FindControl("ImageButton1"), System.Web.UI.WebControls.Image).Visible = False
                                            CType(rowBatch.FindControl("txtbatch"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("txtexpdate"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("ddlqtyunit"), System.Web.UI.WebControls.DropDownList).Enabled = False
                                            CType(rowBatch.FindControl("txtqty"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("ddlfreeqtyunit"), System.Web.UI.WebControls.DropDownList).Enabled = False
                                            CType(rowBatch.FindControl("txtfreeqty"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("txtrate"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("txttaxamt"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("txtdisper"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("txtdisamt"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("txtorgmrp"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("txtmrp"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("txtcalvalue"), System.Web.UI.HtmlControls.HtmlInputText).Disabled = True
                                            CType(rowBatch.FindControl("ddlmrpqtyunit"), System.Web.UI.WebControls.DropDownList).Enabled = False
                                            CType(rowBatch.FindControl("chkofferitem"), System.Web.UI.WebControls.CheckBox).Enabled = False
                                            CType(rowBatch.FindControl("BTNaddOtherCharges"), System.Web.UI.WebControls.Button).Enabled = False
                                            CType(rowBatch.FindControl("imgDelete"), System.Web.UI.WebControls.Image).Visible = False
                                        End If
                                    End If

                                End If
                            End If
                        Next
                        Dim rowBatchdisplayed As RepeaterItem
                        Dim qtyAddedplusOldfrombatchRepeater As Double
                        Dim qtyinBatfromrepeater As Integer
                        Dim freeQtyinBatfromrepeater As Integer
                        Dim strUnitbatfromrepeater As String
                        Dim freeStrUnitbatfromrepeater As String
                        ' Same conversion as for the popup rows, applied to rptDisplayEnteredBatch
                        ' but without the approval test. Any batch whose converted quantity plus
                        ' free quantity differs from hdnmedstock locks the item entry row: add
                        ' button, name, code, unit and tax type. This happens even on a GRN that
                        ' is not approved.
                        For Each rowBatchdisplayed In rptDisplayEnteredBatch.Items

                            ' The same empty-figure skip as for the popup rows.
                            If Not CType(rowBatchdisplayed.FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "" Then
                                qtyinBatfromrepeater = CInt(Val(CType(rowBatchdisplayed.FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value))
                                strUnitbatfromrepeater = Trim(CType(rowBatchdisplayed.FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                freeQtyinBatfromrepeater = CInt(Val(CType(rowBatchdisplayed.FindControl("hidFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value))
                                freeStrUnitbatfromrepeater = Trim(CType(rowBatchdisplayed.FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)

                                intStripQtyBatcheledit = 1
                                intPackqtyBatcheledit = 1
                                ' Same default rule as above: a blank or zero strip or pack
                                ' quantity is treated as 1.
                                If CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFStripQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                    ' Strip and pack again come from the item entry row, as in the
                                    ' popup check.
                                    intStripQtyBatcheledit = Val(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFStripQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    If intStripQtyBatcheledit = 0 Then
                                        intStripQtyBatcheledit = 1
                                    End If
                                End If
                                If CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFPackQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                                    intPackqtyBatcheledit = Val(CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFPackQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                                    If intPackqtyBatcheledit = 0 Then
                                        intPackqtyBatcheledit = 1
                                    End If
                                End If
                                If strUnitbatfromrepeater = "B" Then
                                    qtyinBatfromrepeater = qtyinBatfromrepeater * intStripQtyBatcheledit * intPackqtyBatcheledit

                                ElseIf strUnitbatfromrepeater = "P" Then
                                    qtyinBatfromrepeater = qtyinBatfromrepeater * intStripQtyBatcheledit
                                End If
                                If freeStrUnitbatfromrepeater = "B" Then
                                    freeQtyinBatfromrepeater = freeQtyinBatfromrepeater * intStripQtyBatcheledit * intPackqtyBatcheledit

                                ElseIf freeStrUnitbatfromrepeater = "P" Then
                                    freeQtyinBatfromrepeater = freeQtyinBatfromrepeater * intStripQtyBatcheledit
                                End If
                                qtyAddedplusOldfrombatchRepeater = Val(CType(rowBatchdisplayed.FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) 'Added Saved Quantity
                                If Not Val(CType(rowBatchdisplayed.FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) = (qtyinBatfromrepeater + freeQtyinBatfromrepeater) Then
                                    ' Any mismatching displayed batch locks these five controls.
                                    ' Nothing later in this branch re-enables them.
                                    CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("imgAdd"), System.Web.UI.WebControls.Image).Enabled = False
                                    CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemName"), HtmlControls.HtmlInputText).Disabled = True
                                    CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemCode"), HtmlControls.HtmlInputText).Disabled = True
                                    CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtUnit"), HtmlControls.HtmlInputText).Disabled = True
                                    CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFtaxTypeName"), HtmlControls.HtmlInputText).Disabled = True

                                End If

                            End If

                        Next
                    Else
                        ' The non-"Y" branch only unlocks: the add image enabled, name and code
                        ' subject to the purchase-order rule, unit and tax type enabled. No stock
                        ' checks run.
                        CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("imgAdd"), Image).Enabled = True
                        If hidFromPO.Value = "Y" And Request("BlockAdd") = "Y" Then
                            CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemName"), HtmlControls.HtmlInputText).Disabled = True
                            CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemCode"), HtmlControls.HtmlInputText).Disabled = True
                        Else
                            CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemName"), HtmlControls.HtmlInputText).Disabled = False
                            CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFitemCode"), HtmlControls.HtmlInputText).Disabled = False
                        End If
                        CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtUnit"), HtmlControls.HtmlInputText).Disabled = False
                        CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("txtFtaxTypeName"), HtmlControls.HtmlInputText).Disabled = False
                    End If
                End If
            End If


            ' When the apply button is enabled and a header value is positive, the entry row's
            ' discount is filled from the header and locked, and every listed row's discount is
            ' locked too. Percent wins when both are set: 5 percent and an amount of 20 give
            ' percent "5.00" and amount 0.
            If BTNeachDiscountApply.Disabled = False Then
                ' The header counts as set when either value reads above zero through Val.
                If Val(txtEachDisPer.Value) > 0 OrElse Val(txtEachDisAmt.Value) > 0 Then
                    CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisPer"), HtmlControls.HtmlInputText).Disabled = True
                    CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisAmt"), HtmlControls.HtmlInputText).Disabled = True
                    If Val(txtEachDisPer.Value) > 0 Then
                        ' Example: a header percent of 5 writes "5.00" into the entry row's
                        ' visible and hidden percent fields and zero at hidTotalDecimal places
                        ' into both amount fields.
                        CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisPer"), HtmlControls.HtmlInputText).Value = FormatNumber(Val(txtEachDisPer.Value), 2, , , TriState.False)
                        CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("hidFdisPer"), HtmlControls.HtmlInputHidden).Value = FormatNumber(Val(txtEachDisPer.Value), 2, , , TriState.False)
                        CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisAmt"), HtmlControls.HtmlInputText).Value = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                        CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("hidFdisAmt"), HtmlControls.HtmlInputHidden).Value = FormatNumber(0, CInt(hidTotalDecimal.Value), , , TriState.False)
                    Else
                        ' Example: a header amount of 20 with hidTotalDecimal 2 writes "20.00" to
                        ' both amount fields and "0.00" to both percent fields.
                        CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisAmt"), HtmlControls.HtmlInputText).Value = FormatNumber(Val(txtEachDisAmt.Value), CInt(hidTotalDecimal.Value), , , TriState.False)
                        CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("hidFdisAmt"), HtmlControls.HtmlInputHidden).Value = FormatNumber(Val(txtEachDisAmt.Value), CInt(hidTotalDecimal.Value), , , TriState.False)
                        CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisPer"), HtmlControls.HtmlInputText).Value = FormatNumber(0, 2, , , TriState.False)
                        CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("hidFdisPer"), HtmlControls.HtmlInputHidden).Value = FormatNumber(0, 2, , , TriState.False)
                    End If


                    ' Every listed row's discount inputs get the disabled attribute, overriding
                    ' any freeing done while the rows were scanned.
                    For j = 0 To rptPOPUPGrnBatches.Items.Count - 1
                        CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisPer"), HtmlControls.HtmlInputText).Attributes.Add("disabled", "disabled")
                        CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisAmt"), HtmlControls.HtmlInputText).Attributes.Add("disabled", "disabled")
                    Next j
                Else
                    ' When the apply button is enabled but both header values are zero, discount
                    ' inputs are unlocked on the entry row and every listed row. A disabled apply
                    ' button leads to the same unlock below.
                    CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisPer"), HtmlControls.HtmlInputText).Disabled = False
                    CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisAmt"), HtmlControls.HtmlInputText).Disabled = False


                    ' Removing the attribute frees every listed row, including rows the scan had
                    ' locked.
                    For j = 0 To rptPOPUPGrnBatches.Items.Count - 1
                        CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisPer"), HtmlControls.HtmlInputText).Attributes.Remove("disabled")
                        CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisAmt"), HtmlControls.HtmlInputText).Attributes.Remove("disabled")
                    Next j
                End If
            Else
                CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisPer"), HtmlControls.HtmlInputText).Disabled = False
                CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFdisAmt"), HtmlControls.HtmlInputText).Disabled = False


                ' A disabled apply button, for example after a row took ownership of the discount,
                ' unlocks the same inputs.
                For j = 0 To rptPOPUPGrnBatches.Items.Count - 1
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisPer"), HtmlControls.HtmlInputText).Attributes.Remove("disabled")
                    CType(rptPOPUPGrnBatches.Items(j).FindControl("txtdisAmt"), HtmlControls.HtmlInputText).Attributes.Remove("disabled")
                Next j
            End If
            ' The batch-required state of the entry row follows the selected item here, after
            ' every command. This also covers ClearTxt, which blanked the entry row's own flag.
            If CType(rptGrnItems.Controls((rptGrnItems.Controls.Count - 1)).Controls(0).FindControl("hidFBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "N" Then
                ' The server blanks the entry fields, and the client scripts blank and disable
                ' them and move focus to quantity.
                CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFbatchNo"), HtmlControls.HtmlInputText).Value = ""
                CType(rptPOPUPGrnBatches.Controls((rptPOPUPGrnBatches.Controls.Count - 1)).Controls(0).FindControl("txtFexpDate"), HtmlControls.HtmlInputText).Value = ""
                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').attr('disabled', 'disabled');$('#divBatchInfo').find('input[id*=txtFexpDate]').attr('disabled', 'disabled');$('#divBatchInfo').find('input[id*=txtFqty]').focus();", True)
                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').val('');$('#divBatchInfo').find('input[id*=txtFexpDate]').val('');", True)
            Else
                ' For any value other than exactly "N", including the single space left by
                ' ClearTxt on the entry row's own flag, batch and expiry are enabled and focused.
                _genFun.RunScript(Me, " $('#divBatchInfo').find('input[id*=txtFbatchNo]').removeAttr('disabled');$('#divBatchInfo').find('input[id*=txtFexpDate]').removeAttr('disabled');$('#divBatchInfo').find('input[id*=txtFbatchNo]').focus();", True)

            End If

            ' Final pass over every item row of the GRN, run after every command that did not exit
            ' early. Quantities here stay Double, so unlike the popup checks nothing is rounded.
            ' 2.5 boxes with strip 10 and pack 5 give 125 exactly.
            For j = 0 To rptGrnItems.Items.Count - 1
                Dim rptItemBatch As Repeater
                ' Each item row holds its own nested batch repeater, checked batch by batch.
                rptItemBatch = CType(rptGrnItems.Items(j).FindControl("rptItemBatch"), Repeater)
                For b As Integer = 0 To rptItemBatch.Items.Count - 1
                    ' Batches with an exactly empty stock figure are skipped.
                    If Not (CType(rptItemBatch.Items(b).FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "") Then
                        Dim qtyFromDisplay, qtyDisplay, FreeqtyFromDisplay As Double
                        Dim strUnit, freeStrUnit As String
                        Dim intStripQty, intPackqty As Integer
                        qtyFromDisplay = Val(CType(rptItemBatch.Items(b).FindControl("hidQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                        strUnit = Trim(CType(rptItemBatch.Items(b).FindControl("hidQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                        FreeqtyFromDisplay = Val(CType(rptItemBatch.Items(b).FindControl("hidFreeQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                        freeStrUnit = Trim(CType(rptItemBatch.Items(b).FindControl("hidFreeQtyUnit"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                        intStripQty = 1
                        intPackqty = 1

                        ' Strip and pack come from each item row's own hidden fields, not from the
                        ' item entry row used in the popup checks.
                        If CType(rptGrnItems.Items(j).FindControl("hidStripQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                            intStripQty = Val(CType(rptGrnItems.Items(j).FindControl("hidStripQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            If intStripQty = 0 Then
                                intStripQty = 1
                            End If
                        End If
                        If CType(rptGrnItems.Items(j).FindControl("hidPackQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 Then
                            intPackqty = Val(CType(rptGrnItems.Items(j).Controls(0).FindControl("hidPackQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            If intPackqty = 0 Then
                                intPackqty = 1
                            End If
                        End If
                        If strUnit = "B" Then
                            ' Same unit rule as in the popup: B multiplies by strip and pack, P by
                            ' strip, and any other code leaves the number as entered.
                            qtyFromDisplay = qtyFromDisplay * intStripQty * intPackqty

                        ElseIf strUnit = "P" Then
                            qtyFromDisplay = qtyFromDisplay * intStripQty
                        End If
                        If freeStrUnit = "B" Then
                            FreeqtyFromDisplay = FreeqtyFromDisplay * intStripQty * intPackqty

                        ElseIf freeStrUnit = "P" Then
                            FreeqtyFromDisplay = FreeqtyFromDisplay * intStripQty
                        End If

                        qtyDisplay = Val(CType(rptItemBatch.Items(b).FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) 'Added Saved Quantity
                        ' On an approved GRN a mismatch gives the whole item row a background
                        ' colour and hides its delete image. The test runs per batch, so one
                        ' mismatching batch is enough to mark the item.
                        If Not Val(CType(rptItemBatch.Items(b).FindControl("hdnmedstock"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) = (qtyFromDisplay + FreeqtyFromDisplay) Then
                            If hdnGRNapproved.Value = "Y" Then
                                ' The background and hidden delete image are set on the item row.
                                ' Nothing in this handler removes them for a later matching batch.
                                CType(rptGrnItems.Items(j).FindControl("lstrow"), System.Web.UI.HtmlControls.HtmlTableRow).Style.Add("background", "#fdcfb4")
                                CType(rptGrnItems.Items(j).FindControl("imgDelete"), System.Web.UI.WebControls.Image).Visible = False
                            End If
                        End If

                    End If
                Next
                ' Items that do not require a batch are shown in blue and the rest in black. This
                ' is set for every item row, independent of the stock checks above.
                If CType(rptGrnItems.Items(j).FindControl("hidBatchRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "N" Then
                    ' The colour is added as an inline style on each item row.
                    CType(rptGrnItems.Items(j).FindControl("lstrow"), System.Web.UI.HtmlControls.HtmlTableRow).Style.Add("color", "blue")
                Else
                    CType(rptGrnItems.Items(j).FindControl("lstrow"), System.Web.UI.HtmlControls.HtmlTableRow).Style.Add("color", "black")
                End If
            Next

            ' The visibility and batch popup scripts are scheduled after every command that
            ' reaches this point.
            _genFun.RunScript(Me, "BatchinformationVisibility();callBatchInfo();", True)
            ' Runs after every command that did not exit early, with the command argument passed
            ' as text.
            BTNeachDiscountApply_ServerClick(Nothing, Nothing, e.CommandArgument.ToString)


        Catch ex As Exception
            ' Any exception in the handler, including failed conversions and lookups, shows one
            ' generic warning. It is logged with the method name, the message and the request URL.
            ' Changes already made to controls in this request stay.
            _genFun.RunScript(Me, "ShowError('Warning','Unable to add/update item');", True)
            ' The log entry holds the method name from reflection, the exception message and the
            ' raw request URL, and the exception object is passed along with them.
            _genFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
End Class
