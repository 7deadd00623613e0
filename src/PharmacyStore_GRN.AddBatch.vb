Imports System.Data.SqlClient
Imports System.Web.UI

Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain.StoreClass
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
#Region "Autoadd Batch for Debug"
    ''' <summary>
    ''' This debug helper only acts when addrowAutop is True; otherwise it returns False and changes
    ''' nothing. It first copies every edited grid row into a list, then validates the footer's
    ''' new-batch line. In add mode it appends NoOFROWS generated batches; in edit mode ("E") it
    ''' overwrites the matching row. It then rebinds the grid and refills the unit lists and other
    ''' charges. The function has no declared return type, so each validation Exit Function returns
    ''' Nothing rather than the flag.
    ''' </summary>
    Public Function addBatchAutomaticallyforDebug(Optional ByVal NoOFROWS As Integer = 0, Optional addrowAutop As Boolean = False)
        ' With the default False the body is skipped entirely: no control is read, no validation
        ' runs and no client script is queued. The page keeps exactly the state the previous
        ' request left.
        If addrowAutop = True Then

            Dim dtGRNBatches As New DataTable
            Dim y As Integer
            Dim rownos As Integer
            ' sno counts the grid rows as they are read. It supplies each existing row's Slno, and
            ' after the loop it is the seed for rownos, so generated rows always number after the
            ' last existing row.
            Dim sno As Integer = 0
            y = 0
            ' lstBatch is the single list that later becomes the repeater's DataSource. It holds
            ' the existing rows in grid order first, then any generated rows. In edit mode the
            ' matching entry is changed in place instead.
            Dim lstBatch As New List(Of BatchListWithOtherCharges)

            ' disamtapply starts False on every call, so the row-versus-header discount latch is
            ' decided afresh each time. Within one call it is shared by the grid loop, the
            ' generated rows and the edited row.
            Dim disamtapply As Boolean = False
            Dim OBJBatch As BatchListWithOtherCharges

            Dim X As Integer

            Dim rptOrgOtherCharges As Repeater
            Dim OBJOtherCharges As ItemWiseOtherCharges
            Dim ORepeatercitem As RepeaterItem
            ' Overqty is set True only when the footer passes validation as a free-only line,
            ' meaning Qty is blank or zero and Free Qty is positive.
            Dim Overqty As Boolean
            Dim OrgOtherCharges As List(Of ItemWiseOtherCharges)
            Dim OrgOtherChargesRow As Integer = 0
            Dim OrgOtherChargesStr As String
            ' AddIteLoNo is overwritten on every grid row, so after the loop it holds the Slno of
            ' the last existing row. That equals sno, or stays 0 when the grid is empty.
            Dim AddIteLoNo As Integer = 0
            ' Repeater.Items holds only data items, not header or footer. The footer's new-batch
            ' inputs are therefore never touched by this loop; they are read separately further
            ' down.
            With rptPOPUPGrnBatches
                dtGRNBatches.Clear()
                Dim thdnbatch As HtmlInputHidden
                Dim ttxtbatch As HtmlInputText


                ' The visible inputs are copied into their hidden twins because the list below is
                ' built only from the hidden fields. Without this sync, edits made since the last
                ' bind would be lost on rebind.
                For y = 0 To .Items.Count - 1
                    ' FindControl returns Nothing when an id is absent from the item template, and
                    ' the .Value read that follows would then throw NullReferenceException. Every
                    ' id read in this loop must exist in each item.
                    thdnbatch = DirectCast(.Items(y).FindControl("hidBatchNo"), HtmlInputHidden)
                    ttxtbatch = DirectCast(.Items(y).FindControl("txtbatch"), HtmlInputText)

                    If thdnbatch.Value <> ttxtbatch.Value Then
                        ' The typed batch number is copied as is when it differs from the
                        ' hidden copy, so the stored BatchNo matches the text as typed.
                        ' The duplicate-batch check below compares against the footer text as
                        ' typed.
                        thdnbatch.Value = ttxtbatch.Value
                    End If

                    Dim thiddepdate As HtmlInputHidden
                    Dim ttxtexpdate As HtmlInputText
                    thiddepdate = DirectCast(.Items(y).FindControl("hidExpDate"), HtmlInputHidden)
                    ttxtexpdate = DirectCast(.Items(y).FindControl("txtexpdate"), HtmlInputText)
                    ' The expiry text is copied verbatim with no date parsing. Whatever the user
                    ' typed becomes the stored ExpDate for an existing row.
                    If thiddepdate.Value <> ttxtexpdate.Value Then
                        thiddepdate.Value = ttxtexpdate.Value
                    End If

                    Dim thdnqunit As HtmlInputHidden
                    Dim tddlqtyunit As DropDownList

                    thdnqunit = DirectCast(.Items(y).FindControl("hidQtyUnit"), HtmlInputHidden)
                    tddlqtyunit = DirectCast(.Items(y).FindControl("ddlqtyunit"), DropDownList)
                    ' Unit codes are compared as plain text, not with Val, because they are
                    ' letters. A dropdown with no selection yields an empty SelectedValue, which
                    ' would then be copied into hidQtyUnit.
                    If thdnqunit.Value <> tddlqtyunit.SelectedValue Then
                        thdnqunit.Value = tddlqtyunit.SelectedValue
                    End If

                    ' Val is used for the comparison, so "5" and "5.00" count as equal and do not
                    ' flag an edit. Only a real numeric change sets hidQtyEdit to the text "True".
                    If Val(DirectCast(.Items(y).FindControl("hidQty"), HtmlInputHidden).Value.Trim) <> Val(DirectCast(.Items(y).FindControl("txtqty"), HtmlInputText).Value.Trim) Then
                        ' The Double from Val is stored back as text, so the hidden value is
                        ' normalised. For example, "12.50" becomes "12.5", "007" becomes "7", and
                        ' text with no leading number becomes "0".
                        DirectCast(.Items(y).FindControl("hidQty"), HtmlInputHidden).Value = Val(DirectCast(.Items(y).FindControl("txtqty"), HtmlInputText).Value.Trim)
                        ' Nothing in this loop sets hidQtyEdit back to False. Once a row's
                        ' quantity or free quantity changes, the flag stays set and is carried
                        ' into QtyEdit and through the rebind.
                        DirectCast(.Items(y).FindControl("hidQtyEdit"), HtmlInputHidden).Value = True
                    End If
                    thdnqunit = DirectCast(.Items(y).FindControl("hidFreeQtyUnit"), HtmlInputHidden)
                    Dim tddlfreeqtyunit As DropDownList = DirectCast(.Items(y).FindControl("ddlfreeqtyunit"), DropDownList)
                    If thdnqunit.Value <> tddlfreeqtyunit.SelectedValue Then
                        thdnqunit.Value = tddlfreeqtyunit.SelectedValue
                    End If

                    ' A change in free quantity sets the same hidQtyEdit flag as a change in
                    ' quantity. QtyEdit therefore means that either quantity moved.
                    If Val(DirectCast(.Items(y).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim) <> Val(DirectCast(.Items(y).FindControl("txtfreeqty"), HtmlInputText).Value.Trim) Then
                        DirectCast(.Items(y).FindControl("hidFreeQty"), HtmlInputHidden).Value = Val(DirectCast(.Items(y).FindControl("txtfreeqty"), HtmlInputText).Value.Trim)
                        DirectCast(.Items(y).FindControl("hidQtyEdit"), HtmlInputHidden).Value = True
                    End If

                    Dim thdnamt As HtmlInputHidden
                    Dim ttxtamt As HtmlInputText

                    ' The variables thdnamt and ttxtamt are reused for rate, tax amount, discount
                    ' percentage and discount amount. Each pair is looked up again just before its
                    ' comparison, so one field's value never leaks into the next.
                    thdnamt = DirectCast(.Items(y).FindControl("hidRate"), HtmlInputHidden)
                    ttxtamt = DirectCast(.Items(y).FindControl("txtrate"), HtmlInputText)
                    If Val(thdnamt.Value.Trim) <> Val(ttxtamt.Value.Trim) Then
                        thdnamt.Value = Val(ttxtamt.Value.Trim)
                    End If
                    thdnamt = DirectCast(.Items(y).FindControl("hidTaxAmt"), HtmlInputHidden)
                    ttxtamt = DirectCast(.Items(y).FindControl("txttaxamt"), HtmlInputText)
                    If Val(thdnamt.Value.Trim) <> Val(ttxtamt.Value.Trim) Then
                        thdnamt.Value = Val(ttxtamt.Value.Trim)

                    End If
                    thdnamt = DirectCast(.Items(y).FindControl("hidDisPer"), HtmlInputHidden)
                    Dim ttxtnpamt As HtmlInputText
                    ttxtnpamt = DirectCast(.Items(y).FindControl("txtdisper"), HtmlInputText)
                    If Val(thdnamt.Value.Trim) <> Val(ttxtnpamt.Value.Trim) Then
                        thdnamt.Value = Val(ttxtnpamt.Value.Trim)

                    End If
                    thdnamt = DirectCast(.Items(y).FindControl("hidDisAmt"), HtmlInputHidden)
                    ttxtnpamt = DirectCast(.Items(y).FindControl("txtdisamt"), HtmlInputText)
                    If Val(thdnamt.Value.Trim) <> Val(ttxtnpamt.Value.Trim) Then
                        thdnamt.Value = Val(ttxtnpamt.Value.Trim)

                    End If
                    ' Row-level and header-level discounts are mutually exclusive. If this row
                    ' carries a discount amount and both header "each" discount fields are zero,
                    ' the row discount wins. The header inputs and the apply button are disabled,
                    ' and this row's own discount inputs are re-enabled. disamtapply latches on
                    ' the first such row, so later rows cannot re-enable the header controls.
                    If Val(DirectCast(.Items(y).FindControl("hidDisAmt"), HtmlInputHidden).Value) > 0 AndAlso Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0 Then
                        If disamtapply = False Then
                            txtEachDisPer.Disabled = True
                            txtEachDisAmt.Disabled = True
                            BTNeachDiscountApply.Disabled = True

                            ' Removing the "disabled" attribute re-enables the row's own discount
                            ' inputs in the rendered HTML. The header inputs are switched through
                            ' their Disabled property instead.
                            DirectCast(.Items(y).FindControl("txtdisPer"), HtmlInputText).Attributes.Remove("disabled")
                            DirectCast(.Items(y).FindControl("txtdisAmt"), HtmlInputText).Attributes.Remove("disabled")

                            disamtapply = True

                        End If
                    Else
                        ' This row has a discount, but a header "each" discount is also set. The
                        ' header value takes precedence, so the header controls are enabled and
                        ' this row's discount inputs are disabled, unless an earlier row already
                        ' latched row-level mode.
                        If Val(DirectCast(.Items(y).FindControl("hidDisAmt"), HtmlInputHidden).Value) > 0 Then
                            If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                                If disamtapply = False Then
                                    txtEachDisPer.Disabled = False
                                    txtEachDisAmt.Disabled = False
                                    BTNeachDiscountApply.Disabled = False


                                    DirectCast(.Items(y).FindControl("txtdisPer"), HtmlInputText).Attributes.Add("disabled", "disabled")
                                    DirectCast(.Items(y).FindControl("txtdisAmt"), HtmlInputText).Attributes.Add("disabled", "disabled")
                                End If

                            End If
                        ElseIf Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                            If disamtapply = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False
                                DirectCast(.Items(y).FindControl("txtdisPer"), HtmlInputText).Attributes.Add("disabled", "disabled")
                                DirectCast(.Items(y).FindControl("txtdisAmt"), HtmlInputText).Attributes.Add("disabled", "disabled")
                            End If

                        End If
                    End If

                    Dim thidOrgMRP As HtmlInputHidden
                    Dim ttxtOrgMRP As HtmlInputText

                    thidOrgMRP = DirectCast(.Items(y).FindControl("hidOrgMRP"), HtmlInputHidden)
                    ttxtOrgMRP = DirectCast(.Items(y).FindControl("txtorgmrp"), HtmlInputText)

                    ' Val reads only the leading numeric part, so "150abc" and "150" compare equal
                    ' and no copy happens. When the values differ, the stored text is the
                    ' normalised number.
                    If Val(thidOrgMRP.Value.Trim) <> Val(ttxtOrgMRP.Value.Trim) Then
                        thidOrgMRP.Value = Val(ttxtOrgMRP.Value.Trim())
                    End If

                    Dim thdnmrp As HtmlInputHidden
                    Dim ttxtmrp As HtmlInputText

                    thdnmrp = DirectCast(.Items(y).FindControl("hidMRP"), HtmlInputHidden)
                    ttxtmrp = DirectCast(.Items(y).FindControl("txtmrp"), HtmlInputText)
                    If Val(thdnmrp.Value.Trim) <> Val(ttxtmrp.Value.Trim) Then
                        thdnmrp.Value = Val(ttxtmrp.Value.Trim)
                    End If

                    ' The MRP unit follows the same text-copy rule as the quantity units.
                    ' hidUnitMRP later becomes MRPqtyUnit and selects the MRP unit dropdown after
                    ' the rebind.
                    If DirectCast(.Items(y).FindControl("hidUnitMRP"), HtmlInputHidden).Value <> DirectCast(.Items(y).FindControl("ddlmrpqtyunit"), DropDownList).SelectedValue Then

                        DirectCast(.Items(y).FindControl("hidUnitMRP"), HtmlInputHidden).Value = DirectCast(.Items(y).FindControl("ddlmrpqtyunit"), DropDownList).SelectedValue
                    End If
                    Dim thdnNetrate As HtmlInputHidden
                    Dim ttxtNetrate As HtmlInputText

                    thdnNetrate = DirectCast(.Items(y).FindControl("hidCalculatedValue"), HtmlInputHidden)
                    ttxtNetrate = DirectCast(.Items(y).FindControl("txtcalvalue"), HtmlInputText)
                    If Val(thdnNetrate.Value.Trim) <> Val(ttxtNetrate.Value.Trim) Then
                        thdnNetrate.Value = Val(ttxtNetrate.Value.Trim)
                    End If



                    Dim thiddbcgstrcnt As HtmlInputHidden
                    Dim ttxttcgstrcnt As HtmlInputText
                    thiddbcgstrcnt = DirectCast(.Items(y).FindControl("hidCGSTrate"), HtmlInputHidden)
                    ttxttcgstrcnt = DirectCast(.Items(y).FindControl("txtCGSTrate"), HtmlInputText)
                    If Val(thiddbcgstrcnt.Value.Trim) <> Val(ttxttcgstrcnt.Value.Trim) Then
                        thiddbcgstrcnt.Value = Val(ttxttcgstrcnt.Value.Trim)
                    End If
                    thiddbcgstrcnt = DirectCast(.Items(y).FindControl("hidSGSTrate"), HtmlInputHidden)
                    ttxttcgstrcnt = DirectCast(.Items(y).FindControl("txtSGSTrate"), HtmlInputText)
                    If Val(thiddbcgstrcnt.Value.Trim) <> Val(ttxttcgstrcnt.Value.Trim) Then
                        thiddbcgstrcnt.Value = Val(ttxttcgstrcnt.Value.Trim)
                    End If

                    ' Rows are renumbered 1..n in grid order on every call. Edit mode matches
                    ' hidFitemSlno against this numbering, so it must refer to the row's current
                    ' position.
                    OBJBatch = New BatchListWithOtherCharges
                    sno = sno + 1
                    OBJBatch.Slno = sno
                    ' CType from String to Boolean accepts "True"/"False" text. An empty or other
                    ' value in hidBSaved or hidQtyEdit raises InvalidCastException, so both fields
                    ' must always hold Boolean text.
                    OBJBatch.IsBSaved = CType(DirectCast(.Items(y).FindControl("hidBSaved"), HtmlInputHidden).Value, Boolean)
                    OBJBatch.QtyEdit = CType(DirectCast(.Items(y).FindControl("hidQtyEdit"), HtmlInputHidden).Value, Boolean)
                    ' The stored batch number comes from the hidden field. Because that field was
                    ' synced from the typed text at the top of the loop, the value reflects the
                    ' current edit.
                    OBJBatch.BatchNo = DirectCast(.Items(y).FindControl("hidBatchNo"), HtmlInputHidden).Value
                    ' The PO and actual quantity values come from HidTemp and HidActual hidden
                    ' fields. This loop never syncs those fields from visible inputs, so they pass
                    ' through unchanged from the last bind.
                    OBJBatch.PoQtyUnit = DirectCast(.Items(y).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value
                    ' FormatNumber is given TriState.False for digit grouping, so no thousands
                    ' separators are written. Val stops at a comma, so "1,234.00" would read back
                    ' as 1. For example, "1234.5" with 2 decimals becomes "1234.50".
                    If DirectCast(.Items(y).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        ' FormatNumber throws InvalidCastException on non-numeric text, and CInt
                        ' throws on a blank hidTotalDecimal, so both must hold numbers. For
                        ' example, "2.3456" with hidTotalDecimal "2" becomes "2.35".
                        OBJBatch.PoQty = FormatNumber(DirectCast(.Items(y).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    OBJBatch.PoFreeQtyUnit = DirectCast(.Items(y).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value

                    If DirectCast(.Items(y).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.PoFreeQty = FormatNumber(DirectCast(.Items(y).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(.Items(y).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.ActualQty = FormatNumber(DirectCast(.Items(y).FindControl("HidActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(.Items(y).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.ActualFreeQty = FormatNumber(DirectCast(.Items(y).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If


                    ' Offer items always carry a zero tax amount, whatever the tax field holds.
                    If DirectCast(.Items(y).FindControl("chkofferitem"), CheckBox).Checked = True Then
                        OBJBatch.offeritem = True
                        OBJBatch.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.offeritem = False
                        ' The tax amount is taken only when the row has a quantity entry;
                        ' otherwise it is zero.
                        If DirectCast(.Items(y).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            ' The tax amount is read from hidTaxAmt, which was synced from
                            ' txttaxamt above. Any edit typed into the row's tax box therefore
                            ' reaches TaxAmt unless the row is an offer item.
                            OBJBatch.TaxAmt = FormatNumber(DirectCast(.Items(y).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            OBJBatch.TaxAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                    End If


                    ' The ITC, product-type, batch-required, expiry and unit fields are copied as
                    ' raw text with no formatting. Each row's values round-trip exactly as they
                    ' were last bound or synced.
                    OBJBatch.ItcFlag = DirectCast(.Items(y).FindControl("hidItcFlag"), HtmlInputHidden).Value
                    OBJBatch.ItcSlno = DirectCast(.Items(y).FindControl("hidItcSlno"), HtmlInputHidden).Value
                    OBJBatch.PdcType = DirectCast(.Items(y).FindControl("hidPdcType"), HtmlInputHidden).Value
                    OBJBatch.BatchRequired = DirectCast(.Items(y).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                    OBJBatch.ExpDate = DirectCast(.Items(y).FindControl("hidExpDate"), HtmlInputHidden).Value
                    OBJBatch.QtyUnit = DirectCast(.Items(y).FindControl("hidQtyUnit"), HtmlInputHidden).Value
                    If DirectCast(.Items(y).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.Qty = FormatNumber(DirectCast(.Items(y).FindControl("hidQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    OBJBatch.FreeQtyUnit = DirectCast(.Items(y).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
                    If DirectCast(.Items(y).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.FreeQty = FormatNumber(DirectCast(.Items(y).FindControl("hidFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(.Items(y).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        ' Rate and MRP use the amount precision (hidAmtDecimal), while quantities
                        ' and totals use hidTotalDecimal.
                        OBJBatch.Rate = FormatNumber(DirectCast(.Items(y).FindControl("hidRate"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        ' A blank rate is written as zero at the total precision, not the amount
                        ' precision. With hidTotalDecimal "3" it becomes "0.000".
                        OBJBatch.Rate = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    ' The tax percentages and alias are copied as raw text. The later steps that
                    ' read them see the same strings the row was last bound with.
                    OBJBatch.PurTaxPer = DirectCast(.Items(y).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                    OBJBatch.SaleTaxPer = DirectCast(.Items(y).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                    OBJBatch.MrpTaxPer = DirectCast(.Items(y).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                    OBJBatch.TAlias = DirectCast(.Items(y).FindControl("hidAlias"), HtmlInputHidden).Value

                    OBJBatch.TaxRequired = DirectCast(.Items(y).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                    OBJBatch.AmtSaleTax = DirectCast(.Items(y).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value

                    If DirectCast(.Items(y).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        ' The discount percentage is always kept to 2 decimals, independent of the
                        ' configured precision.
                        OBJBatch.DisPer = FormatNumber(DirectCast(.Items(y).FindControl("hidDisPer"), HtmlInputHidden).Value, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.DisPer = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' DisAmt is formatted here and then fed into the discount-mode rule below. A
                    ' blank discount becomes a zero at the total precision, and Val reads that as
                    ' 0, so it never counts as a row-level discount.
                    If DirectCast(.Items(y).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.DisAmt = FormatNumber(DirectCast(.Items(y).FindControl("hidDisAmt"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' The same discount-mode rule is applied again, this time on the formatted
                    ' DisAmt. The disamtapply latch set above still holds, so the first row with a
                    ' row-level discount decides the mode for the whole call.
                    If Val(OBJBatch.DisAmt) > 0 AndAlso Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0 Then
                        If disamtapply = False Then
                            txtEachDisPer.Disabled = True
                            txtEachDisAmt.Disabled = True
                            BTNeachDiscountApply.Disabled = True
                            disamtapply = True

                        End If
                    Else
                        If Val(OBJBatch.DisAmt) > 0 Then
                            If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                                If disamtapply = False Then
                                    txtEachDisPer.Disabled = False
                                    txtEachDisAmt.Disabled = False
                                    BTNeachDiscountApply.Disabled = False

                                    ' This pass disables the row's discount inputs through the
                                    ' Disabled property, while the first pass used the attribute
                                    ' collection. Both render the same disabled attribute.
                                    DirectCast(.Items(y).FindControl("txtdisPer"), HtmlInputText).Disabled = True
                                    DirectCast(.Items(y).FindControl("txtdisAmt"), HtmlInputText).Disabled = True
                                End If
                            End If
                        ElseIf Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                            If disamtapply = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False

                            End If

                        End If
                    End If

                    ' Original MRP and MRP use the amount precision, like Rate. For example,
                    ' hidAmtDecimal "2" turns "45" into "45.00", and a blank value becomes "0.00".
                    If DirectCast(.Items(y).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.OrgMRP = FormatNumber(DirectCast(.Items(y).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.OrgMRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(.Items(y).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.MRP = FormatNumber(DirectCast(.Items(y).FindControl("hidMRP"), HtmlInputHidden).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.MRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    OBJBatch.MRPqtyUnit = DirectCast(.Items(y).FindControl("hidUnitMRP"), HtmlInputHidden).Value
                    If DirectCast(.Items(y).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.CalculatedValue = FormatNumber(DirectCast(.Items(y).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' These values, including the per-row GST ratios, percentages and rates, are
                    ' copied as raw hidden text. The CGST and SGST rates were normalised by Val in
                    ' the sync step above.
                    OBJBatch.OtherChargesCalculated = DirectCast(.Items(y).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value
                    OBJBatch.MedstockQty = DirectCast(.Items(y).FindControl("hdnmedstock"), HtmlInputHidden).Value
                    OBJBatch.BatchCess = DirectCast(.Items(y).FindControl("hidBatchCess"), HtmlInputHidden).Value
                    OBJBatch.CGSTratio = DirectCast(.Items(y).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                    OBJBatch.SGSTratio = DirectCast(.Items(y).FindControl("hidSGSTratio"), HtmlInputHidden).Value
                    OBJBatch.CGSTper = DirectCast(.Items(y).FindControl("hidCGSTper"), HtmlInputHidden).Value
                    OBJBatch.SGSTper = DirectCast(.Items(y).FindControl("hidSGSTper"), HtmlInputHidden).Value
                    OBJBatch.CGSTrate = DirectCast(.Items(y).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                    OBJBatch.SGSTrate = DirectCast(.Items(y).FindControl("hidSGSTrate"), HtmlInputHidden).Value

                    ' Each row's nested other-charges are captured before rebinding, because
                    ' DataBind recreates the items. Slno is renumbered from 1 within each row.
                    rptOrgOtherCharges = DirectCast(.Items(y).FindControl("rptotherchargesitemwise"), Repeater)
                    OrgOtherCharges = New List(Of ItemWiseOtherCharges)
                    OrgOtherChargesRow = 0
                    ' Only the hidden fields of each nested charge are read. Any visible charge
                    ' inputs must have been copied into them already for an edit to survive the
                    ' rebind.
                    For Each ORepeatercitem In rptOrgOtherCharges.Items
                        OrgOtherChargesRow = OrgOtherChargesRow + 1
                        OBJOtherCharges = New ItemWiseOtherCharges
                        With OBJOtherCharges
                            .Slno = OrgOtherChargesRow
                            .ChargesCode = DirectCast(ORepeatercitem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                            .ChargesName = DirectCast(ORepeatercitem.FindControl("hidChargesName"), HtmlInputHidden).Value
                            .ChargesAlias = DirectCast(ORepeatercitem.FindControl("hidAlias"), HtmlInputHidden).Value
                            .Amount = DirectCast(ORepeatercitem.FindControl("hidAmount"), HtmlInputHidden).Value

                        End With
                        OrgOtherCharges.Add(OBJOtherCharges)
                    Next
                    OBJBatch.OtherChargesList = OrgOtherCharges
                    ' CInt converts the Slno just assigned. AddIteLoNo thus tracks the last
                    ' existing row's number, as noted at its declaration.
                    AddIteLoNo = CInt(OBJBatch.Slno)
                    ' A new BatchListWithOtherCharges is created on each pass, so every list entry
                    ' is a separate object even though the OBJBatch variable is reused.
                    lstBatch.Add(OBJBatch)
                Next

            End With

            ' New rows continue the numbering after the existing rows. With 4 rows present, the
            ' first generated row gets Slno 5.
            rownos = sno

            OrgOtherChargesStr = ""


            ' Add Batch manually addrow 

            Dim rptGrnBatchesControl As Control = rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0)
            ' The last child of each repeater is its footer, and Controls(0) is the footer's
            ' template container. The new-batch inputs and the chosen item live there.
            Dim RptGrnItemsControl As Control = rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0)
            Dim StrfItemCode As String
            ' An item code and name must both be chosen before any batch can be added. Or
            ' evaluates both operands, so both controls must exist.
            If Len(Trim(CType(RptGrnItemsControl.FindControl("hidFitemCode"), HtmlInputHidden).Value)) = 0 Or Len(Trim(CType(RptGrnItemsControl.FindControl("hidFitemName"), HtmlInputHidden).Value)) = 0 Then
                ' On this and every later validation exit the hidden fields have already been
                ' synced and the header discount controls may already have changed state. The
                ' repeater is not rebound, and ViewState("Added") is not set.
                _genFun.RunScript(Me, "ShowError('Warning','Choose the item first');", True)
                _genFun.RunScript(Me, "disableqtyforofferitem();", True)
                Exit Function
            Else

                ' StrfItemCode is the trimmed footer item code. It is the item code passed to
                ' IsMrpLesserPurchaseAmt in the selling-price check.
                StrfItemCode = Trim(CType(RptGrnItemsControl.FindControl("hidFitemCode"), HtmlInputHidden).Value)
            End If
            ' Batch number and expiry are required only when hidFBatchRequired is "Y". Items
            ' without batches may leave both blank.
            If Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFbatchNo"), HtmlInputText).Value)) = 0 AndAlso CType(rptGrnBatchesControl.FindControl("hidFBatchRequired"), HtmlInputHidden).Value = "Y" Then
                _genFun.RunScript(Me, "ShowError('Warning','Batch cannot be blank');callBatchInfo();disableqtyforofferitem();", True)
                ' Focus on the input makes the rendered page place the cursor on the field that
                ' failed, so the user can correct the batch number directly.
                CType(rptGrnBatchesControl.FindControl("txtFbatchNo"), HtmlInputText).Focus()
                Exit Function
            End If
            ' The expiry rule mirrors the batch rule. A blank expiry is refused only when
            ' hidFBatchRequired is exactly "Y", with no trimming or case folding of that flag.
            If Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFexpDate"), HtmlInputText).Value)) = 0 AndAlso CType(rptGrnBatchesControl.FindControl("hidFBatchRequired"), HtmlInputHidden).Value = "Y" Then
                _genFun.RunScript(Me, "ShowError('Warning','Expiry date cannot be blank');callBatchInfo();disableqtyforofferitem();", True)
                CType(rptGrnBatchesControl.FindControl("txtFexpDate"), HtmlInputText).Focus()
                Exit Function
            End If
            Overqty = False
            ' At least one of Qty or Free Qty must be non-zero. A free-only line has its Qty
            ' forced to the text "0", so the later Val reads and rate × qty see a definite zero.
            If Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value)) = 0 Or Val(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value) = 0 Then
                If Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFfreeQty"), HtmlInputText).Value)) = 0 Or Val(CType(rptGrnBatchesControl.FindControl("txtFfreeQty"), HtmlInputText).Value) = 0 Then


                    _genFun.RunScript(Me, "ShowError('Warning','Either Quantity or Free Quantity required');callBatchInfo();disableqtyforofferitem();", True)
                    CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Focus()
                    Exit Function
                Else
                    CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value = 0
                    ' Overqty records that the line was accepted as free goods only. The Qty box
                    ' now reads "0", so the zero-rate and gross-amount steps below treat it as a
                    ' zero-quantity line.
                    Overqty = True
                End If
            End If
            ' A blank or zero rate is allowed only for a pure free-goods line. It is rejected in
            ' two cases. The first is a free-only line whose item has purchase tax above zero and
            ' hidFFreeQtyTaxRequired = "Y", because the tax needs a rate. The second is any line
            ' with a positive Qty. CType of hidFPurTaxPer to Double throws on empty or non-numeric
            ' text, and And evaluates every operand.
            If Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFrate"), HtmlInputText).Value)) = 0 Or Val(CType(rptGrnBatchesControl.FindControl("txtFrate"), HtmlInputText).Value) = 0 Then
                ' Example: rate blank, Qty 0, Free Qty 5, hidFPurTaxPer "12" and
                ' hidFFreeQtyTaxRequired "Y" gives a refusal. The same line with the flag "N", or
                ' with purchase tax 0, passes with a zero rate.
                If Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFfreeQty"), HtmlInputText).Value)) > 0 And Val(CType(rptGrnBatchesControl.FindControl("txtFfreeQty"), HtmlInputText).Value) > 0 And (Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value)) = 0 Or Val(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value) = 0) And CType(CType(rptGrnBatchesControl.FindControl("hidFPurTaxPer"), HtmlInputHidden).Value, Double) > 0 And CType(rptGrnBatchesControl.FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value = "Y" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Rate cannot be blank or zero');callBatchInfo();disableqtyforofferitem();", True)
                    CType(rptGrnBatchesControl.FindControl("txtFrate"), HtmlInputText).Focus()
                    Exit Function
                ElseIf Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value)) > 0 And Val(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value) > 0 Then
                    _genFun.RunScript(Me, "ShowError('Warning','Rate cannot be blank or zero');callBatchInfo();disableqtyforofferitem();", True)
                    CType(rptGrnBatchesControl.FindControl("txtFrate"), HtmlInputText).Focus()
                    Exit Function
                End If
            End If
            ' Both original MRP and MRP must be non-zero. The selling-price check below depends on
            ' MRP being positive.
            If Len(Trim(CType(rptGrnBatchesControl.FindControl("txtForgMRP"), HtmlInputText).Value)) = 0 Or Val(CType(rptGrnBatchesControl.FindControl("txtForgMRP"), HtmlInputText).Value) = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Original MRP cannot be blank or zero');callBatchInfo();disableqtyforofferitem();", True)
                CType(rptGrnBatchesControl.FindControl("txtForgMRP"), HtmlInputText).Focus()
                Exit Function
            End If
            If Len(Trim(CType(rptGrnBatchesControl.FindControl("txtFmrp"), HtmlInputText).Value)) = 0 Or Val(CType(rptGrnBatchesControl.FindControl("txtFmrp"), HtmlInputText).Value) = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','MRP cannot be blank or zero');callBatchInfo();disableqtyforofferitem();", True)
                CType(rptGrnBatchesControl.FindControl("txtFmrp"), HtmlInputText).Focus()
                Exit Function
            End If

            ' CType to Double throws on non-numeric text, so only a parseable percentage reaches
            ' the 100 limit. Exactly 100 is accepted.
            If CType(rptGrnBatchesControl.FindControl("txtFdisPer"), HtmlInputText).Value.Trim.Length > 0 Then
                ' For example, "100" passes and "100.5" is refused. A value such as "10%" throws
                ' at this conversion, because CType to Double needs numeric text.
                Dim newValue As Double = CType(CType(rptGrnBatchesControl.FindControl("txtFdisPer"), HtmlInputText).Value, Double)
                If newValue > 100 Then
                    _genFun.RunScript(Me, "ShowError('Warning','Discount Percentage Cannot be greater than 100');callBatchInfo();disableqtyforofferitem();", False)
                    CType(rptGrnBatchesControl.FindControl("txtFdisPer"), HtmlInputText).Focus()
                    Exit Function
                End If
            End If
            ' Val gives 0 for a blank discount amount, so an empty discount always passes the
            ' gross-amount check below.
            Dim newdisValue As Double = Val(CType(rptGrnBatchesControl.FindControl("txtFdisAmt"), HtmlInputText).Value)

            ' Gross amount defaults to rate × qty only when no positive gross is already held. For
            ' example, rate 12.50 and qty 10 give 125, so a discount of 130 is refused. A
            ' previously computed gross is kept as is.
            If Not Val(txtOrginalAmount.Value) > 0 Then
                txtOrginalAmount.Value = Val(CType(rptGrnBatchesControl.FindControl("txtFrate"), HtmlInputText).Value) * Val(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value)
            End If
            ' The discount round-trips through text into a Decimal and is compared with Val of the
            ' gross. Only a strictly greater discount is refused, so a discount of 125 against a
            ' gross of 125 passes.
            If Decimal.Parse(CStr(newdisValue)) > Val(txtOrginalAmount.Value) Then
                _genFun.RunScript(Me, "ShowError('Warning','Discount amount cannot be greater than gross amount');callBatchInfo();disableqtyforofferitem();", True)
                CType(rptGrnBatchesControl.FindControl("txtFdisAmt"), HtmlInputText).Focus()
                Exit Function
            End If


            Dim dblgmrp As Double
            Dim dblgrate As Double
            Dim strgalias As String
            ' MRP and rate are read with Val, so blanks become 0. Because both were required to be
            ' non-zero above, except a zero rate on an allowed free-only line, the rate may still
            ' be 0 here and then skips the price check.
            dblgmrp = Val(CType(rptGrnBatchesControl.FindControl("txtFmrp"), HtmlInputText).Value.Trim)
            dblgrate = Val(CType(rptGrnBatchesControl.FindControl("txtFrate"), HtmlInputText).Value.Trim)
            ' The alias comes from the item footer, not the batch footer. It is the key for the
            ' item master lookup that supplies the MRP-less-stock flag.
            strgalias = Trim(CType(rptGrnItemsControl.FindControl("hidFItemAlias"), HtmlInputHidden).Value.Trim)
            Dim dittintable As New DataTable
            Dim strratechange As String = "N"
            ' The item master lookup is by alias for the current store counter. Row 0 is read
            ' without a count check, so the lookup is expected to return at least one row.
            dittintable = (New PharmacyStoreBLL).GetItemisedDetailsForGRN(Trim(CType(System.Web.HttpContext.Current.Session("StoreCounter"), String)), strgalias, "Code", True, "")
            ' A null ITC_MRPLESS_STOCKVAL leaves the flag at "N", which means the selling-price
            ' check runs.
            If Not IsDBNull(dittintable.Rows(0)("ITC_MRPLESS_STOCKVAL")) Then
                ' The flag is trimmed and upper-cased before comparison, so " n " counts as "N"
                ' and still enables the selling-price check.
                strratechange = Trim(UCase(dittintable.Rows(0)("ITC_MRPLESS_STOCKVAL").ToString))
            End If
            ' The selling-price versus purchase-cost check runs only when MRP and rate are both
            ' positive and the item's flag is "N". Any other flag value skips it.
            If Decimal.Parse(CStr(dblgmrp)) > 0 AndAlso Decimal.Parse(CStr(dblgrate)) > 0 AndAlso strratechange = "N" Then

                Dim strsalemrpcalculated As String
                Dim dblgfqty As Double
                Dim dblOtherchargesqty As Double
                Dim dblgOtherchargesCalcualted As Double
                Dim dblgSaleTaxPer As Double
                Dim dblgcess As Double
                Dim dblgfreeqty As Double
                Dim dblgfreetax As Double
                Dim strgfpurunit As String
                Dim strgmrpunit As String
                ' Both unit codes come from the footer's select controls. They are passed on so
                ' the purchase and MRP quantities can be related by unit in
                ' IsMrpLesserPurchaseAmt.
                strgfpurunit = CType(rptGrnBatchesControl.FindControl("DRPFqtyUnit"), HtmlSelect).Value
                strgmrpunit = CType(rptGrnBatchesControl.FindControl("DRPFMRPqtyUnit"), HtmlSelect).Value
                dblgfqty = Val(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value.Trim)

                ' The footer's calculated value is the base amount from which other charges and
                ' free-goods tax are removed before comparing with MRP.
                dblOtherchargesqty = Val(CType(rptGrnBatchesControl.FindControl("txtFcalculatedValue"), HtmlInputText).Value.Trim)

                dblgOtherchargesCalcualted = Val(DirectCast(rptGrnBatchesControl.FindControl("hidFOtherChargesCalculated"), HtmlInputHidden).Value)
                dblgSaleTaxPer = Val(CType(rptGrnBatchesControl.FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value)
                ' The cess rate is read from the page-level hidCess field, not from the batch
                ' footer. It is passed straight through to IsMrpLesserPurchaseAmt.
                dblgcess = Val(hidCess.Value)
                dblgfreeqty = Val(CType(rptGrnBatchesControl.FindControl("txtFfreeQty"), HtmlInputText).Value.Trim)
                ' This is the tax on free goods, at the sale tax rate: free qty × rate × tax% /
                ' 100. For example, 5 free at rate 20 with 12% gives 12.
                dblgfreetax = (dblgfreeqty * dblgrate * (dblgSaleTaxPer / 100))
                strsalemrpcalculated = ""
                If Val(CType(rptGrnBatchesControl.FindControl("txtFdisAmt"), HtmlInputText).Value) = 0 Then
                    ' The purchase amount passed on is the calculated value less other charges and
                    ' free-goods tax. For example, 1130 − 10 − 12 = 1108. The check is skipped
                    ' whenever a discount amount is entered, because strsalemrpcalculated then
                    ' stays "" and cannot equal "Y".
                    strsalemrpcalculated = IsMrpLesserPurchaseAmt(StrfItemCode, dblgfqty, dblOtherchargesqty - dblgOtherchargesCalcualted - dblgfreetax, Decimal.Parse(CStr(dblgmrp)), strgfpurunit, strgmrpunit, dblgSaleTaxPer, dblgcess)
                End If
                ' Only the exact result "Y" blocks the line. Any other return, including the empty
                ' string when a discount is present, lets validation continue.
                If strsalemrpcalculated = "Y" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Selling price should be greater than Purchase Rate');callBatchInfo();disableqtyforofferitem();", True)
                    CType(rptGrnBatchesControl.FindControl("txtFmrp"), HtmlInputText).Focus()
                    Exit Function
                End If
                ' The select button is enabled once the price check passes. Its state is decided
                ' again after the rebind, based on whether any rows exist.
                BTNselectBatches.Attributes.Remove("disabled")
            End If

            ' This resolves to the same footer container as rptGrnBatchesControl. Add mode reads
            ' the footer through this variable, while edit mode reads it through the first one.
            Dim rptGrnBatch2ndLoopControl As Control = rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0)

            ' "E" means the footer is editing an existing row. Any other value, including empty,
            ' adds new rows.
            If hdnPOPUPMode.Value <> "E" Then
                ' NoOFROWS at its default of 0 adds no rows, but validation and the rebind still
                ' run.
                For x = 0 To NoOFROWS - 1
                    ' Every current row, including rows generated in earlier iterations, is
                    ' checked against the footer's batch number. The check applies only when a
                    ' batch is required. Edit mode does not run this check.
                    For Each OBJBatch In lstBatch
                        ' The footer text is trimmed but the stored BatchNo is not. A stored batch
                        ' number with surrounding spaces would not match the same number typed
                        ' without them.
                        If OBJBatch.BatchNo = Trim(CType(rptGrnBatch2ndLoopControl.FindControl("txtFbatchNo"), HtmlInputText).Value) _
                                    AndAlso Trim(CType(rptGrnBatch2ndLoopControl.FindControl("hidFBatchRequired"), HtmlInputHidden).Value) = "Y" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Duplicate Batch');callBatchInfo();disableqtyforofferitem();", False)
                            CType(rptGrnBatch2ndLoopControl.FindControl("txtFbatchNo"), HtmlInputText).Focus()
                            Exit Function
                        End If
                    Next

                    OBJBatch = New BatchListWithOtherCharges
                    ' rownos increases once per generated row. With 3 existing rows and NoOFROWS =
                    ' 2, the new rows get Slno 4 and 5.
                    rownos = rownos + 1
                    OBJBatch.Slno = rownos
                    OBJBatch.IsBSaved = False
                    OBJBatch.QtyEdit = False
                    ' Generated names start at Batch-1 and skip any name already in the list.
                    Dim intBatchSeq As Integer = x + 1
                    ' The lambda reads intBatchSeq each time it runs, so every loop test sees the
                    ' incremented number. For example, with Batch-1 and Batch-2 already listed and
                    ' x = 0, the sequence stops at 3 and the name is Batch-3.
                    Do While lstBatch.Exists(Function(b) b.BatchNo = "Batch" + "-" + CStr(intBatchSeq))
                        intBatchSeq = intBatchSeq + 1
                    Loop
                    OBJBatch.BatchNo = "Batch" + "-" + CStr(intBatchSeq)

                    ' PO and actual quantities for a generated row come from the footer's HidF
                    ' hidden fields. Each one is formatted to the total precision, or set to zero
                    ' when blank.
                    OBJBatch.PoQtyUnit = DirectCast(rptGrnBatch2ndLoopControl.FindControl("HidFTempPoQtyUnit"), HtmlInputHidden).Value
                    If DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.PoQty = FormatNumber(DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    OBJBatch.PoFreeQtyUnit = DirectCast(rptGrnBatch2ndLoopControl.FindControl("HidFTempPoFreeQtyUnit"), HtmlInputHidden).Value
                    If DirectCast(rptGrnBatch2ndLoopControl.FindControl("HidFTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.PoFreeQty = FormatNumber(DirectCast(rptGrnBatch2ndLoopControl.FindControl("HidFTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(rptGrnBatch2ndLoopControl.FindControl("HidFActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.ActualQty = FormatNumber(DirectCast(rptGrnBatch2ndLoopControl.FindControl("HidFActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(rptGrnBatch2ndLoopControl.FindControl("HidFActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.ActualFreeQty = FormatNumber(DirectCast(rptGrnBatch2ndLoopControl.FindControl("HidFActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    ' The offer checkbox is read from the footer, so every row generated in one
                    ' call shares the same offer setting and tax treatment.
                    If CType(rptGrnBatch2ndLoopControl.FindControl("chkFofferitem"), CheckBox).Checked = True Then
                        OBJBatch.offeritem = True
                        ' For offer items the tax is the literal "0.00", regardless of the
                        ' configured decimals.
                        OBJBatch.TaxAmt = "0.00"
                    Else

                        OBJBatch.offeritem = False

                        ' A non-offer row takes the tax amount exactly as typed in the footer.
                        OBJBatch.TaxAmt = CType(rptGrnBatch2ndLoopControl.FindControl("txtFtaxAmt"), HtmlInputText).Value

                    End If
                    ' Generated rows always get ItcFlag "Y" and a serial derived from their Slno.
                    ' Edit mode instead keeps the footer's own ITC values.
                    OBJBatch.ItcFlag = "Y"
                    ' ItcSlno is rownos padded or cut to its last three digits: 7 becomes "007"
                    ' and 1234 becomes "234".
                    OBJBatch.ItcSlno = Right("000" + rownos.ToString, 3)


                    ' The product type comes from the item footer, not from the batch footer.
                    OBJBatch.PdcType = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeCode"), HtmlInputHidden).Value)
                    ' The batch-required flag is copied from the footer. After the rebind it
                    ' decides whether the row's batch and expiry inputs are cleared and disabled.
                    OBJBatch.BatchRequired = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFBatchRequired"), HtmlInputHidden).Value
                    ' Generated rows ignore the footer expiry and get today plus 20 years,
                    ' formatted dd/MM/yyyy.
                    OBJBatch.ExpDate = _genFun.GetDateString(Today.AddYears(20), "dd/MM/yyyy")
                    ' When the footer's hidden unit is blank, the currently selected value of the
                    ' footer dropdown is used. The same fallback applies to the free and MRP
                    ' units.
                    If DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFqtyUnit"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.QtyUnit = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFqtyUnit"), HtmlInputHidden).Value
                    Else
                        OBJBatch.QtyUnit = CType(rptGrnBatch2ndLoopControl.FindControl("DRPFqtyUnit"), HtmlSelect).Value
                    End If

                    ' Each generated row's quantity is its position: with NoOFROWS = 3 the
                    ' quantities are 1, 2 and 3. The value is not formatted to hidTotalDecimal.
                    OBJBatch.Qty = CType((x + 1), String)
                    If DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFfreeQtyUnit"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.FreeQtyUnit = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFfreeQtyUnit"), HtmlInputHidden).Value
                    Else
                        OBJBatch.FreeQtyUnit = CType(rptGrnBatch2ndLoopControl.FindControl("DRPFfreeQtyUnit"), HtmlSelect).Value
                    End If

                    ' Free quantity, unlike Qty, is taken from the footer. Every generated row
                    ' receives the same free quantity, formatted to the total precision.
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtFfreeQty"), HtmlInputText).Value.Trim.Length > 0 Then
                        OBJBatch.FreeQty = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtFfreeQty"), HtmlInputText).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.FreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' The rate uses the amount precision for both a typed and a blank value. For
                    ' example, hidAmtDecimal "2" turns "12.5" into "12.50".
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtFrate"), HtmlInputText).Value.Trim.Length > 0 Then
                        OBJBatch.Rate = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtFrate"), HtmlInputText).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.Rate = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' A typed GST rate uses the total precision, while a blank one is zero at the
                    ' amount precision. With hidTotalDecimal "2" and hidAmtDecimal "3", "5"
                    ' becomes "5.00" and a blank becomes "0.000".
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtFCGSTrate"), HtmlInputText).Value.Trim.Length > 0 Then
                        OBJBatch.CGSTrate = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtFCGSTrate"), HtmlInputText).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.CGSTrate = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtFSGSTrate"), HtmlInputText).Value.Trim.Length > 0 Then
                        OBJBatch.SGSTrate = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtFSGSTrate"), HtmlInputText).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.SGSTrate = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    ' The GST ratios, percentages, tax percentages, alias and tax flags are copied
                    ' from the footer hidden fields as raw text.
                    OBJBatch.CGSTratio = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFCGSTratio"), HtmlInputHidden).Value
                    OBJBatch.SGSTratio = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFSGSTratio"), HtmlInputHidden).Value
                    OBJBatch.CGSTper = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFCGSTper"), HtmlInputHidden).Value
                    OBJBatch.SGSTper = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFSGSTper"), HtmlInputHidden).Value
                    OBJBatch.PurTaxPer = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFPurTaxPer"), HtmlInputHidden).Value
                    OBJBatch.SaleTaxPer = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value
                    OBJBatch.MrpTaxPer = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFMrpTaxPer"), HtmlInputHidden).Value
                    OBJBatch.TAlias = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFAlias"), HtmlInputHidden).Value
                    OBJBatch.TaxRequired = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value
                    OBJBatch.AmtSaleTax = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFAmtSaleTax"), HtmlInputHidden).Value
                    ' A typed discount percentage is kept to 2 decimals. A blank one is zero at
                    ' the total precision, for example "0.000" when hidTotalDecimal is "3".
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtFdisPer"), HtmlInputText).Value.Trim.Length > 0 Then
                        OBJBatch.DisPer = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtFdisPer"), HtmlInputText).Value, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.DisPer = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtFdisAmt"), HtmlInputText).Value.Trim.Length > 0 Then
                        ' CInt(Val(...)) here gives 0 decimals when hidTotalDecimal is blank,
                        ' whereas the CInt calls elsewhere throw on a blank value.
                        OBJBatch.DisAmt = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtFdisAmt"), HtmlInputText).Value, CInt(Val(hidTotalDecimal.Value)), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.DisAmt = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    ' The discount-mode rule is applied to each generated row. Only header
                    ' controls are touched here, because the generated rows are not bound yet;
                    ' their inputs are set after DataBind.
                    If Val(OBJBatch.DisAmt) > 0 AndAlso Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0 Then
                        If disamtapply = False Then
                            txtEachDisPer.Disabled = True
                            txtEachDisAmt.Disabled = True
                            BTNeachDiscountApply.Disabled = True
                            disamtapply = True

                        End If
                    Else
                        If Val(OBJBatch.DisAmt) > 0 Then
                            If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                                If disamtapply = False Then
                                    txtEachDisPer.Disabled = False
                                    txtEachDisAmt.Disabled = False
                                    BTNeachDiscountApply.Disabled = False


                                End If

                            End If
                        ElseIf Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                            If disamtapply = False Then
                                txtEachDisPer.Disabled = False
                                txtEachDisAmt.Disabled = False
                                BTNeachDiscountApply.Disabled = False
                            End If
                        End If
                    End If
                    ' Original MRP and MRP are taken from the footer at the amount precision. They
                    ' were checked as non-zero above, so a generated row never carries a zero MRP.
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtForgMRP"), HtmlInputText).Value.Trim.Length > 0 Then
                        OBJBatch.OrgMRP = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtForgMRP"), HtmlInputText).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.OrgMRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtFmrp"), HtmlInputText).Value.Trim.Length > 0 Then
                        OBJBatch.MRP = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtFmrp"), HtmlInputText).Value, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.MRP = FormatNumber(0, CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFMRPqtyUnit"), HtmlInputHidden).Value.Trim.Length > 0 Then
                        OBJBatch.MRPqtyUnit = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFMRPqtyUnit"), HtmlInputHidden).Value
                    Else
                        OBJBatch.MRPqtyUnit = CType(rptGrnBatch2ndLoopControl.FindControl("DRPFMRPqtyUnit"), HtmlSelect).Value
                    End If
                    If CType(rptGrnBatch2ndLoopControl.FindControl("txtFcalculatedValue"), HtmlInputText).Value.Trim.Length > 0 Then
                        OBJBatch.CalculatedValue = FormatNumber(CType(rptGrnBatch2ndLoopControl.FindControl("txtFcalculatedValue"), HtmlInputText).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        OBJBatch.CalculatedValue = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If

                    ' The other-charges total and batch cess come from the footer as raw text and
                    ' are shared by all rows generated in this call.
                    OBJBatch.OtherChargesCalculated = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFOtherChargesCalculated"), HtmlInputHidden).Value
                    OBJBatch.BatchCess = DirectCast(rptGrnBatch2ndLoopControl.FindControl("hidFBatchCess"), HtmlInputHidden).Value
                    ' New rows take their other charges from the item-level charges repeater, not
                    ' from any batch row.
                    rptOrgOtherCharges = rptOtherChargesForItem
                    OrgOtherCharges = New List(Of ItemWiseOtherCharges)
                    OrgOtherChargesRow = 0
                    For Each ORepeatercitem In rptOrgOtherCharges.Items
                        OBJOtherCharges = New ItemWiseOtherCharges
                        With OBJOtherCharges
                            OrgOtherChargesRow = OrgOtherChargesRow + 1
                            .Slno = OrgOtherChargesRow
                            .ChargesName = DirectCast(ORepeatercitem.FindControl("hidChargesName"), HtmlInputHidden).Value
                            .ChargesCode = DirectCast(ORepeatercitem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                            .ChargesAlias = DirectCast(ORepeatercitem.FindControl("hidAlias"), HtmlInputHidden).Value
                            .Amount = DirectCast(ORepeatercitem.FindControl("hidAmount"), HtmlInputHidden).Value
                        End With
                        OrgOtherCharges.Add(OBJOtherCharges)
                    Next
                    OBJBatch.OtherChargesList = OrgOtherCharges

                    ' Adding the row immediately means the next iteration's duplicate check and
                    ' Batch-n name search both see it.
                    lstBatch.Add(OBJBatch)
                Next
            ElseIf hdnPOPUPMode.Value = "E" Then
                ' Only the row whose Slno equals the footer's hidFitemSlno is overwritten. If none
                ' matches, the list is unchanged but the grid is still rebound.
                For Each OBJBatch In lstBatch
                    ' Slnos were just renumbered 1..n and generated rows are not added in edit
                    ' mode. They are unique, so at most one row can match hidFitemSlno.
                    If OBJBatch.Slno = Trim(CType(rptGrnBatchesControl.FindControl("hidFitemSlno"), HtmlInputHidden).Value) Then

                        ' hidFBSaved must hold Boolean text for the same reason as the grid rows
                        ' above.
                        OBJBatch.IsBSaved = CType(DirectCast(rptGrnBatchesControl.FindControl("hidFBSaved"), HtmlInputHidden).Value, Boolean)
                        ' Any row saved through edit mode is marked as quantity-edited.
                        OBJBatch.QtyEdit = True
                        ' Edit mode takes the batch number from the visible footer text,
                        ' untrimmed. The duplicate-batch check does not run in this branch.
                        OBJBatch.BatchNo = CType(rptGrnBatchesControl.FindControl("txtFbatchNo"), HtmlInputText).Value

                        OBJBatch.PoQtyUnit = DirectCast(rptGrnBatchesControl.FindControl("HidFTempPoQtyUnit"), HtmlInputHidden).Value
                        If DirectCast(rptGrnBatchesControl.FindControl("hidFTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            OBJBatch.PoQty = FormatNumber(DirectCast(rptGrnBatchesControl.FindControl("hidFTempPOQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            OBJBatch.PoQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                        OBJBatch.PoFreeQtyUnit = DirectCast(rptGrnBatchesControl.FindControl("HidFTempPoFreeQtyUnit"), HtmlInputHidden).Value
                        If DirectCast(rptGrnBatchesControl.FindControl("HidFTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            OBJBatch.PoFreeQty = FormatNumber(DirectCast(rptGrnBatchesControl.FindControl("HidFTempPoFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            OBJBatch.PoFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                        If DirectCast(rptGrnBatchesControl.FindControl("HidFActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            OBJBatch.ActualQty = FormatNumber(DirectCast(rptGrnBatchesControl.FindControl("HidFActualQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            OBJBatch.ActualQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                        If DirectCast(rptGrnBatchesControl.FindControl("HidFActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            OBJBatch.ActualFreeQty = FormatNumber(DirectCast(rptGrnBatchesControl.FindControl("HidFActualFreeQty"), HtmlInputHidden).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            OBJBatch.ActualFreeQty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                        If CType(rptGrnBatchesControl.FindControl("chkFofferitem"), CheckBox).Checked = True Then
                            OBJBatch.offeritem = True
                            ' As in add mode, an offer item's tax is the literal "0.00"; otherwise
                            ' the footer tax text is stored as typed.
                            OBJBatch.TaxAmt = "0.00"
                        Else
                            OBJBatch.offeritem = False
                            OBJBatch.TaxAmt = CType(rptGrnBatchesControl.FindControl("txtFtaxAmt"), HtmlInputText).Value
                        End If
                        ' The edited row keeps the ITC serial, flag and product type held in the
                        ' footer's hidden fields, so its identity in those fields does not change.
                        OBJBatch.ItcSlno = DirectCast(rptGrnBatchesControl.FindControl("hidFItcSlno"), HtmlInputHidden).Value
                        OBJBatch.ItcFlag = DirectCast(rptGrnBatchesControl.FindControl("hidFItcFlag"), HtmlInputHidden).Value
                        OBJBatch.PdcType = DirectCast(rptGrnBatchesControl.FindControl("hidFPdcType"), HtmlInputHidden).Value
                        OBJBatch.BatchRequired = DirectCast(rptGrnBatchesControl.FindControl("hidFBatchRequired"), HtmlInputHidden).Value
                        ' Unlike generated rows, the edited row keeps the footer's expiry date.
                        OBJBatch.ExpDate = CType(rptGrnBatchesControl.FindControl("txtFexpDate"), HtmlInputText).Value
                        ' The quantity unit comes straight from hidFqtyUnit, without the dropdown
                        ' fallback used for generated rows.
                        OBJBatch.QtyUnit = DirectCast(rptGrnBatchesControl.FindControl("hidFqtyUnit"), HtmlInputHidden).Value
                        ' Qty is the one footer quantity formatted in edit mode. For example, "7"
                        ' with hidTotalDecimal "2" is stored as "7.00".
                        If CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value.Trim.Length > 0 Then
                            OBJBatch.Qty = FormatNumber(CType(rptGrnBatchesControl.FindControl("txtFqty"), HtmlInputText).Value, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            OBJBatch.Qty = FormatNumber(0, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                        OBJBatch.FreeQtyUnit = DirectCast(rptGrnBatchesControl.FindControl("hidFfreeQtyUnit"), HtmlInputHidden).Value
                        ' In edit mode these values are stored as typed, without FormatNumber, so
                        ' their precision follows the user's input.
                        OBJBatch.FreeQty = CType(rptGrnBatchesControl.FindControl("txtFfreeQty"), HtmlInputText).Value


                        OBJBatch.Rate = CType(rptGrnBatchesControl.FindControl("txtFrate"), HtmlInputText).Value


                        OBJBatch.PurTaxPer = DirectCast(rptGrnBatchesControl.FindControl("hidFPurTaxPer"), HtmlInputHidden).Value
                        OBJBatch.SaleTaxPer = DirectCast(rptGrnBatchesControl.FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value
                        OBJBatch.MrpTaxPer = DirectCast(rptGrnBatchesControl.FindControl("hidFMrpTaxPer"), HtmlInputHidden).Value

                        OBJBatch.TAlias = DirectCast(rptGrnBatchesControl.FindControl("hidFAlias"), HtmlInputHidden).Value

                        OBJBatch.TaxRequired = DirectCast(rptGrnBatchesControl.FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value
                        OBJBatch.AmtSaleTax = DirectCast(rptGrnBatchesControl.FindControl("hidFAmtSaleTax"), HtmlInputHidden).Value

                        ' Discount percentage and amount are stored as typed. The mode rule below
                        ' reads the amount with Val, so "15.5" and "15.50" behave alike.
                        OBJBatch.DisPer = CType(rptGrnBatchesControl.FindControl("txtFdisPer"), HtmlInputText).Value


                        OBJBatch.DisAmt = CType(rptGrnBatchesControl.FindControl("txtFdisAmt"), HtmlInputText).Value

                        OBJBatch.CGSTratio = DirectCast(rptGrnBatchesControl.FindControl("hidFCGSTratio"), HtmlInputHidden).Value
                        OBJBatch.SGSTratio = DirectCast(rptGrnBatchesControl.FindControl("hidFSGSTratio"), HtmlInputHidden).Value
                        OBJBatch.CGSTper = DirectCast(rptGrnBatchesControl.FindControl("hidFCGSTper"), HtmlInputHidden).Value
                        OBJBatch.SGSTper = DirectCast(rptGrnBatchesControl.FindControl("hidFSGSTper"), HtmlInputHidden).Value
                        OBJBatch.CGSTrate = DirectCast(rptGrnBatchesControl.FindControl("hidFCGSTrate"), HtmlInputHidden).Value
                        OBJBatch.SGSTrate = DirectCast(rptGrnBatchesControl.FindControl("hidFSGSTrate"), HtmlInputHidden).Value
                        ' The discount-mode rule is applied to the edited row, using its raw
                        ' discount text.
                        If Val(OBJBatch.DisAmt) > 0 AndAlso Val(txtEachDisAmt.Value) = 0 And Val(txtEachDisPer.Value) = 0 Then
                            If disamtapply = False Then
                                txtEachDisPer.Disabled = True
                                txtEachDisAmt.Disabled = True
                                BTNeachDiscountApply.Disabled = True
                                disamtapply = True

                            End If
                        Else
                            If Val(OBJBatch.DisAmt) > 0 Then
                                If Val(txtEachDisAmt.Value) <> 0 OrElse Val(txtEachDisPer.Value) <> 0 Then
                                    If disamtapply = False Then
                                        txtEachDisPer.Disabled = False
                                        txtEachDisAmt.Disabled = False
                                        BTNeachDiscountApply.Disabled = False


                                    End If

                                End If
                            ElseIf Val(txtEachDisAmt.Value) = 0 OrElse Val(txtEachDisPer.Value) = 0 Then
                                If disamtapply = False Then
                                    txtEachDisPer.Disabled = False
                                    txtEachDisAmt.Disabled = False
                                    BTNeachDiscountApply.Disabled = False
                                End If
                            End If
                        End If

                        ' MRP values are stored as typed. They already passed the non-zero checks
                        ' above, so neither can be blank here.
                        OBJBatch.OrgMRP = CType(rptGrnBatchesControl.FindControl("txtForgMRP"), HtmlInputText).Value
                        OBJBatch.MRP = CType(rptGrnBatchesControl.FindControl("txtFmrp"), HtmlInputText).Value


                        OBJBatch.MRPqtyUnit = DirectCast(rptGrnBatchesControl.FindControl("hidFMRPqtyUnit"), HtmlInputHidden).Value

                        ' The calculated value and other-charges total are taken from the footer
                        ' as typed and replace the row's previous values.
                        OBJBatch.CalculatedValue = CType(rptGrnBatchesControl.FindControl("txtFcalculatedValue"), HtmlInputText).Value

                        OBJBatch.OtherChargesCalculated = DirectCast(rptGrnBatchesControl.FindControl("hidFOtherChargesCalculated"), HtmlInputHidden).Value
                        ' The edited row's other charges are replaced by the item-level charges.
                        rptOrgOtherCharges = rptOtherChargesForItem
                        OrgOtherCharges = New List(Of ItemWiseOtherCharges)
                        OrgOtherChargesRow = 0
                        For Each ORepeatercitem In rptOrgOtherCharges.Items
                            OBJOtherCharges = New ItemWiseOtherCharges
                            With OBJOtherCharges
                                OrgOtherChargesRow = OrgOtherChargesRow + 1
                                .Slno = OrgOtherChargesRow
                                .ChargesName = DirectCast(ORepeatercitem.FindControl("hidChargesName"), HtmlInputHidden).Value
                                .ChargesCode = DirectCast(ORepeatercitem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                .ChargesAlias = DirectCast(ORepeatercitem.FindControl("hidAlias"), HtmlInputHidden).Value
                                .Amount = DirectCast(ORepeatercitem.FindControl("hidAmount"), HtmlInputHidden).Value
                            End With
                            OrgOtherCharges.Add(OBJOtherCharges)
                        Next
                        OBJBatch.OtherChargesList = OrgOtherCharges
                    End If
                Next OBJBatch
            End If


            ' DataBind recreates every item. The dropdowns, nested charge repeaters and enabled
            ' states must be set again afterwards, which is what the following loop does.
            rptPOPUPGrnBatches.DataSource = lstBatch
            ' Binding replaces every repeater item with new controls built from lstBatch. Values
            ' set on the old items before this point exist only in the list.
            rptPOPUPGrnBatches.DataBind()
            ' Selecting batches is possible only when at least one row exists.
            If rptPOPUPGrnBatches.Items.Count > 0 Then
                BTNselectBatches.Attributes.Remove("disabled")
            Else
                BTNselectBatches.Attributes.Add("disabled", "disabled")
            End If


            ' These are the unit codes offered in every row's three unit dropdowns. hidQtyUnit,
            ' hidFreeQtyUnit and hidUnitMRP must hold N, B or P to be selectable.
            Dim UnitTable As New DataTable
            UnitTable.Columns.Add("Unit")
            UnitTable.Columns.Add("Uname")
            ' newUnit(1) declares an array with two elements, index 0 for the code and index 1 for
            ' the display name, matching the two table columns.
            Dim newUnit(1) As String
            newUnit(0) = "N"
            newUnit(1) = "No"
            UnitTable.Rows.Add(newUnit)
            ' Rows.Add copies the values into a new row, so the array can be reused. Both elements
            ' are overwritten before the next Add.
            Array.Clear(newUnit, 0, newUnit.Length)
            newUnit(0) = "B"
            newUnit(1) = "Box"
            UnitTable.Rows.Add(newUnit)
            Array.Clear(newUnit, 0, newUnit.Length)
            newUnit(0) = "P"
            newUnit(1) = "Pack"
            UnitTable.Rows.Add(newUnit)
            Array.Clear(newUnit, 0, newUnit.Length)


            With rptPOPUPGrnBatches
                Dim ddlqunit As DropDownList
                Dim ddlfreequnit As DropDownList
                Dim ddlmrpqunit As DropDownList
                Dim repeater As Repeater


                For i As Integer = 0 To .Items.Count - 1
                    ddlqunit = New DropDownList
                    ' The dropdown found in the rebound item is bound to the three-unit table and
                    ' then set from the hidden unit carried through DataBind.
                    ddlqunit = DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("ddlqtyunit"), DropDownList)
                    ddlqunit.DataSource = UnitTable
                    ddlqunit.DataTextField = "Uname"
                    ddlqunit.DataValueField = "Unit"
                    ddlqunit.DataBind()
                    ddlqunit.SelectedValue = DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("hidQtyUnit"), HtmlInputHidden).Value
                    ddlfreequnit = New DropDownList
                    ddlfreequnit = DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("ddlfreeqtyunit"), DropDownList)
                    ddlfreequnit.DataSource = UnitTable
                    ddlfreequnit.DataTextField = "Uname"
                    ddlfreequnit.DataValueField = "Unit"
                    ddlfreequnit.DataBind()
                    ddlfreequnit.SelectedValue = DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value
                    ddlmrpqunit = New DropDownList
                    ddlmrpqunit = DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("ddlmrpqtyunit"), DropDownList)
                    ddlmrpqunit.DataSource = UnitTable
                    ddlmrpqunit.DataTextField = "Uname"
                    ddlmrpqunit.DataValueField = "Unit"
                    ddlmrpqunit.DataBind()
                    ddlmrpqunit.SelectedValue = DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("hidUnitMRP"), HtmlInputHidden).Value
                    'Other Charges item
                    repeater = DirectCast(.Items(i).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                    ' Charges are read from rptItemOtherChargesInBatchRow and bound into
                    ' rptotherchargesitemwise. The binding happens only when the list is
                    ' non-empty, so rows without charges keep what DataBind produced.
                    OrgOtherCharges = New List(Of ItemWiseOtherCharges)
                    OrgOtherChargesRow = 0
                    For Each ORepeatercitem In repeater.Items
                        OrgOtherChargesRow = OrgOtherChargesRow + 1
                        OBJOtherCharges = New ItemWiseOtherCharges
                        With OBJOtherCharges
                            .Slno = OrgOtherChargesRow
                            .ChargesCode = DirectCast(ORepeatercitem.FindControl("hidChargesCode"), HtmlInputHidden).Value
                            .ChargesName = DirectCast(ORepeatercitem.FindControl("hidChargesName"), HtmlInputHidden).Value
                            .ChargesAlias = DirectCast(ORepeatercitem.FindControl("hidAlias"), HtmlInputHidden).Value
                            .Amount = DirectCast(ORepeatercitem.FindControl("hidAmount"), HtmlInputHidden).Value
                        End With
                        OrgOtherCharges.Add(OBJOtherCharges)
                    Next
                    'othercharges end
                    If DirectCast(.Items(i).FindControl("hidBatchRequired"), HtmlInputHidden).Value = "N" Then
                        DirectCast(.Items(i).FindControl("txtbatch"), HtmlInputText).Disabled = True
                        DirectCast(.Items(i).FindControl("txtexpdate"), HtmlInputText).Disabled = True
                        DirectCast(.Items(i).FindControl("txtbatch"), HtmlInputText).Value = ""
                        DirectCast(.Items(i).FindControl("txtexpdate"), HtmlInputText).Value = ""

                    ElseIf DirectCast(.Items(i).FindControl("hidPdcType"), HtmlInputHidden).Value = "G" Then
                        DirectCast(.Items(i).FindControl("txtbatch"), HtmlInputText).Disabled = True
                        DirectCast(.Items(i).FindControl("txtexpdate"), HtmlInputText).Disabled = True
                    Else
                        DirectCast(.Items(i).FindControl("txtbatch"), HtmlInputText).Disabled = False
                        DirectCast(.Items(i).FindControl("txtexpdate"), HtmlInputText).Disabled = False

                    End If
                    If OrgOtherCharges.Count > 0 Then
                        DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("rptotherchargesitemwise"), Repeater).DataSource = OrgOtherCharges
                        DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("rptotherchargesitemwise"), Repeater).DataBind()
                    End If
                    ' disableofferitem is called once per rebound row with that row's index, after
                    ' its dropdowns, charges and batch inputs have been set.
                    disableofferitem(i)
                    ' For item types "G" and "P" the delete button is hidden on every row.
                    If Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeCode"), HtmlInputHidden).Value) = "G" Or Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtypeCode"), HtmlInputHidden).Value) = "P" Then
                        ' Visible = False stops the delete button from rendering at all. The later
                        ' saved-batch step only adjusts the display style, so it cannot bring the
                        ' button back.
                        DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("imgDelete"), ImageButton).Visible = False
                    Else
                        DirectCast(rptPOPUPGrnBatches.Items(i).FindControl("imgDelete"), ImageButton).Visible = True
                    End If
                Next
            End With


            ' Val of a blank held-purchase number is 0, so the saved-batch rule also applies when
            ' hdnHeldPucSlNo is empty.
            If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
                ' Outside a held purchase, a batch already saved for this item cannot be deleted,
                ' and its offer flag cannot be changed. Saved batches are found by their
                ' "itemcode-batchno" key, a whole entry of hdnSavedBatches. The rule is applied after
                ' the type rule above, so a hidden delete button stays hidden.
                For Each ORepeatBatchcitem As RepeaterItem In rptPOPUPGrnBatches.Items
                    ' The key joins the trimmed footer item code with the row's stored batch
                    ' number. For example, item "ITM01" and batch "B7" give "ITM01-B7".
                    Dim strItemNBatchNo As String = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value) & "-" & CType(ORepeatBatchcitem.FindControl("hidBatchNo"), HtmlInputHidden).Value
                    If ContainsSavedKey(hdnSavedBatches.Value, strItemNBatchNo) Then
                        ' Hiding by style keeps the button in the rendered page but not displayed.
                        ' Disabling the checkbox stops the user from changing a saved row's offer
                        ' flag.
                        CType(ORepeatBatchcitem.FindControl("imgDelete"), ImageButton).Style.Add("display", "none")
                        CType(ORepeatBatchcitem.FindControl("chkofferitem"), CheckBox).Enabled = False
                    Else
                        CType(ORepeatBatchcitem.FindControl("imgDelete"), ImageButton).Style.Remove("display")
                        CType(ORepeatBatchcitem.FindControl("chkofferitem"), CheckBox).Enabled = True
                    End If
                Next
            End If


            ' The latest-batch pre-fill runs only when hidexpbatch is exactly "Y", and it runs
            ' after the grid is rebuilt, so it affects only the footer.
            If hidexpbatch.Value = "Y" Then


                ' This again resolves to the batch footer container, the same one that holds
                ' txtFbatchNo and txtFexpDate.
                Dim rptGrnBatchControl As Control = rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0)
                Dim dtLatestBatchDetails As New DataTable
                Dim strItemcode As String = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFitemCode"), HtmlInputHidden).Value)

                ' When hidexpbatch is "Y", the footer is pre-filled with the latest stock batch of
                ' this item for the current store counter.
                dtLatestBatchDetails = (New PharmacyStoreBLL).GetLatestBachDetails(strItemcode, Trim(CType(System.Web.HttpContext.Current.Session("StoreCounter"), String)))
                ' An empty result leaves the footer exactly as the user left it. Only row 0, the
                ' first returned batch, is used.
                If dtLatestBatchDetails.Rows.Count > 0 Then


                    ' The hidden and visible batch fields are set together so that both hold the
                    ' same value.
                    CType(rptGrnBatchControl.FindControl("hidFbatchNo"), HtmlInputHidden).Value = Trim(CType(dtLatestBatchDetails.Rows(0)("itc_batchno"), String))
                    ' A null expiry gives an empty hidden value. The visible expiry is left
                    ' untouched in that case rather than cleared.
                    CType(rptGrnBatchControl.FindControl("hidFexpDate"), HtmlInputHidden).Value = If(IsDBNull(dtLatestBatchDetails.Rows(0)("itd_expdate")), "", Trim(CType(dtLatestBatchDetails.Rows(0)("itd_expdate"), String)))

                    CType(rptGrnBatchControl.FindControl("txtFbatchNo"), HtmlInputText).Value = Trim(CType(dtLatestBatchDetails.Rows(0)("itc_batchno"), String))

                    If Not IsDBNull(dtLatestBatchDetails.Rows(0)("itd_expdate")) Then
                        ' A new GenFunction is created for this call rather than reusing _genFun.
                        ' The expiry is written as dd/MM/yyyy, the same format used for generated
                        ' rows.
                        CType(rptGrnBatchControl.FindControl("txtFexpDate"), HtmlInputText).Value = New GenFunction().GetDateString(CDate(dtLatestBatchDetails.Rows(0)("itd_expdate")), "dd/MM/yyyy")

                    End If

                End If
            End If
            ' This flag is persisted in ViewState, so it survives postbacks.
            ViewState("Added") = "Y"

            ' callBatchInfo is queued on every successful call, after all server-side state for
            ' the grid and footer has been set.
            _genFun.RunScript(Me, "callBatchInfo();", True)
            ' The other-charges popup repeater is initialised after the footer has been filled, so
            ' it runs against the final state of this request.
            InitializeOtherChargesPopupRepeater()
            ' Focus returns to the footer batch number, ready for the next entry. This footer
            ' lookup follows the same last-child rule used above.
            rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("txtFbatchNo").Focus()

            ' The mode is reset so the next call adds rows, unless "E" is set again.
            hdnPOPUPMode.Value = ""
        End If
        ' A completed call returns the flag it was given, which is True here.
        Return addrowAutop

    End Function
#End Region

End Class
