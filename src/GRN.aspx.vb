Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Reflection
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles the save button and is also called with InvokeFrom set to "hold" to park a GRN. It
    ''' validates the form, builds one GRNMasterDTO with one GRNDetailsDTO per batch row, and passes
    ''' them to PharmacyStoreBLL. Any value other than "hold" means a normal save. In hold mode the
    ''' invoice duplication, mandatory field, blank batch and batch date checks are skipped.
    ''' </summary>
    Protected Sub BTNSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal InvokeFrom As String = "self") Handles BTNSave.ServerClick
        Try
            ' The button stays disabled while the request is processed. Each validation exit below
            ' enables it again before returning.
            BTNSave.Disabled = True


            ' In edit mode the GRN date is parsed on its own first. The store's monthly stock
            ' process is then checked for that date before any other validation runs.
            If (hdnEditMode.Value = "Y") Then
                Dim clsGenFunc As New GenFunction
                Dim dtEditDate As Date
                If clsGenFunc.ConvertToDate(txtDate.Value, dtEditDate, "dd/MM/yyyy") = False Then
                    clsGenFunc.RunScript(Me, "ShowError('Error','Invalid Date');", False)
                    BTNSave.Disabled = False
                    Exit Sub
                End If
                Dim clsStoreBLL As New PharmacyStoreBLL()
                Dim iMonthlyRecCount As Integer
                ' Passes the store from session, the parsed GRN date and the flag "S". When the
                ' returned count is zero the edit is refused with the stock process warning.
                iMonthlyRecCount = clsStoreBLL.CheckMonthlyProcessExists(Session("StoreCounter"), dtEditDate, "S")
                If iMonthlyRecCount = 0 Then
                    clsGenFunc.RunScript(Me, "ShowError('Warning','Stock process already done. Cannot edit the GRN');", False)
                    BTNSave.Disabled = False
                    Exit Sub
                End If

            End If
            Dim blnRegSupplier As Boolean = False
            Dim VarhsDto As HospitalSettingsDto
            ' Hospital settings decide whether tax counts as part of the stock value.
            ' TaxIncludedInStockValue = "N" changes both the base amount below and the per-batch
            ' discount calculation.
            VarhsDto = New Cylaza.Mediware.CAS.Domain.SettingsBLL().GetHospitalSettings()
            Dim strTaxincluded As String = ""
            strTaxincluded = VarhsDto.TaxIncludedInStockValue
            'check for duplication
            Dim lngInvoiceRecCount As Integer
            ' Duplicates are looked up by the financial year of today's date, not the GRN date,
            ' together with supplier code, trimmed invoice number and purchase type.
            lngInvoiceRecCount = New PharmacyStoreBLL().ConfirmInvoiceDuplication( _
            New SettingsBLL().GetFinancialYear(Date.Now.Date), Trim(hidSupplierCode.Value), Trim(txtInvoiceNo.Value), Me.DRPtype.SelectedValue, "N")

            ' A duplicate invoice blocks only new GRNs that are not being held. The invoice box is
            ' then cleared and focused so the user must enter a new number.
            If hdnEditMode.Value <> "Y" AndAlso InvokeFrom <> "hold" AndAlso lngInvoiceRecCount > 0 AndAlso InvokeFrom <> "hold" Then
                _genFun.RunScript(Me, "ShowError('Warning','Invoice# duplication');", True)

                ' When a cess percentage is present, the client cessUpdation script runs again
                ' alongside the warning, so the browser redoes its cess figures after the
                ' postback.
                If Val(Trim(hidCess.Value)) > 0 Then
                    _genFun.RunScript(Me, "cessUpdation();", True)
                End If
                txtInvoiceNo.Value = ""
                txtInvoiceNo.Focus()
                BTNSave.Disabled = False
                Exit Sub
            End If

            Dim dbCgstTotal As Double = 0
            Dim dbIgstTotal As Double = 0
            Dim dbSgstTotal As Double = 0
            Dim dbitemCgst As Double = 0
            Dim dbitemIgst As Double = 0
            Dim dbitemSgst As Double = 0
            Dim dbCalTax As Double = 0

            Dim DBLTotAmtAfDisc, dblTax As Double
            dblTax = 0

            ' dblTax is the base amount that each batch's discount value is measured against
            ' further down. It is the plain amount when tax is excluded from stock value.
            ' Otherwise tax is added: amount 1000 and tax 180 give 1180.
            If strTaxincluded = "N" Then
                dblTax = Val(LBLamount.Text)
            Else
                dblTax = Val(LBLamount.Text) + Val(LBLtax.Text)
            End If


            ' A held GRN still needs an invoice number, even though the other mandatory checks are
            ' skipped for holds.
            If InvokeFrom = "hold" AndAlso txtInvoiceNo.Value = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Invoice# cannot be blank');", True)
                txtInvoiceNo.Focus()
                BTNSave.Disabled = False
                Exit Sub
            End If

            If Val(Trim(hidCess.Value)) > 0 Then
                _genFun.RunScript(Me, "cessUpdation();", True)
            End If


            If InvokeFrom <> "hold" Then

                ' When mandatory field validation fails, the client TotalAmtAfDel script runs so
                ' the browser recomputes its totals before the user corrects the form.
                If validateMandatoryFields() = False Then
                    _genFun.RunScript(Me, "TotalAmtAfDel();", True)
                    BTNSave.Disabled = False
                    Exit Sub
                End If
            End If
            'validate date
            Dim dtGrnDate As Date = Nothing
            Dim dtPudBilldate As Date = Nothing
            Dim dtPudRecdDate As Date = Nothing

            Dim dtDocDate As Date

            Dim dtPOset As New DataTable

            ' Every date on the form is parsed strictly as dd/MM/yyyy. ConvertToDate returns False
            ' on failure, and each failure stops the save with its own message.
            If _genFun.ConvertToDate(Me.txtDate.Value, dtGrnDate, "dd/MM/yyyy") = False Then
                _genFun.RunScript(Me, "ShowError('Warning','Invalid date');", True)

                BTNSave.Disabled = False
                Exit Sub
            End If

            If _genFun.ConvertToDate(Me.txtBillDate.Value, dtPudBilldate, "dd/MM/yyyy") = False Then
                _genFun.RunScript(Me, "ShowError('Warning','Invalid Bill date');", True)

                BTNSave.Disabled = False
                Exit Sub
            End If
            ' The parsed date carries no time, so it is compared against the current moment. A
            ' bill dated today passes, and any later day is rejected.
            If dtPudBilldate > Date.Now Then
                _genFun.RunScript(Me, "ShowError('Error','Bill date cannot be future date');", False)
                BTNSave.Disabled = False
                txtBillDate.Focus()
                Exit Sub
            End If

            If _genFun.ConvertToDate(Me.txtReceivedOn.Value, dtPudRecdDate, "dd/MM/yyyy") = False Then
                _genFun.RunScript(Me, "ShowError('Warning','Invalid Received date');", True)

                BTNSave.Disabled = False
                Exit Sub
            End If
            If dtPudRecdDate > Date.Now Then
                _genFun.RunScript(Me, "ShowError('Error','Received date cannot be future date');", False)
                BTNSave.Disabled = False
                txtReceivedOn.Focus()
                Exit Sub
            End If

            Dim iCnt As Integer

            ' A GRN with no item rows is rejected in both save and hold modes.
            If rptGrnItems.Items.Count <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','No items added');", True)
                BTNSave.Disabled = False
                Exit Sub
            End If


            Dim dblCess As Double
            For Each itm As RepeaterItem In rptGrnItems.Items

                ' Each item row holds a nested repeater of batch rows. An item with no batches
                ' blocks a save but is allowed when holding.
                Dim rpt As Repeater = CType(itm.FindControl("rptItemBatch"), Repeater)
                If rpt.Items.Count <= 0 Then
                    If InvokeFrom <> "hold" Then
                        ' The item name is proper-cased, HTML-encoded, then JavaScript-encoded, so
                        ' it can sit inside the quoted ShowError argument without breaking the
                        ' script string.
                        _genFun.RunScript(Me, "ShowError('Warning','No batch updated for the item<br> \'" & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(StrConv(CType(itm.FindControl("hidItemName"), HtmlInputHidden).Value, VbStrConv.ProperCase))) & "\'');", True)
                        BTNSave.Disabled = False
                        Exit Sub

                    End If

                End If

                For Each itmDrpItemBatch As RepeaterItem In rpt.Items
                    ' The blank-batch check reads the batch-required flag from the item row. The
                    ' expiry check below reads the flag from the batch row instead.
                    If Len(Trim(CType(itmDrpItemBatch.FindControl("hidBatchNo"), HtmlInputHidden).Value)) = 0 AndAlso CType(itm.FindControl("hidBatchRequired"), HtmlInputHidden).Value = "Y" AndAlso InvokeFrom <> "hold" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Batch cannot be blank for the item<br> \'" & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(StrConv(CType(itm.FindControl("hidItemName"), HtmlInputHidden).Value, VbStrConv.ProperCase))) & "\'');", True)
                        BTNSave.Disabled = False

                        Exit Sub
                    End If
                    If Len(Trim(CType(itmDrpItemBatch.FindControl("hidExpDate"), HtmlInputHidden).Value)) = 0 AndAlso CType(itmDrpItemBatch.FindControl("hidBatchRequired"), HtmlInputHidden).Value = "Y" AndAlso InvokeFrom <> "hold" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Expiry date cannot be blank for the item<br> \'" & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(StrConv(CType(itm.FindControl("hidItemName"), HtmlInputHidden).Value, VbStrConv.ProperCase))) & "\'');", True)
                        BTNSave.Disabled = False
                        Exit Sub
                    End If
                Next
            Next


            Dim dblOThChrgAmt, dblOThChrgAmtNotInStock, dblDiscountAmount As Double
            dblOThChrgAmt = 0
            dblOThChrgAmtNotInStock = 0
            dblDiscountAmount = 0
            DBLTotAmtAfDisc = 0
            Dim listCmnChrgs As New List(Of GRNCommonCharges)

            ' Common charges are split into three buckets. Rows marked to exclude from stock value
            ' go to dblOThChrgAmtNotInStock. Type A rows add to dblOThChrgAmt. Types B and D are
            ' totalled as discounts. Every row is added to the list whatever its type.
            If rptCommonCharges.Items.Count > 0 Then
                For Each Itm As RepeaterItem In rptCommonCharges.Items
                    Dim objCmnChrg As New GRNCommonCharges
                    objCmnChrg.CH_CODE = Trim(CType(Itm.FindControl("hidChargesCode"), HtmlInputHidden).Value)
                    objCmnChrg.CHC_TYPE = Trim(CType(Itm.FindControl("hidTypeCode"), HtmlInputHidden).Value)
                    objCmnChrg.PUC_CANCEL = "N"
                    objCmnChrg.PUC_MHCODE = Trim(Session("HoCode"))
                    objCmnChrg.PUC_SLNO = ""
                    objCmnChrg.PUD_DATE = dtGrnDate
                    objCmnChrg.PUN_AMOUNT = Trim(CType(Itm.FindControl("hidAmount"), HtmlInputHidden).Value)
                    objCmnChrg.CHC_EXCLUDESTOCKVAL = Trim(CType(Itm.FindControl("hidExcludeStkVal"), HtmlInputHidden).Value)
                    ' The exclude flag is tested first, so an excluded row never reaches the A, B
                    ' or D totals, whatever its type.
                    If Trim(CType(Itm.FindControl("hidExcludeStkVal"), HtmlInputHidden).Value) = "Y" Then
                        dblOThChrgAmtNotInStock = dblOThChrgAmtNotInStock + Val(CType(Itm.FindControl("hidAmount"), HtmlInputHidden).Value)
                    ElseIf objCmnChrg.CHC_TYPE = "A" Then
                        dblOThChrgAmt = dblOThChrgAmt + Val(objCmnChrg.PUN_AMOUNT)
                    ElseIf objCmnChrg.CHC_TYPE = "B" Or objCmnChrg.CHC_TYPE = "D" Then
                        dblDiscountAmount = dblDiscountAmount + Val(objCmnChrg.PUN_AMOUNT)
                    End If
                    objCmnChrg.ST_CODE = Trim(Session("StoreCounter"))
                    listCmnChrgs.Add(objCmnChrg)
                Next Itm
            Else
                ' With no common charge rows, Nothing is passed to the BLL instead of an empty
                ' list.
                listCmnChrgs = Nothing
            End If
            ' Net other charges equal additions minus discounts. For example, A charges of 100 and
            ' a D charge of 30 give 70. This net is kept fixed in DBLTotAmtAfDisc as the base for
            ' each batch's share. dblOThChrgAmt itself is drawn down batch by batch.
            dblOThChrgAmt = dblOThChrgAmt - dblDiscountAmount
            DBLTotAmtAfDisc = dblOThChrgAmt

            Dim objMasterDTO As New GRNMasterDTO
            objMasterDTO.PudDate = dtGrnDate
            objMasterDTO.SupplierCode = Trim(hidSupplierCode.Value)
            objMasterDTO.PucType = CChar(Me.DRPtype.SelectedValue)
            ' Single quotes in the invoice number and description are doubled before they go into
            ' the DTO.
            objMasterDTO.PucBillno = Trim(txtInvoiceNo.Value).Replace("'", "''")
            objMasterDTO.PudBillDate = dtPudBilldate
            objMasterDTO.PudRecdDate = dtPudRecdDate
            objMasterDTO.PunAmount = Trim(LBLamount.Text)
            objMasterDTO.PunTax = Trim(LBLtax.Text)
            objMasterDTO.PunOtherAmount = Trim(LBLotherAmt.Text)
            objMasterDTO.Othramtnotinstock = dblOThChrgAmtNotInStock
            objMasterDTO.Usercode = Trim(Session("UserCode"))
            ' The financial year here also comes from today's date, matching the duplication check
            ' above.
            objMasterDTO.PucFinYear = New SettingsBLL().GetFinancialYear(Date.Now.Date)
            objMasterDTO.PucDesc = Trim(txtDescription.Value).Replace("'", "''")
            objMasterDTO.StoreCode = Trim(Session("StoreCounter"))


            'cess calculation
            If Val(Trim(hidCess.Value)) > 0 Then
                ' A cess percentage applies to the tax total: tax 500 at 2 percent gives 500 × 2 ×
                ' 0.01 = 10. With no percentage, the cess label value is used as is. An unchecked
                ' cess box forces zero in either case.
                dblCess = Val(Trim(LBLtax.Text)) * Val(Trim(hidCess.Value)) * 0.01
            ElseIf Val(Trim(LBLcess.Text)) > 0 Then
                dblCess = Val(Trim(LBLcess.Text))
            End If
            If chkCess.Checked = False Then
                dblCess = 0
            End If
            ' The cess is stored as text rounded to three decimals, with no digit grouping.
            objMasterDTO.PunCess = FormatNumber(dblCess, 3, , , TriState.False)
            objMasterDTO.PucSlNo = Request("pucslno")
            objMasterDTO.PucMfcode = Trim(hidManufacturerCode.Value)

            ' For inter-state GST, the amount shown in the CGST label is recorded as IGST and CGST
            ' and SGST are zero. Intra-state GST keeps CGST and SGST and zeroes IGST.
            If hidGST.Value = "Y" Then
                If chkGstInterState.Checked Then
                    objMasterDTO.InterStateGST = True
                    objMasterDTO.IGSTAMT = Val(Trim(LBLvalueCGST.Text))
                    objMasterDTO.CGSTAMT = 0
                    objMasterDTO.SGSTAMT = 0

                Else
                    objMasterDTO.InterStateGST = False
                    objMasterDTO.IGSTAMT = 0
                    objMasterDTO.CGSTAMT = Val(Trim(LBLvalueCGST.Text))
                    objMasterDTO.SGSTAMT = Val(Trim(LBLvalueSGST.Text))
                End If
                ' A supplier with a GST number is registered. In edit mode the hidden field holds
                ' the marker text "NotApplicableInEditMode" plus a stored flag. The flag is
                ' recovered by removing the marker and upper-casing what remains.
                If Len(Trim(hidSupplierGSTtin.Value)) > 0 AndAlso hidSupplierGSTtin.Value.Contains("NotApplicableInEditMode") = False Then
                    objMasterDTO.RegisteredSupplier = "Y"
                    blnRegSupplier = True
                ElseIf Len(Trim(hidSupplierGSTtin.Value)) > 0 AndAlso hidSupplierGSTtin.Value.Contains("NotApplicableInEditMode") = True Then
                    objMasterDTO.RegisteredSupplier = UCase(Trim(hidSupplierGSTtin.Value).Replace("NotApplicableInEditMode", ""))
                    If objMasterDTO.RegisteredSupplier = "Y" Then
                        blnRegSupplier = True
                    End If
                End If

            Else
                objMasterDTO.InterStateGST = False
            End If

            ' Under GST, an unregistered supplier gets no GST at all: the inter-state flag and all
            ' three GST amounts are reset to zero.
            If blnRegSupplier = False AndAlso hidGST.Value = "Y" Then
                objMasterDTO.InterStateGST = False
                objMasterDTO.IGSTAMT = 0
                objMasterDTO.CGSTAMT = 0
                objMasterDTO.SGSTAMT = 0
            End If


            Dim dblTotevenGSTnotreg As Double
            ' The master tax and GST totals are rounded to the total decimal setting. They are
            ' compared later with the sums built from the batch rows.
            dblTotevenGSTnotreg = FormatNumber(objMasterDTO.PunTax, Val(hidTotalDecimal.Value), , , TriState.False)

            dbIgstTotal = FormatNumber(objMasterDTO.IGSTAMT, Val(hidTotalDecimal.Value), , , TriState.False)
            dbCgstTotal = FormatNumber(objMasterDTO.CGSTAMT, Val(hidTotalDecimal.Value), , , TriState.False)
            dbSgstTotal = FormatNumber(objMasterDTO.SGSTAMT, Val(hidTotalDecimal.Value), , , TriState.False)

            dtPOset = New PharmacyStoreBLL().GetGRNbasedParameters(Trim(Session("StoreCounter")))
            Dim iRecCount As Integer = 0
            'purchase approval based posting

            If dtPOset.Rows.Count > 0 AndAlso IsDBNull(dtPOset.Rows(0).Item("PSC_PURAPPROVALFORPOST")) = False Then

                ' When the store's approval-for-posting parameter is "N", the GRN is approved at
                ' once by the current user with today's date. Any other value leaves it pending
                ' approval. With no parameter row, or a null value, the approval fields are left
                ' untouched.
                If UCase(Trim(dtPOset.Rows(0).Item("PSC_PURAPPROVALFORPOST"))) = "N" Then
                    objMasterDTO.PucAppUserCode = Trim(Session("UserCode"))
                    objMasterDTO.PucApproval = "Y"c
                    objMasterDTO.PucAppDate = Now.Date
                Else
                    objMasterDTO.PucAppUserCode = ""
                    objMasterDTO.PucApproval = "N"c
                    objMasterDTO.PucAppDate = Nothing
                End If

            End If

            objMasterDTO.HoCode = Trim(Session("HoCode"))
            ' The rounding amount is the displayed total minus the pre-rounding total: 1050 shown
            ' against 1049.60 gives 0.40. It is zero when no pre-rounding total was posted back.
            If Val(Trim(hidTotBeforeRound.Value)) > 0 Then
                objMasterDTO.PunRound = Val(Trim(LBLtotal.Text)) - Val(Trim(hidTotBeforeRound.Value))
            Else
                objMasterDTO.PunRound = 0
            End If
            objMasterDTO.PunCashDisPercentage = Val(txtCashDicountPer.Value)
            objMasterDTO.PunCashDiscount = Val(txtCashDicountAmount.Value)
            objMasterDTO.PunItOtherAmount = Val(hidITOtherCharge.Value)


            Dim lstDtl As New List(Of GRNDetailsDTO)
            Dim listBatchCharges As New List(Of GRNbatchOtherCharges)
            Dim strItemCode, strItemName As String
            ' Batch rows of every item are flattened into one detail list. Item-level values such
            ' as code, document number and tax type are copied onto each of the item's batch rows.
            For iCnt = 0 To rptGrnItems.Items.Count - 1
                strItemCode = Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidItemCode"), HtmlInputHidden).Value)
                strItemName = Trim(StrConv(CType(rptGrnItems.Items(iCnt).FindControl("hidItemName"), HtmlInputHidden).Value, VbStrConv.ProperCase))
                Dim objItDtls As New GrnStripPack
                ' The pack and strip counts returned here are used below to convert box and pack
                ' quantities into single units.
                objItDtls = GetSTripPackCounts(strItemCode)
                Dim rpt As Repeater = CType(rptGrnItems.Items(iCnt).FindControl("rptItemBatch"), Repeater)
                For iCntBatch As Integer = 0 To rpt.Items.Count - 1
                    Dim DetailsDto As New GRNDetailsDTO
                    Dim dblCalTax As Double = 0
                    Dim dblIgst As Double = 0, dblCgst As Double = 0, dblSgst As Double = 0
                    Dim blnSetGSTamtAsZero = False

                    DetailsDto.ItcBatchNo = Trim(CType(rpt.Items(iCntBatch).FindControl("hidBatchNo"), HtmlInputHidden).Value).Replace("'", "''")

                    ' An offer item carries no tax amount. Only non-offer batches take the tax
                    ' from hidTaxAmt.
                    If CType(rpt.Items(iCntBatch).FindControl("chkofferitem"), CheckBox).Checked = True Then
                        DetailsDto.offeritem = "Y"
                        DetailsDto.PdnTaxAmount = 0
                    Else
                        DetailsDto.offeritem = "N"
                        DetailsDto.PdnTaxAmount = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidTaxAmt"), HtmlInputHidden).Value))

                    End If

                    DetailsDto.IsBSaved = Trim(CType(rpt.Items(iCntBatch).FindControl("hidBSaved"), HtmlInputHidden).Value)

                    DetailsDto.ItcFlag = Trim(CType(rpt.Items(iCntBatch).FindControl("hidItcFlag"), HtmlInputHidden).Value)
                    DetailsDto.ItcFreeType = Trim(CType(rpt.Items(iCntBatch).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value)
                    DetailsDto.ItcMrpType = Trim(CType(rpt.Items(iCntBatch).FindControl("hidUnitMRP"), HtmlInputHidden).Value)
                    DetailsDto.ItcPType = Trim(CType(rpt.Items(iCntBatch).FindControl("hidQtyUnit"), HtmlInputHidden).Value)
                    DetailsDto.ItcSlNo = Trim(CType(rpt.Items(iCntBatch).FindControl("hidItcSlno"), HtmlInputHidden).Value)
                    DetailsDto.ItcTmp = Nothing
                    Dim dtDocDate1 As Date = Nothing
                    ' An unparsable expiry date is an error only when the batch is required and
                    ' this is not a hold. Otherwise the expiry is left as Nothing.
                    If _genFun.ConvertToDate(Trim(CType(rpt.Items(iCntBatch).FindControl("hidExpDate"), HtmlInputHidden).Value), dtDocDate1, "dd/MM/yyyy") = False Then
                        If Trim(CType(rpt.Items(iCntBatch).FindControl("hidBatchRequired"), HtmlInputHidden).Value) = "Y" AndAlso InvokeFrom <> "hold" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Invalid batch date');", True)
                            BTNSave.Disabled = False
                            Exit Sub
                        Else
                            dtDocDate1 = Nothing
                        End If
                    End If
                    DetailsDto.ItdExpDate = dtDocDate1
                    DetailsDto.ItemCode = Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidItemCode"), HtmlInputHidden).Value)
                    DetailsDto.PreItemCode = Trim(CType(rptGrnItems.Items(iCnt).FindControl("PrehiditemCode"), HtmlInputHidden).Value)
                    DetailsDto.ItnAssetItCode = 0
                    DetailsDto.ItnMrp = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidMRP"), HtmlInputHidden).Value))
                    DetailsDto.ItnOriginalMrp = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidOrgMRP"), HtmlInputHidden).Value))
                    DetailsDto.ItnPack = objItDtls.PackCnt
                    DetailsDto.ItnStrip = objItDtls.StripCnt
                    DetailsDto.MccBatchRequired = Trim(CType(rpt.Items(iCntBatch).FindControl("hidBatchRequired"), HtmlInputHidden).Value)

                    ' Any batch-required value other than "Y", including blank, is stored as "N".
                    If DetailsDto.MccBatchRequired <> "Y" Then
                        DetailsDto.MccBatchRequired = "N"c
                    End If
                    DetailsDto.MhCode = Trim(Session("HoCode"))
                    DetailsDto.PdcDocNo = Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidDocNo"), HtmlInputHidden).Value)
                    DetailsDto.PdcDocSlNo = Trim(CType(rpt.Items(iCntBatch).FindControl("hidItcSlno"), HtmlInputHidden).Value)
                    DetailsDto.PdcStockable = "Y"c
                    DetailsDto.PdcType = Trim(CType(rpt.Items(iCntBatch).FindControl("hidPdcType"), HtmlInputHidden).Value)
                    ' G rows get document type D. A P row from an item typed "TEMP GRN" is stored
                    ' as type G with document type P. Every other row gets a blank document type.
                    Select Case DetailsDto.PdcType
                        Case "G"c
                            DetailsDto.PdcDocType = "D"c
                        Case "P"c
                            If Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidTypeName"), HtmlInputHidden).Value) = "TEMP GRN" Then
                                DetailsDto.PdcDocType = "P"c
                                DetailsDto.PdcType = "G"c
                            Else
                                DetailsDto.PdcDocType = " "c
                            End If

                        Case Else
                            DetailsDto.PdcDocType = " "c
                    End Select


                    ' The source document date is optional. A blank value stores Nothing.
                    ' dtDocDate is declared outside the loops, so it is reset here on every batch
                    ' row.
                    If Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidDocDt"), HtmlInputHidden).Value).Length > 0 Then
                        _genFun.ConvertToDate(Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidDocDt"), HtmlInputHidden).Value), dtDocDate, "dd/MM/yyyy")
                    Else
                        dtDocDate = Nothing
                    End If


                    DetailsDto.PddDocDate = dtDocDate
                    DetailsDto.PdnBarcode = 0
                    DetailsDto.PdnBcQoh = 0
                    DetailsDto.PdnDisAmount = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidDisAmt"), HtmlInputHidden).Value))
                    DetailsDto.PdndisPer = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidDisPer"), HtmlInputHidden).Value))
                    DetailsDto.PdnFree = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidFreeQty"), HtmlInputHidden).Value))
                    DetailsDto.PdnItOtherAmount = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value))
                    DetailsDto.PdnQoh = 0
                    DetailsDto.PdnQty = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidQty"), HtmlInputHidden).Value))
                    DetailsDto.PdnRate = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidRate"), HtmlInputHidden).Value))
                    DetailsDto.PdnStVal = 0

                    If CType(rpt.Items(iCntBatch).FindControl("chkofferitem"), CheckBox).Checked = False Then DetailsDto.PdnTaxAmount = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidTaxAmt"), HtmlInputHidden).Value))

                    dblCalTax = FormatNumber(DetailsDto.PdnTaxAmount, CType(hidTotalDecimal.Value, Integer), , , TriState.False)

                    Dim dbncRatio As Double
                    ' The MRP tax percentage takes priority. The purchase tax percentage is used
                    ' only when the MRP percentage is zero or not numeric.
                    dbncRatio = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value))
                    If dbncRatio > 0 Then
                        DetailsDto.PdnTaxPer = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value))
                    Else
                        DetailsDto.PdnTaxPer = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidPurTaxPer"), HtmlInputHidden).Value))
                    End If
                    DetailsDto.freeqtytaxrequired = CType(rpt.Items(iCntBatch).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                    If hidGST.Value = "Y" Then
                        If chkGstInterState.Checked Then
                            DetailsDto.Cper = 0
                            DetailsDto.Sper = 0
                            ' For inter-state rows, the IGST percentage and amount are read from
                            ' the CGST hidden fields, which hold the combined figure.
                            ' blnSetGSTamtAsZero then makes the tax check compare against IGST.
                            DetailsDto.Iper = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidCGSTper"), HtmlInputHidden).Value))
                            DetailsDto.Cratio = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidCGSTratio"), HtmlInputHidden).Value))
                            DetailsDto.Sratio = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidSGSTratio"), HtmlInputHidden).Value))
                            DetailsDto.Camt = 0
                            DetailsDto.Samt = 0
                            DetailsDto.Iamt = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidCGSTrate"), HtmlInputHidden).Value))
                            blnSetGSTamtAsZero = True
                        Else
                            DetailsDto.Cper = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidCGSTper"), HtmlInputHidden).Value))
                            DetailsDto.Sper = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidSGSTper"), HtmlInputHidden).Value))
                            DetailsDto.Iper = 0
                            DetailsDto.Cratio = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidCGSTratio"), HtmlInputHidden).Value))
                            DetailsDto.Sratio = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidSGSTratio"), HtmlInputHidden).Value))
                            DetailsDto.Camt = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidCGSTrate"), HtmlInputHidden).Value))
                            DetailsDto.Samt = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidSGSTrate"), HtmlInputHidden).Value))
                            DetailsDto.Iamt = 0

                        End If
                    Else
                        DetailsDto.Cper = 0
                        DetailsDto.Sper = 0
                        DetailsDto.Iper = 0
                        DetailsDto.Cratio = 0
                        DetailsDto.Sratio = 0
                        DetailsDto.Camt = 0
                        DetailsDto.Samt = 0
                        DetailsDto.Iamt = 0
                    End If
                    ' Under GST, an unregistered supplier's batch loses all tax figures. The
                    ' master tax and its rounded copy are also zeroed, so the final totals check
                    ' compares zero with zero sums.
                    If blnRegSupplier = False AndAlso hidGST.Value = "Y" Then
                        DetailsDto.Cper = 0
                        DetailsDto.Sper = 0
                        DetailsDto.Iper = 0
                        DetailsDto.Cratio = 0
                        DetailsDto.Sratio = 0
                        DetailsDto.Camt = 0
                        DetailsDto.Samt = 0
                        DetailsDto.Iamt = 0
                        DetailsDto.PdnTaxPer = 0
                        DetailsDto.PdnTaxAmount = 0
                        objMasterDTO.PunTax = 0
                        dblTotevenGSTnotreg = 0

                    End If


                    ' These running sums across all batches feed the final item-wise against
                    ' master totals checks. Each amount is rounded before it is added, so the sums
                    ' match the rounded master values.
                    dbCalTax = dbCalTax + FormatNumber(DetailsDto.PdnTaxAmount, CType(hidTotalDecimal.Value, Integer), , , TriState.False)
                    dbitemIgst = dbitemIgst + FormatNumber(DetailsDto.Iamt, CType(hidTotalDecimal.Value, Integer), , , TriState.False)
                    dbitemCgst = dbitemCgst + FormatNumber(DetailsDto.Camt, CType(hidTotalDecimal.Value, Integer), , , TriState.False)
                    dbitemSgst = dbitemSgst + FormatNumber(DetailsDto.Samt, CType(hidTotalDecimal.Value, Integer), , , TriState.False)
                    dblIgst = FormatNumber(DetailsDto.Iamt, CType(hidTotalDecimal.Value, Integer), , , TriState.False)
                    dblCgst = FormatNumber(DetailsDto.Camt, CType(hidTotalDecimal.Value, Integer), , , TriState.False)
                    dblSgst = FormatNumber(DetailsDto.Samt, CType(hidTotalDecimal.Value, Integer), , , TriState.False)

                    If hidGST.Value = "Y" Then
                        If blnSetGSTamtAsZero = True Then
                            ' Per batch, inter-state tax must equal the IGST amount. Otherwise tax
                            ' must equal CGST plus SGST, for example 18.00 against 9.00 + 9.00.
                            ' Both sides are compared as text rounded to the total decimal
                            ' setting.
                            If FormatNumber(dblCalTax, CType(hidTotalDecimal.Value, Integer), , , TriState.False) <> FormatNumber(dblIgst, CType(hidTotalDecimal.Value, Integer), , , TriState.False) Then
                                _genFun.RunScript(Me, "ShowError('Warning','IGST and Tax amount is not equal for the item<br> \'" & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(StrConv(strItemName, VbStrConv.ProperCase))) & "\'');", True)
                                BTNSave.Disabled = False
                                Exit Sub
                            End If
                        ElseIf FormatNumber(dblCalTax, CType(hidTotalDecimal.Value, Integer), , , TriState.False) <> FormatNumber(dblCgst + dblSgst, CType(hidTotalDecimal.Value, Integer), , , TriState.False) Then

                            _genFun.RunScript(Me, "ShowError('Warning','Sum of CGST and SGST is not equal with Tax amount for the item<br> \'" & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(StrConv(strItemName, VbStrConv.ProperCase))) & "\'');", True)
                            BTNSave.Disabled = False
                            Exit Sub
                        End If

                    End If
                    ' When the GRN was not resumed from a hold, the saved, edited and removed
                    ' flags come from the item row. A resumed hold sends all three as False.
                    If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
                        DetailsDto.Saved = Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidSaved"), HtmlInputHidden).Value)
                        DetailsDto.Edited = Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidEdited"), HtmlInputHidden).Value)
                        DetailsDto.Removed = Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidRemoved"), HtmlInputHidden).Value)
                    Else
                        DetailsDto.Saved = False
                        DetailsDto.Edited = False
                        DetailsDto.Removed = False
                    End If
                    ' The serial number comes from the pucslno query value whenever that value is
                    ' present or the page is in edit mode. A non-empty value also overwrites the
                    ' master's serial.
                    If Not IsNothing(Request("pucslno")) = True Or hdnEditMode.Value = "Y" Then
                        DetailsDto.PucSlNo = Request("pucslno") 'Edit button
                        DetailsDto.PuNo = txtDocNo.Value.Trim
                        If Request("pucslno") <> "" Then
                            objMasterDTO.PucSlNo = Request("pucslno")
                        End If
                    Else
                        DetailsDto.PucSlNo = ""
                        DetailsDto.PuNo = txtDocNo.Value.Trim
                    End If


                    DetailsDto.PucTaxOnMrp = Trim(CType(rpt.Items(iCntBatch).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value)
                    DetailsDto.PudDate = dtGrnDate
                    DetailsDto.PudEdDate = System.DateTime.MinValue
                    ' When a cess percentage applies to the whole GRN, batch-level cess is zero,
                    ' so cess is not counted twice.
                    If Val(Trim(hidCess.Value)) > 0 Then
                        DetailsDto.PunCess = 0
                    Else
                        DetailsDto.PunCess = Val(CType(rpt.Items(iCntBatch).FindControl("hidBatchCess"), HtmlInputHidden).Value)
                    End If

                    ' Batch-level other charges go into one shared list. Each charge is tied back
                    ' to its batch by slot number, item code and document type.
                    Dim rptBatchCommonCharge As Repeater = CType(rpt.Items(iCntBatch).FindControl("rptItemOtherCharges"), Repeater)
                    If rptBatchCommonCharge.Items.Count > 0 Then
                        For Each itm As RepeaterItem In rptBatchCommonCharge.Items
                            Dim batchCharg As New GRNbatchOtherCharges
                            batchCharg.ITCslno = DetailsDto.ItcSlNo
                            batchCharg.ItemCode = DetailsDto.ItemCode
                            batchCharg.PDCtype = DetailsDto.PdcType
                            batchCharg.ChargesCode = Trim(CType(itm.FindControl("hidChargesCode"), HtmlInputHidden).Value)
                            batchCharg.Amount = Trim(CType(itm.FindControl("hidAmount"), HtmlInputHidden).Value)
                            batchCharg.CancelStatus = "N"
                            listBatchCharges.Add(batchCharg)
                        Next
                    End If



                    Dim dbTotAmtAfDel As Double
                    Dim dbTotDisc As Double
                    Dim dbDiscountPercentage As Double
                    Dim dbOtherCalAmt As Double
                    Dim dblOThChrgAmtAdded, dbDiscAmt, dbNetdisc As Double
                    dbDiscAmt = 0
                    dblOThChrgAmtAdded = 0
                    dbTotDisc = 0
                    dbDiscountPercentage = 0
                    dbNetdisc = 0
                    ' The GRN base amount (dblTax) is the denominator for each batch's share of
                    ' the common charges.
                    dbTotAmtAfDel = dblTax

                    dbOtherCalAmt = Val(hidITOtherCharge.Value)
                    ' A negative item other-charge total is treated as zero.
                    If dbOtherCalAmt < 0 Then dbOtherCalAmt = 0
                    dblOThChrgAmtAdded = dblOThChrgAmt + dbOtherCalAmt
                    Dim dbStVal As Double = 0
                    ' Stock value per unit is worked out only for rows whose document type is not
                    ' "M". Other rows keep a stock value and other amount of zero.
                    If DetailsDto.PdcDocType <> "M" Then
                        Dim dbFreeQty, dbActQty As Double
                        dbActQty = 0
                        dbActQty = DetailsDto.PdnQty
                        ' Quantities are converted to single units. "B" multiplies by pack and
                        ' strip, and "P" by strip only. Two boxes of 10 packs of 10 strips give
                        ' 200. Any other unit code keeps the raw quantity.
                        Select Case DetailsDto.ItcPType
                            Case "B"c
                                dbActQty = dbActQty * DetailsDto.ItnPack * DetailsDto.ItnStrip
                            Case "P"c
                                dbActQty = dbActQty * DetailsDto.ItnStrip

                        End Select

                        dbFreeQty = DetailsDto.PdnFree
                        Select Case DetailsDto.ItcFreeType
                            Case "B"c
                                dbFreeQty = dbFreeQty * DetailsDto.ItnPack * DetailsDto.ItnStrip
                            Case "P"c
                                dbFreeQty = dbFreeQty * DetailsDto.ItnStrip

                        End Select

                        ' The batch's value is its discount amount when that is non-zero,
                        ' otherwise the posted calculated value.
                        If Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidDiscAmt"), HtmlInputHidden).Value)) = 0 Then
                            dbTotDisc = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidCalculatedValue"), HtmlInputHidden).Value))

                        Else
                            dbTotDisc = Val(Trim(CType(rpt.Items(iCntBatch).FindControl("hidDiscAmt"), HtmlInputHidden).Value))
                        End If
                        'Tax amount is subtracted to calculate other charges amount and stock rate
                        If strTaxincluded = "N" Then
                            If dbTotDisc > 0 Then
                                dbTotDisc = dbTotDisc - DetailsDto.PdnTaxAmount
                            End If

                        End If



                        ' The batch's share is its value as a percentage of the GRN base amount.
                        ' For example, 200 of 1000 gives 20 percent.
                        If dbTotDisc > 0 Then
                            dbDiscountPercentage = (dbTotDisc * 100) / dbTotAmtAfDel
                        End If

                        ' With positive net common charges, the share is taken from the fixed net
                        ' charge: 20 percent of 70 is 14. It is capped at what is left in
                        ' dblOThChrgAmt, so later batches can only take the remainder. The unit
                        ' rate is set here only on this path.
                        If dblOThChrgAmt > 0 Then
                            If dbDiscountPercentage > 0 Then

                                dbDiscAmt = (DBLTotAmtAfDisc * dbDiscountPercentage / 100)
                                dbDiscAmt = FormatNumber(dbDiscAmt, Val(hidTotalDecimal.Value), , , TriState.False)
                                If dbDiscAmt <= dblOThChrgAmt Then
                                    dblOThChrgAmt = dblOThChrgAmt - dbDiscAmt
                                Else
                                    dbDiscAmt = dblOThChrgAmt
                                    dblOThChrgAmt = 0
                                End If
                                dbTotDisc = dbTotDisc + dbDiscAmt
                                If dbTotDisc > 0 Then
                                    ' The unit stock rate spreads the value over free plus paid
                                    ' units. For example, 210 over 10 free and 200 paid units
                                    ' gives 1.00. It falls back to whichever count is positive,
                                    ' and is rounded to the amount decimal setting.
                                    If dbFreeQty > 0 And dbActQty > 0 Then
                                        dbStVal = dbTotDisc / (dbFreeQty + dbActQty)
                                    ElseIf dbFreeQty > 0 Then
                                        dbStVal = dbTotDisc / (dbFreeQty)

                                    ElseIf dbActQty > 0 Then
                                        dbStVal = dbTotDisc / (dbActQty)
                                    End If

                                    dbStVal = FormatNumber(dbStVal, Val(hidAmtDecimal.Value), , , TriState.False)


                                End If
                            End If
                        Else
                            ' When net common charges are zero or negative, the share is capped by
                            ' absolute value. The remaining pool still shrinks toward zero. The
                            ' unit rate is then computed whenever the value is positive.
                            If dbDiscountPercentage > 0 Then
                                dbDiscAmt = (DBLTotAmtAfDisc * dbDiscountPercentage / 100)
                                dbDiscAmt = FormatNumber(dbDiscAmt, Val(hidTotalDecimal.Value), , , TriState.False)
                                If Math.Abs(dbDiscAmt) <= Math.Abs(dblOThChrgAmt) Then
                                    dblOThChrgAmt = dblOThChrgAmt - dbDiscAmt
                                Else
                                    dbDiscAmt = dblOThChrgAmt
                                    dblOThChrgAmt = 0
                                End If
                                dbTotDisc = dbTotDisc + dbDiscAmt

                            End If
                            If dbTotDisc > 0 Then
                                If dbFreeQty > 0 And dbActQty > 0 Then
                                    dbStVal = dbTotDisc / (dbFreeQty + dbActQty)
                                ElseIf dbFreeQty > 0 Then
                                    dbStVal = dbTotDisc / (dbFreeQty)
                                ElseIf dbActQty > 0 Then
                                    dbStVal = dbTotDisc / (dbActQty)
                                End If
                                dbStVal = FormatNumber(dbStVal, Val(hidAmtDecimal.Value), , , TriState.False)
                            End If
                        End If
                        ' The other-charge share is kept before the cash discount changes
                        ' dbTotDisc. It is what gets stored as the batch's other amount.
                        dbNetdisc = dbDiscAmt
                        'cash discount
                        dbTotDisc = dbTotDisc - (dbTotDisc * Val(txtCashDicountPer.Value) / 100)
                        ' After the cash discount, the unit rate is recomputed only when paid
                        ' quantity is positive. With 2 percent off, 210 becomes 205.80, or 0.98
                        ' per unit over 210 units.
                        If dbTotDisc > 0 And dbActQty > 0 Then
                            If dbFreeQty > 0 And dbActQty > 0 Then
                                dbStVal = dbTotDisc / (dbFreeQty + dbActQty)
                            ElseIf dbFreeQty > 0 Then
                                dbStVal = dbTotDisc / (dbFreeQty)

                            ElseIf dbActQty > 0 Then
                                dbStVal = dbTotDisc / (dbActQty)
                            End If
                            dbStVal = FormatNumber(dbStVal, Val(hidAmtDecimal.Value), , , TriState.False)
                        End If

                    End If

                    DetailsDto.PdnOtherAmount = dbDiscAmt
                    DetailsDto.PdnStVal = dbStVal
                    ' The order number follows the item row, so all batches of one item share the
                    ' same value.
                    DetailsDto.PdnOrder = iCnt + 1
                    DetailsDto.StoreCode = Trim(Session("StoreCounter"))
                    DetailsDto.SupplierCode = Trim(hidSupplierCode.Value)
                    DetailsDto.TaxCode = Trim(CType(rptGrnItems.Items(iCnt).FindControl("hidTaxTypeCode"), HtmlInputHidden).Value)
                    lstDtl.Add(DetailsDto)

                Next

            Next

            objMasterDTO.ListDetailDTO = lstDtl
            If hidGST.Value = "Y" Then
                ' Final GST checks, in order: master tax against item tax, master tax against the
                ' summed IGST, CGST and SGST, then each GST head against its item sum. The first
                ' mismatch stops the save.
                If FormatNumber(dblTotevenGSTnotreg, Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False) <> FormatNumber(dbCalTax, Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False) Then
                    _genFun.RunScript(Me, "ShowError('Info','Item wise tax total is not equal to total tax amount');", True)
                    BTNSave.Disabled = False
                    Exit Sub
                ElseIf FormatNumber(dblTotevenGSTnotreg, Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False) <> FormatNumber(dbitemIgst + dbitemCgst + dbitemSgst, Val(hidTotalDecimal.Value), TriState.False, TriState.False, TriState.False) Then
                    _genFun.RunScript(Me, "ShowError('Info','Total tax is not equal to total GST amount');", True)
                    BTNSave.Disabled = False
                    Exit Sub
                ElseIf FormatNumber(dbIgstTotal, Val(hidTotalDecimal.Value), , , TriState.False) <> FormatNumber(dbitemIgst, Val(hidTotalDecimal.Value), , , TriState.False) Then
                    _genFun.RunScript(Me, "ShowError('Info','Item wise IGST total is not equal to total IGST amount');", True)
                    BTNSave.Disabled = False
                    Exit Sub
                ElseIf FormatNumber(dbCgstTotal, Val(hidTotalDecimal.Value), , , TriState.False) <> FormatNumber(dbitemCgst, Val(hidTotalDecimal.Value), , , TriState.False) Then
                    _genFun.RunScript(Me, "ShowError('Info','Item wise CGST total is not equal to total CGST amount');", True)
                    BTNSave.Disabled = False
                    Exit Sub
                ElseIf FormatNumber(dbSgstTotal, Val(hidTotalDecimal.Value), , , TriState.False) <> FormatNumber(dbitemSgst, Val(hidTotalDecimal.Value), , , TriState.False) Then
                    _genFun.RunScript(Me, "ShowError('Info','Item wise SGST total is not equal to total SGST amount');", True)
                    BTNSave.Disabled = False
                    Exit Sub
                End If
            End If
            Dim strResult As String = ""

            ' A hold reuses the held serial number when there is one. A save passes the held
            ' serial to SaveGRN, which lets the saved GRN take the place of the held one.
            If InvokeFrom = "hold" Then
                If Len(Trim(hdnHeldPucSlNo.Value)) > 0 Then
                    objMasterDTO.PucSlNo = Trim(hdnHeldPucSlNo.Value)
                End If
                strResult = New PharmacyStoreBLL().HoldingGRN(objMasterDTO, listBatchCharges, listCmnChrgs)
            Else
                strResult = New PharmacyStoreBLL().SaveGRN(objMasterDTO, listBatchCharges, listCmnChrgs, Trim(hdnHeldPucSlNo.Value))
            End If


            If strResult = "T" Then
                If InvokeFrom = "hold" Then
                    _genFun.RunScript(Me, "ShowError('Info','GRN is put on hold.');location.reload();", True)
                    BTNSave.Disabled = False
                    Exit Sub
                Else
                    _genFun.RunScript(Me, "ShowError('Info','Saved');location.reload();", True)

                    Page_Load(Nothing, EventArgs.Empty)
                    Exit Sub
                End If
            ElseIf strResult = "F" Then
                If InvokeFrom = "hold" Then
                    Throw New Exception("HoldFailed")
                Else
                    Throw New Exception("Failed")
                End If
            ElseIf strResult = "I" Then
                If InvokeFrom = "hold" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Item already moved to live stock');", True)
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Item already issued');", True)
                End If
                BTNConvert.Disabled = True
                BTNSave.Disabled = False
                Exit Sub
            ElseIf strResult = "G" Then
                _genFun.RunScript(Me, "ShowError('Warning','GRN Already converted');", True)
                BTNSave.Disabled = False
                BTNConvert.Disabled = True
                Exit Sub
            ElseIf Len(strResult) > 0 AndAlso Left(strResult, 1) = "B" Then
                Dim dtPUC As DataTable = Nothing
                ' The item code after the B prefix is looked up. The warning names the item from
                ' the description in the last returned row.
                dtPUC = New PharmacyStoreBLL().GetItemName(Mid(strResult, 2))
                If InvokeFrom <> "hold" Then
                    If IsNothing(dtPUC) = False AndAlso IsDBNull(dtPUC) = False AndAlso dtPUC.Rows.Count > 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Incomplete batch updation for the item<br> \'" & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(StrConv(dtPUC.Rows(dtPUC.Rows.Count - 1).Item("itc_desc").ToString, VbStrConv.ProperCase))) & "\'');", True)
                        BTNSave.Disabled = False
                        Exit Sub
                    Else
                        _genFun.RunScript(Me, "ShowError('Warning','Incomplete batch updation');", True)
                        BTNSave.Disabled = False
                        Exit Sub
                    End If

                End If

            End If

            ' Reached only when the result matches none of the codes handled above, or is a B
            ' result during a hold.
            BTNConvert.Disabled = True
            hidFromPO.Value = ""

        Catch ex As Exception
            ' A hold failure and every other exception get separate messages. Both re-enable the
            ' button and are written to the log with the request URL.
            If ex.Message.Contains("HoldFailed") Then
                _genFun.RunScript(Me, "ShowError('Warning','Unable to hold purchase bill');", True)
                BTNSave.Disabled = False
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Save Failed');", True)
                BTNSave.Disabled = False
            End If
            _genFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

End Class
