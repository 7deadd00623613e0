Imports System.Web.UI
Imports DTO
Imports Cylaza.Mediware.CAS.Domain
Imports System.Collections.Generic
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Web.HttpContext
Imports Cylaza.Mediware.CAS.Core.Company
Imports Cylaza.Mediware.CAS.Domain.Company
Imports System.Data.SqlClient
Imports Cylaza.Mediware.CAS.Core.GenericLookup
Imports Cylaza.Mediware.CAS.Domain.GenericLookup
Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Loads a held goods-received note by pucslno into the header, totals, offer items and item
    ''' repeater. Every "no data" path shows a warning and returns before the refresh steps at the
    ''' end run.
    ''' </summary>
    Sub BindHeldGRN(ByVal pucslno As String)

        ' VB's Len returns 0 for Nothing, so a null number gets the same warning as an empty one.
        Try : If Len(pucslno) > 0 Then
                'Call grn parameters for crossponding location
                GetGRNbasedParameters()

                ' Only the held number is kept. The saved number and the saved batch and item
                ' markers are cleared so the screen starts from the held data.
                hdnHeldPucSlNo.Value = pucslno
                hdnPucSlNo.Value = ""
                hdnSavedBatches.Value = ""
                hdnSavedItems.Value = ""

                ' The three tables are used in turn: held common charges, then the header row,
                ' then the detail rows. Each New DataTable is replaced at once by the
                ' PharmacyStoreBLL result. Rows.Count is read straight away on each result.
                Dim dttbl As New DataTable, masterdttbl As DataTable, detaildttbl As DataTable
                dttbl = New PharmacyStoreBLL().GetHeldCommonOtherCharges(pucslno)
                ' In the else branch, rptCommonCharges is not rebound. Only the hidden sum is set
                ' to 0.
                If dttbl.Rows.Count > 0 Then
                    rptCommonCharges.DataSource = dttbl
                    rptCommonCharges.DataBind()
                    Dim commonchargesamt As New Object
                    ' Sums the Amount column over all held common charge rows. The sum is kept in
                    ' hidOtherChargeCommon.
                    commonchargesamt = dttbl.Compute("Sum(Amount)", "")
                    ' Val turns the computed sum into a number before it is stored.
                    hidOtherChargeCommon.Value = Val(commonchargesamt)
                Else
                    hidOtherChargeCommon.Value = 0

                End If

                ' From here on, only row 0 of the header result is read. Any further rows are
                ' ignored.
                masterdttbl = New DataTable
                masterdttbl = New PharmacyStoreBLL().GetHeldGRNmasterInfo(pucslno)
                ' Without a header row, control goes to the warning at the end of this If, and the
                ' detail query never runs.
                If masterdttbl.Rows.Count > 0 Then
                    ' GST inter-state mode is locked once a header loads. It is unlocked again
                    ' only if no items end up bound.
                    chkGstInterState.Disabled = True
                    ' The If branch is empty, so when PU_NO has a value, txtDocNo keeps whatever
                    ' it already held.
                    If Not IsDBNull(masterdttbl.Rows(0)("PU_NO")) Then

                    Else
                        ' The document number is cleared only when PU_NO is null. It is then
                        ' locked, like the other header fields below.
                        txtDocNo.Value = ""
                    End If
                    txtDocNo.Disabled = True
                    If Not IsDBNull(masterdttbl.Rows(0)("PUD_DATE")) Then
                        ' Each header date is converted with CDate and rendered by GetDateString
                        ' in the dd/MM/yyyy pattern. A null date leaves its box empty.
                        txtDate.Value = Trim(_genFun.GetDateString(CDate(masterdttbl.Rows(0)("PUD_DATE")), "dd/MM/yyyy"))
                    Else
                        txtDate.Value = ""
                    End If
                    ' txtDate is locked, while txtReceivedOn below is filled but not disabled
                    ' here.
                    txtDate.Disabled = True
                    If Not IsDBNull(masterdttbl.Rows(0)("PUD_RECDATE")) Then
                        txtReceivedOn.Value = Trim(_genFun.GetDateString(CDate(masterdttbl.Rows(0)("PUD_RECDATE")), "dd/MM/yyyy"))
                    Else
                        txtReceivedOn.Value = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("PUC_TYPE")) Then
                        ' If the trimmed PUC_TYPE is not one of DRPtype's items, setting
                        ' SelectedValue throws and the Catch ends the load. A null type selects
                        ' the first entry instead.
                        DRPtype.SelectedValue = Trim(masterdttbl.Rows(0)("PUC_TYPE"))
                    Else
                        DRPtype.SelectedIndex = 0
                    End If
                    ' The supplier name and code are filled only together. If either column is
                    ' null, the visible name and both hidden fields are all cleared.
                    If Not IsDBNull(masterdttbl.Rows(0)("SU_CODE")) AndAlso Not IsDBNull(masterdttbl.Rows(0)("SUC_NAME")) Then

                        txtSupplierName.Value = Trim(masterdttbl.Rows(0)("SUC_NAME"))
                        hidSupplierName.Value = Trim(masterdttbl.Rows(0)("SUC_NAME"))
                        hidSupplierCode.Value = Trim(masterdttbl.Rows(0)("SU_CODE"))
                    Else
                        txtSupplierName.Value = ""
                        hidSupplierName.Value = ""
                        hidSupplierCode.Value = ""
                    End If
                    txtSupplierName.Disabled = True
                    ' The manufacturer works like the supplier. PUC_MFCODE and MFC_DESC must both
                    ' be present, otherwise all three manufacturer fields are emptied.
                    If Not IsDBNull(masterdttbl.Rows(0)("PUC_MFCODE")) AndAlso Not IsDBNull(masterdttbl.Rows(0)("MFC_DESC")) Then

                        txtManufacturerName.Value = Trim(masterdttbl.Rows(0)("MFC_DESC"))
                        hidManufacturerName.Value = Trim(masterdttbl.Rows(0)("MFC_DESC"))
                        hidManufacturerCode.Value = Trim(masterdttbl.Rows(0)("PUC_MFCODE"))
                    Else
                        txtManufacturerName.Value = ""
                        hidManufacturerName.Value = ""
                        hidManufacturerCode.Value = ""
                    End If
                    txtManufacturerName.Disabled = True
                    ' The description, receipt and bill dates, invoice number and discount boxes
                    ' are filled but not disabled here, unlike the document number, date, supplier
                    ' and manufacturer.
                    If Not IsDBNull(masterdttbl.Rows(0)("PUC_DESC")) Then
                        txtDescription.Value = Trim(masterdttbl.Rows(0)("PUC_DESC"))
                    Else
                        txtDescription.Value = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("PUD_BILLDATE")) Then

                        txtBillDate.Value = Trim(_genFun.GetDateString(CDate(masterdttbl.Rows(0)("PUD_BILLDATE")), "dd/MM/yyyy"))
                    Else
                        txtBillDate.Value = ""
                    End If

                    ' hidInvoiceNo keeps a hidden copy of the loaded invoice number next to the
                    ' visible box.
                    If Not IsDBNull(masterdttbl.Rows(0)("PUC_BILLNO")) Then
                        txtInvoiceNo.Value = Trim(masterdttbl.Rows(0)("PUC_BILLNO"))
                        hidInvoiceNo.Value = Trim(masterdttbl.Rows(0)("PUC_BILLNO"))
                    Else
                        txtInvoiceNo.Value = ""
                        hidInvoiceNo.Value = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("PUC_BILLNO")) Then
                        txtInvoiceNo.Value = Trim(masterdttbl.Rows(0)("PUC_BILLNO"))
                    Else
                        txtInvoiceNo.Value = ""
                    End If
                    ' disper and disamt go into the per-item discount boxes as trimmed text. They
                    ' are not formatted to hidTotalDecimal places like the amounts below.
                    If Not IsDBNull(masterdttbl.Rows(0)("disper")) Then
                        txtEachDisPer.Value = Trim(masterdttbl.Rows(0)("disper"))
                    Else
                        txtEachDisPer.Value = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("disamt")) Then
                        txtEachDisAmt.Value = Trim(masterdttbl.Rows(0)("disamt"))
                    Else
                        txtEachDisAmt.Value = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("TMPAMT")) Then
                        ' hidTotalDecimal must hold an integer. CInt throws otherwise, which ends
                        ' the load in the Catch block.
                        txtBillAmount.Value = FormatNumber(Trim(masterdttbl.Rows(0)("TMPAMT")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        txtBillAmount.Value = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("PUN_AMOUNT")) Then
                        ' The amount, tax and cess labels are formatted to hidTotalDecimal places
                        ' with grouping off. This lets btnBatchClose_Click read them back with Val
                        ' when it recomputes the total.
                        LBLamount.Text = FormatNumber(Trim(masterdttbl.Rows(0)("PUN_AMOUNT")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        LBLamount.Text = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("PUN_TAX")) Then
                        LBLtax.Text = FormatNumber(Trim(masterdttbl.Rows(0)("PUN_TAX")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        LBLtax.Text = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("PUN_CESS")) Then
                        LBLcess.Text = FormatNumber(Trim(masterdttbl.Rows(0)("PUN_CESS")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        ' The cess box is ticked only when the stored cess is above zero.
                        If Val(masterdttbl.Rows(0)("PUN_CESS")) > 0 Then
                            chkCess.Checked = True
                        Else
                            chkCess.Checked = False
                        End If
                    Else
                        LBLcess.Text = ""
                        chkCess.Checked = False
                    End If

                    If Not IsDBNull(masterdttbl.Rows(0)("PUC_GSTSUPPLIER")) Then

                        ' The stored value is the fixed prefix followed by PUC_GSTSUPPLIER, or the
                        ' prefix followed by "N" when that column is null.
                        hidSupplierGSTtin.Value = "NotApplicableInEditMode" + Trim(masterdttbl.Rows(0)("PUC_GSTSUPPLIER"))
                    Else
                        hidSupplierGSTtin.Value = "NotApplicableInEditModeN"
                    End If

                    ' For an IGST bill the IGST amount goes in the CGST label and SGST shows zero.
                    ' When PDC_IGSTBILL is null, neither label is set here.
                    If Not IsDBNull(masterdttbl.Rows(0)("PDC_IGSTBILL")) Then
                        ' The flag is compared to "Y" exactly. Any other value, lower case
                        ' included, takes the CGST and SGST branch.
                        If masterdttbl.Rows(0)("PDC_IGSTBILL").ToString = "Y" Then
                            chkGstInterState.Checked = True
                            ' A missing IGST amount shows a fixed "0.00", whatever hidTotalDecimal
                            ' holds.
                            If Not IsDBNull(masterdttbl.Rows(0)("PUN_IGSTAMT")) Then
                                LBLvalueCGST.Text = FormatNumber(Trim(masterdttbl.Rows(0)("PUN_IGSTAMT")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueCGST.Text = "0.00"
                            End If
                            LBLvalueSGST.Text = "0.00"
                        Else
                            chkGstInterState.Checked = False
                            ' In this branch, CGST and SGST come from their own columns. Each
                            ' shows "0.00" when null.
                            If Not IsDBNull(masterdttbl.Rows(0)("PUN_CGSTAMT")) Then
                                LBLvalueCGST.Text = FormatNumber(Trim(masterdttbl.Rows(0)("PUN_CGSTAMT")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueCGST.Text = "0.00"
                            End If

                            If Not IsDBNull(masterdttbl.Rows(0)("PUN_SGSTAMT")) Then
                                LBLvalueSGST.Text = FormatNumber(Trim(masterdttbl.Rows(0)("PUN_SGSTAMT")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueSGST.Text = "0.00"
                            End If
                        End If
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("PUN_OTHRAMT")) Then
                        ' The other-charges label is one of the terms that btnBatchClose_Click
                        ' adds when it recomputes the total.
                        LBLotherAmt.Text = FormatNumber(Trim(masterdttbl.Rows(0)("PUN_OTHRAMT")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        LBLotherAmt.Text = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("PUN_AMOUNT")) Then
                        ' Amount, tax, cess and other charges are summed as Decimal, and a null
                        ' term counts as 0. For example, 1000 + 120 + 10 + 20 gives 1150,
                        ' formatted to hidTotalDecimal places. The cash discount is taken off in
                        ' the next step. When PUN_AMOUNT itself is null, the total is left blank
                        ' even if the other terms have values.
                        LBLtotal.Text = FormatNumber((If(IsDBNull(masterdttbl.Rows(0)("PUN_AMOUNT")), 0, Decimal.Parse(Trim(masterdttbl.Rows(0)("PUN_AMOUNT")))) + If(IsDBNull(masterdttbl.Rows(0)("PUN_TAX")), 0, Decimal.Parse(Trim(masterdttbl.Rows(0)("PUN_TAX")))) + If(IsDBNull(masterdttbl.Rows(0)("PUN_CESS")), 0, Decimal.Parse(Trim(masterdttbl.Rows(0)("PUN_CESS")))) + If(IsDBNull(masterdttbl.Rows(0)("PUN_OTHRAMT")), 0, Decimal.Parse(Trim(masterdttbl.Rows(0)("PUN_OTHRAMT"))))), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        ' The total is re-read with Val, which stops at the first comma.
                        ' FormatNumber is called with GroupDigits set to TriState.False, so a
                        ' figure like 1150.00 is not read back as 1.
                        LBLtotal.Text = FormatNumber(Val(LBLtotal.Text) - Convert.ToDouble(If(IsDBNull(masterdttbl.Rows(0)("pun_cashdiscount")), 0, Decimal.Parse(Trim(masterdttbl.Rows(0)("pun_cashdiscount"))))), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        LBLtotal.Text = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("pun_cashdisper")) Then
                        ' The cash discount percentage is formatted to hidTotalDecimal places,
                        ' like the money values.
                        txtCashDicountPer.Value = FormatNumber(Trim(masterdttbl.Rows(0)("pun_cashdisper")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        txtCashDicountPer.Value = ""
                    End If
                    If Not IsDBNull(masterdttbl.Rows(0)("pun_cashdiscount")) Then
                        ' btnBatchClose_Click subtracts this box when it recomputes the total. It
                        ' holds the same cash discount already taken off LBLtotal above.
                        txtCashDicountAmount.Value = FormatNumber(Trim(masterdttbl.Rows(0)("pun_cashdiscount")), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        txtCashDicountAmount.Value = ""
                    End If

                    detaildttbl = New DataTable
                    ' Details are read only when a header row exists. An empty result shows the
                    ' warning in the else branch below and exits, leaving the header fields filled
                    ' and locked.
                    detaildttbl = New PharmacyStoreBLL().GetHeldGRNdetailInfo(pucslno)
                    If detaildttbl.Rows.Count > 0 Then
                        'For offer Items
                        If detaildttbl.Select("[PDC_OFFERITEM]='Y'").Count <> 0 Then
                            Dim Dtboff As DataTable = detaildttbl.Select("[PDC_OFFERITEM]='Y'").CopyToDataTable()
                            If Dtboff.Rows.Count > 0 Then
                                rptofferitems.DataSource = Dtboff
                                rptofferitems.DataBind()
                            End If
                        Else
                            ' Shown only when no detail row is flagged as an offer item.
                            divrepeater.InnerText = "  No Offer Items Found"
                        End If
                        ' GrnItems is the item being built and ListBatches holds its batches. Both
                        ' are handed on and replaced each time a new item starts.
                        Dim GrnItems As New GrnItems, Batches As New BatchListWithOtherCharges
                        Dim ListGrnItems As New List(Of GrnItems), ListBatches As New List(Of BatchListWithOtherCharges), ListOtherChrgs As New List(Of ItemWiseOtherCharges)
                        ' The group keys Itemcode, tempPucSlno and Doctype start empty. So the
                        ' first row opens a new item unless its item code, PUC_SLNO and type are
                        ' all empty as well.
                        Dim tempSlno As String = "", tempPucSlno As String = "", tempItemCode As String = "", Itemcode As String = ""
                        Dim tempdocdate As Date = Nothing, tempType As String = "", Doctype As String = "", tempPdcSlno As String = "", itemitcslno As String = ""
                        ' New Integer gives 0, so srNo numbers items from 1 and slNo numbers
                        ' batches from 1 within each item.
                        Dim srNo As New Integer, slNo As New Integer, Itemadded As Boolean = False, Batchadded As Boolean = False

                        For indx As Integer = 0 To detaildttbl.Rows.Count - 1

                            ' Null key columns become empty strings so they can take part in the
                            ' key comparison below.
                            If Not IsDBNull(detaildttbl.Rows(indx)("PUC_SLNO")) Then
                                tempSlno = detaildttbl.Rows(indx)("PUC_SLNO")
                            Else
                                tempSlno = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("IT_CODE")) Then
                                tempItemCode = detaildttbl.Rows(indx)("IT_CODE")
                            Else
                                tempItemCode = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("PDD_DOCDT")) Then
                                tempdocdate = CDate(detaildttbl.Rows(indx)("PDD_DOCDT"))
                            Else
                                tempdocdate = Nothing
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("PDC_TYPE")) Then
                                tempType = detaildttbl.Rows(indx)("PDC_TYPE")
                            Else
                                tempType = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITC_SLNO")) Then
                                ' tempPdcSlno is this row's ITC_SLNO. It is used both for the
                                ' charge query and, on a group's first row, for itemitcslno.
                                tempPdcSlno = detaildttbl.Rows(indx)("ITC_SLNO")
                            Else
                                tempPdcSlno = ""
                            End If

                            ' Consecutive detail rows with the same item code, PUC_SLNO and
                            ' PDC_TYPE become batches of one item. The rows must arrive grouped
                            ' this way, or the same item shows up as several entries.
                            If Itemcode <> tempItemCode Or tempPucSlno <> tempSlno Or Doctype <> tempType Then
                                tempPucSlno = tempSlno
                                Itemcode = tempItemCode
                                Doctype = tempType
                                ' itemitcslno keeps the ITC_SLNO of the group's first row only.
                                itemitcslno = tempPdcSlno
                                ' Before a new item starts, the finished one gets its batch list
                                ' and is stored. slNo is reset so batch numbering restarts at 1
                                ' for each item.
                                If Itemadded Then
                                    ' The finished item takes the current ListBatches. A new list
                                    ' is then made, so the next item's batches are not appended to
                                    ' the stored one.
                                    GrnItems.BatchList = ListBatches
                                    ListBatches = New List(Of BatchListWithOtherCharges)
                                    ListGrnItems.Add(GrnItems)
                                    GrnItems = New GrnItems
                                    slNo = 0
                                End If

                                ' Items are numbered from 1 in the order they first appear.
                                srNo += 1
                                Itemadded = True

                                GrnItems.Slno = srNo
                                ' DocNo is reset for each new item, so a document number from the
                                ' previous item never carries over.
                                GrnItems.DocNo = ""
                                ' DocNo and DocShowNo are filled only when the matching GR_NO or
                                ' PO_NO is present, so a missing one leaves DocNo empty.
                                If Not IsDBNull(detaildttbl.Rows(indx)("PDC_TYPE")) Then
                                    GrnItems.TypeCode = detaildttbl.Rows(indx)("PDC_TYPE")
                                    ' The trimmed type picks the display name. Types other than G,
                                    ' P and D leave TypeName unset.
                                    Select Case Trim(detaildttbl.Rows(indx)("PDC_TYPE"))
                                        Case "G"
                                            GrnItems.TypeName = "TEMP GRN"
                                            If Not IsDBNull(detaildttbl.Rows(indx)("GR_NO")) Then
                                                ' DocNo keeps PDC_DOCNO, while DocShowNo holds
                                                ' GR_NO, which is the number shown.
                                                GrnItems.DocNo = Trim(detaildttbl.Rows(indx)("PDC_DOCNO"))
                                                GrnItems.DocShowNo = Trim(detaildttbl.Rows(indx)("GR_NO"))
                                            End If
                                        Case "P"
                                            GrnItems.TypeName = "PO"
                                            If Not IsDBNull(detaildttbl.Rows(indx)("PO_NO")) Then
                                                GrnItems.DocNo = Trim(detaildttbl.Rows(indx)("PDC_DOCNO"))
                                                GrnItems.DocShowNo = Trim(detaildttbl.Rows(indx)("PO_NO"))
                                            End If
                                        Case "D"
                                            GrnItems.TypeName = "Direct"
                                        Case Else
                                    End Select

                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("PDD_DOCDT")) Then
                                    ' The item's document date comes from the group's first row.
                                    ' Later rows of the same item do not change it.
                                    GrnItems.DocDt = _genFun.GetDateString(CDate(detaildttbl.Rows(indx)("PDD_DOCDT")), "dd/MM/yyyy")
                                Else
                                    GrnItems.DocDt = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("ITC_DESC")) Then
                                    GrnItems.ItemName = Trim(detaildttbl.Rows(indx)("ITC_DESC"))
                                Else
                                    GrnItems.ItemName = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("IT_CODE")) Then
                                    GrnItems.ItemCode = Trim(detaildttbl.Rows(indx)("IT_CODE"))
                                    ' PreItemCode is set only here, so it stays unset for a row
                                    ' with a null item code.
                                    GrnItems.PreItemCode = Trim(detaildttbl.Rows(indx)("IT_CODE"))
                                Else
                                    GrnItems.ItemCode = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("ITC_ALIAS")) Then
                                    GrnItems.ItemAlias = Trim(detaildttbl.Rows(indx)("ITC_ALIAS"))
                                Else
                                    GrnItems.ItemAlias = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("PDN_RATE")) Then
                                    ' The rate, MRP, tax and unit values on the item all come from
                                    ' the group's first row. Each batch also keeps its own copies,
                                    ' which are read from its own row further down.
                                    GrnItems.Prate = Trim(detaildttbl.Rows(indx)("PDN_RATE"))
                                Else
                                    GrnItems.Prate = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("ITN_MRP")) Then
                                    GrnItems.MRP = Trim(detaildttbl.Rows(indx)("ITN_MRP"))
                                Else
                                    GrnItems.MRP = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("ITN_ORIGINALMRP")) Then
                                    GrnItems.OrgMRP = Trim(detaildttbl.Rows(indx)("ITN_ORIGINALMRP"))
                                Else
                                    GrnItems.OrgMRP = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("MCC_BATCHRQD")) Then
                                    GrnItems.BatchRequired = Trim(detaildttbl.Rows(indx)("MCC_BATCHRQD"))
                                Else
                                    GrnItems.BatchRequired = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("TX_CODE")) Then
                                    GrnItems.TaxTypeCode = Trim(detaildttbl.Rows(indx)("TX_CODE"))
                                Else
                                    GrnItems.TaxTypeCode = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("TXN_PURPER")) Then
                                    GrnItems.PurTaxPer = Trim(detaildttbl.Rows(indx)("TXN_PURPER"))
                                Else
                                    GrnItems.PurTaxPer = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("TXN_SALPER")) Then
                                    GrnItems.SaleTaxPer = Trim(detaildttbl.Rows(indx)("TXN_SALPER"))
                                Else
                                    GrnItems.SaleTaxPer = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("TXN_MRPPER")) Then
                                    GrnItems.MrpTaxPer = Trim(detaildttbl.Rows(indx)("TXN_MRPPER"))
                                Else
                                    GrnItems.MrpTaxPer = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("TXC_DESC")) Then
                                    GrnItems.TaxTypeName = Trim(detaildttbl.Rows(indx)("TXC_DESC"))
                                Else
                                    GrnItems.TaxTypeName = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("TXC_ALIAS")) Then
                                    GrnItems.TAlias = Trim(detaildttbl.Rows(indx)("TXC_ALIAS"))
                                Else
                                    GrnItems.TAlias = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("TXC_FREEQTYTAX")) Then
                                    GrnItems.TaxRequired = Trim(detaildttbl.Rows(indx)("TXC_FREEQTYTAX"))
                                Else
                                    GrnItems.TaxRequired = ""
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("UNC_ALIAS")) Then
                                    GrnItems.ItemUnit = Trim(detaildttbl.Rows(indx)("UNC_ALIAS"))
                                Else
                                    GrnItems.ItemUnit = ""
                                End If

                                ' A reloaded held item starts marked as neither saved, edited nor
                                ' removed.
                                GrnItems.IsSaved = False
                                GrnItems.IsEdited = False
                                GrnItems.IsRemoved = False
                            End If

                            ' A new charge list and a zero total are made for every detail row, so
                            ' charges never carry from one batch to the next.
                            Dim tempListOtherChrgs As New List(Of ItemWiseOtherCharges)
                            Dim batchtotal As Double = 0

                            ' Batch charges are fetched only when item code, PUC_SLNO, type and
                            ' ITC_SLNO are all present. Otherwise the batch gets an empty charge
                            ' list and a charge total of 0. This runs one query per detail row.
                            If Len(GrnItems.ItemCode) > 0 AndAlso Len(tempSlno) > 0 AndAlso Len(GrnItems.TypeCode) > 0 AndAlso Len(tempPdcSlno) > 0 Then
                                Dim chrgsdttbl As DataTable = New DataTable
                                ' The query uses this row's PUC_SLNO and ITC_SLNO together with
                                ' the item's code and type.
                                chrgsdttbl = New PharmacyStoreBLL().GetHeldBatchWiseOtherCharges(tempSlno, tempPdcSlno, GrnItems.ItemCode, GrnItems.TypeCode)
                                If chrgsdttbl.Rows.Count > 0 Then
                                    ' Charge numbering restarts at 1 for each batch.
                                    Dim slNoitmwise As Integer = 0
                                    For Each chargesRow As DataRow In chrgsdttbl.Rows
                                        Dim OtherCharges As New ItemWiseOtherCharges
                                        slNoitmwise += 1
                                        ' The charge columns are assigned without null checks. A
                                        ' null here throws, and the outer Catch ends the whole
                                        ' load.
                                        OtherCharges.ChargesCode = chargesRow("CH_CODE")
                                        OtherCharges.ChargesName = chargesRow("CHC_DESC")
                                        OtherCharges.ChargesAlias = chargesRow("CHC_ALIAS")
                                        OtherCharges.Slno = slNoitmwise
                                        OtherCharges.Amount = chargesRow("PUN_AMOUNT")
                                        ' Val of each amount is added as it stands, so zero and
                                        ' negative amounts count too.
                                        ' BTNselectItemOtherChargesItemWise_Click, by contrast,
                                        ' adds only positive amounts when charges are applied from
                                        ' the popup.
                                        batchtotal += Val(OtherCharges.Amount)
                                        tempListOtherChrgs.Add(OtherCharges)
                                    Next
                                End If
                            End If
                            ' Batch numbers run 1, 2, 3 within an item and start again at 1 when
                            ' the next item begins.
                            slNo += 1
                            Batches = New BatchListWithOtherCharges
                            Batches.Slno = slNo
                            ' These working values are reset for each batch row. A null source
                            ' column leaves its term at 0 in CalculatedValue.
                            Dim pourqty As Double = 0, pourate As Double = 0, DISAMTITEMLEVEL As Double = 0, NET_IGST As Double = 0
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITC_BATCHNO")) Then
                                Batches.BatchNo = Trim(detaildttbl.Rows(indx)("ITC_BATCHNO"))
                                ' IsBSaved is set to False here only when a batch number exists.
                                ' Every batch is set to True further down before it is stored.
                                Batches.IsBSaved = False
                            Else
                                Batches.BatchNo = ""
                            End If

                            If Not IsDBNull(detaildttbl.Rows(indx)("PDC_OFFERITEM")) Then
                                ' Only a trimmed "Y" marks an offer batch. Any other value, or a
                                ' null, gives False.
                                If Trim(detaildttbl.Rows(indx)("PDC_OFFERITEM")) = "Y" Then
                                    Batches.offeritem = True
                                Else
                                    Batches.offeritem = False
                                End If
                            Else
                                Batches.offeritem = False
                            End If

                            ' A null MCC_BATCHRQD clears the batch number even when the row has
                            ' one. The expiry below is also cleared in that case.
                            If Not IsDBNull(detaildttbl.Rows(indx)("MCC_BATCHRQD")) Then
                                Batches.BatchRequired = Trim(detaildttbl.Rows(indx)("MCC_BATCHRQD"))
                            Else
                                Batches.BatchRequired = ""
                                Batches.BatchNo = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITD_EXPDATE")) Then
                                ' The expiry is trimmed as text before CDate converts it. A null
                                ' expiry, or a null batch-required flag, leaves it empty.
                                Batches.ExpDate = _genFun.GetDateString(CDate(Trim(detaildttbl.Rows(indx)("ITD_EXPDATE"))), "dd/MM/yyyy")
                                If IsDBNull(detaildttbl.Rows(indx)("MCC_BATCHRQD")) Then
                                    Batches.ExpDate = ""
                                End If
                            Else
                                Batches.ExpDate = ""
                            End If

                            ' Items that need no batch keep no batch number or expiry, whatever
                            ' the row holds.
                            If Batches.BatchRequired = "N" Then
                                Batches.ExpDate = ""
                                Batches.BatchNo = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITC_SLNO")) Then
                                ' ItcSlno keeps the row's own serial, the same value that was used
                                ' for the charge query above.
                                Batches.ItcSlno = Trim(detaildttbl.Rows(indx)("ITC_SLNO"))
                            Else
                                Batches.ItcSlno = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITC_FLAG")) Then
                                Batches.ItcFlag = Trim(detaildttbl.Rows(indx)("ITC_FLAG"))
                            Else
                                Batches.ItcFlag = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITC_FLAG")) Then
                                Batches.ItcFlag = Trim(detaildttbl.Rows(indx)("ITC_FLAG"))
                            Else
                                Batches.ItcFlag = ""
                            End If

                            If Not IsDBNull(detaildttbl.Rows(indx)("PDC_TYPE")) Then
                                ' PdcType copies the grouping type onto the batch.
                                Batches.PdcType = Trim(detaildttbl.Rows(indx)("PDC_TYPE"))
                            Else
                                Batches.PdcType = ""
                            End If


                            ' The type is reassigned for every batch row. It is one of the
                            ' grouping keys, so within an item it is the same value.
                            If Not IsDBNull(detaildttbl.Rows(indx)("PDC_TYPE")) Then
                                GrnItems.TypeCode = detaildttbl.Rows(indx)("PDC_TYPE")
                                Select Case Trim(detaildttbl.Rows(indx)("PDC_TYPE"))
                                    Case "G"
                                        Dim grndetaildt As DataTable
                                        ' The temp GRN is queried by its document number with "S".
                                        ' This runs once for every batch row of type G, even when
                                        ' several rows share one document.
                                        grndetaildt = New PharmacyStoreBLL().GetDetailedTMPgrn(Trim(detaildttbl.Rows(indx)("PDC_DOCNO")), "S")
                                        If grndetaildt.Rows.Count > 0 Then
                                            ' CopyToDataTable throws on an empty row set, so the
                                            ' matching rows are counted first. The temp GRN line
                                            ' is matched on item code and pdc_docslno against its
                                            ' ITC_SLNO.
                                            If grndetaildt.Select("[IT_CODE]='" + Trim(detaildttbl.Rows(indx)("IT_CODE")) + "' and [ITC_SLNO]='" + Trim(detaildttbl.Rows(indx)("pdc_docslno")) + "'").Count > 0 Then

                                                ' Only row 0 of the filtered lines is used.
                                                Dim grnfildata As DataTable = grndetaildt.Select("[IT_CODE]='" + Trim(detaildttbl.Rows(indx)("IT_CODE")) + "' and [ITC_SLNO]='" + Trim(detaildttbl.Rows(indx)("pdc_docslno")) + "'").CopyToDataTable
                                                If Not IsDBNull(grnfildata.Rows(0)("ITC_PURTYPE")) Then
                                                    Batches.PoQtyUnit = Trim(grnfildata.Rows(0)("ITC_PURTYPE"))
                                                Else
                                                    ' A temp-GRN line with no unit leaves PoQtyUnit
                                                    ' empty, whereas the purchase-order branch uses "N".
                                                    Batches.PoQtyUnit = ""
                                                End If
                                                If Not IsDBNull(grnfildata.Rows(0)("ITC_FRETYPE")) Then
                                                    Batches.PoFreeQtyUnit = Trim(grnfildata.Rows(0)("ITC_FRETYPE"))
                                                Else
                                                    Batches.PoFreeQtyUnit = ""
                                                End If
                                                If Not IsDBNull(grnfildata.Rows(0)("grn_actqty")) Then
                                                    Batches.ActualQty = Trim(grnfildata.Rows(0)("grn_actqty"))
                                                Else
                                                    ' Missing values take different forms here:
                                                    ' ActualQty falls back to 0, but ActualFreeQty falls
                                                    ' back to an empty string.
                                                    Batches.ActualQty = 0
                                                End If
                                                If Not IsDBNull(grnfildata.Rows(0)("grn_actfree")) Then
                                                    Batches.ActualFreeQty = Trim(grnfildata.Rows(0)("grn_actfree"))
                                                Else
                                                    Batches.ActualFreeQty = ""
                                                End If

                                                Dim actqty As Double = 0
                                                If Not IsDBNull(grnfildata.Rows(0)("grn_actqty")) Then
                                                    ' The trimmed text is converted to Double
                                                    ' implicitly. Text that is not a number throws, and
                                                    ' the Catch ends the load.
                                                    actqty = Trim(grnfildata.Rows(0)("grn_actqty"))
                                                End If

                                                Dim mrkqty As Double = 0
                                                If Not IsDBNull(grnfildata.Rows(0)("grn_mrkqty")) Then
                                                    mrkqty = Trim(grnfildata.Rows(0)("grn_mrkqty"))
                                                End If

                                                Dim pdnqty As Double = 0
                                                If Not IsDBNull(detaildttbl.Rows(indx)("PDN_QTY")) Then
                                                    pdnqty = detaildttbl.Rows(indx)("PDN_QTY")
                                                End If

                                                ' PoQty is the temp GRN's unmarked balance plus this
                                                ' row's own quantity. For example, actual 100,
                                                ' marked 60 and this row 20 gives 60. These locals
                                                ' are Double, so fractional text quantities are
                                                ' kept as they are.
                                                pourqty = actqty - mrkqty + pdnqty
                                                Batches.PoQty = pourqty

                                                Dim actfreeqty As Double = 0
                                                If Not IsDBNull(grnfildata.Rows(0)("grn_actfree")) Then
                                                    actfreeqty = Trim(grnfildata.Rows(0)("grn_actfree"))
                                                End If

                                                Dim frmrkqty As Double = 0
                                                If Not IsDBNull(grnfildata.Rows(0)("grn_mrkfree")) Then
                                                    frmrkqty = Trim(grnfildata.Rows(0)("grn_mrkfree"))
                                                End If

                                                Dim frpdnqty As Double = 0
                                                If Not IsDBNull(detaildttbl.Rows(indx)("PDN_FREE")) Then
                                                    frpdnqty = detaildttbl.Rows(indx)("PDN_FREE")
                                                End If

                                                ' Free quantity follows the same balance rule. For
                                                ' example, an actual free quantity of 10, with 6
                                                ' marked and 2 on this row, gives 6.
                                                Batches.PoFreeQty = actfreeqty - frmrkqty + frpdnqty

                                            End If
                                        End If
                                    Case "P"

                                        Dim POdttbl As DataTable
                                        ' Every PO value below is read from row 0 of the PO
                                        ' result, narrowed to this item's rows when it has any.
                                        POdttbl = New PharmacyStoreBLL().GetSelectPOdetails(Trim(detaildttbl.Rows(indx)("PDC_DOCNO")), "S")
                                        ' If no line matches the item, the whole PO table is kept,
                                        ' so row 0 may belong to another item.
                                        Dim drItemLines As DataRow() = POdttbl.Select("[IT_CODE]='" + Trim(detaildttbl.Rows(indx)("IT_CODE")) + "'")
                                        If drItemLines.Count > 0 Then
                                            POdttbl = drItemLines.CopyToDataTable
                                        End If
                                        If POdttbl.Rows.Count > 0 Then
                                            If Not IsDBNull(POdttbl.Rows(0)("ITC_PURTYPE")) Then
                                                Batches.PoQtyUnit = Trim(POdttbl.Rows(0)("ITC_PURTYPE"))
                                            Else
                                                Batches.PoQtyUnit = "N"
                                            End If
                                            If Not IsDBNull(POdttbl.Rows(0)("PDN_QTY")) Then
                                                ' ActualQty is the quantity on the PO line, or 0
                                                ' when null.
                                                Batches.ActualQty = Trim(POdttbl.Rows(0)("PDN_QTY"))
                                            Else
                                                Batches.ActualQty = 0
                                            End If
                                            Dim dummypoqty As Double
                                            ' This sums PDN_QTY over every row of this note for
                                            ' the same PO and item, then adds that sum back to the
                                            ' PO balance. For example, a balance of 30 with 20
                                            ' held across two batches gives 50.
                                            dummypoqty = Val(detaildttbl.Compute("SUM(PDN_QTY)", "PDC_DOCNO='" + Trim(POdttbl.Rows(0)("POC_SLNO")) + "' AND IT_CODE='" + Trim(POdttbl.Rows(0)("IT_CODE")) + "'"))
                                            ' A null bal_QTY counts as 0, so PoQty is then only
                                            ' the quantity held on this note.
                                            If Not IsDBNull(POdttbl.Rows(0)("bal_QTY")) Then
                                                pourqty = POdttbl.Rows(0)("bal_QTY")
                                                Batches.PoQty = pourqty + dummypoqty
                                            Else
                                                Batches.PoQty = 0.0 + dummypoqty
                                            End If
                                            If Not IsDBNull(POdttbl.Rows(0)("ITC_FRETYPE")) Then
                                                Batches.PoFreeQtyUnit = Trim(POdttbl.Rows(0)("ITC_FRETYPE"))
                                            Else
                                                Batches.PoFreeQtyUnit = "N"
                                            End If
                                            If Not IsDBNull(POdttbl.Rows(0)("PDN_FREE")) Then
                                                Batches.ActualFreeQty = Trim(POdttbl.Rows(0)("PDN_FREE"))
                                            Else
                                                Batches.ActualFreeQty = 0
                                            End If
                                            Dim dummyfreeqty As Double
                                            ' Free quantities follow the same rule. For example, a
                                            ' bal_FREE of 4 with 3 free units held on this note
                                            ' gives 7.
                                            dummyfreeqty = Val(detaildttbl.Compute("SUM(PDN_FREE)", "PDC_DOCNO='" + Trim(POdttbl.Rows(0)("POC_SLNO")) + "' AND IT_CODE='" + Trim(POdttbl.Rows(0)("IT_CODE")) + "'"))
                                            If Not IsDBNull(POdttbl.Rows(0)("bal_FREE")) Then
                                                Batches.PoFreeQty = (POdttbl.Rows(0)("bal_FREE") + dummyfreeqty)
                                            Else
                                                Batches.PoFreeQty = 0.0 + dummyfreeqty
                                            End If
                                        End If
                                    ' Direct entries have no source document, so PO units are "N"
                                    ' and all PO quantities are 0.
                                    Case "D"
                                        Batches.PoQtyUnit = "N"
                                        Batches.ActualQty = 0
                                        Batches.PoQty = 0
                                        Batches.PoFreeQtyUnit = "N"
                                        Batches.ActualFreeQty = 0
                                        Batches.PoFreeQty = 0
                                    Case Else
                                End Select
                            End If

                            If Not IsDBNull(detaildttbl.Rows(indx)("ITC_PURTYPE")) Then
                                ' QtyUnit comes from the detail row itself, separate from the PO
                                ' unit set above.
                                Batches.QtyUnit = Trim(detaildttbl.Rows(indx)("ITC_PURTYPE"))
                            Else
                                Batches.QtyUnit = ""
                            End If

                            If Not IsDBNull(detaildttbl.Rows(indx)("PDN_QTY")) Then
                                ' Qty keeps the trimmed text for display, while the numeric copy
                                ' feeds the value calculation.
                                Batches.Qty = Trim(detaildttbl.Rows(indx)("PDN_QTY"))
                                ' This assignment replaces the purchase-order or temp-GRN balance
                                ' that the type block above left in pourqty, so CalculatedValue
                                ' uses the quantity received on this row. It must stay after that
                                ' block.
                                pourqty = detaildttbl.Rows(indx)("PDN_QTY")
                            Else
                                Batches.Qty = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITC_FRETYPE")) Then
                                Batches.FreeQtyUnit = Trim(detaildttbl.Rows(indx)("ITC_FRETYPE"))
                            Else
                                Batches.FreeQtyUnit = ""
                            End If
                            ' An empty string marks a missing free quantity, while the PO branches
                            ' use 0.
                            If Not IsDBNull(detaildttbl.Rows(indx)("PDN_FREE")) Then
                                Batches.FreeQty = Trim(detaildttbl.Rows(indx)("PDN_FREE"))
                            Else
                                Batches.FreeQty = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("PDN_RATE")) Then
                                Batches.Rate = Trim(detaildttbl.Rows(indx)("PDN_RATE"))
                                ' Without a PDN_RATE, pourate stays 0, so the quantity times rate
                                ' term drops out of CalculatedValue.
                                pourate = detaildttbl.Rows(indx)("PDN_RATE")
                            Else
                                Batches.Rate = ""
                            End If
                            ' Offer-item batches carry zero tax, so their tax is left out of
                            ' CalculatedValue.
                            If Not Batches.offeritem = True Then
                                If Not IsDBNull(detaildttbl.Rows(indx)("PDN_TAXAMT")) Then
                                    Batches.TaxAmt = Trim(detaildttbl.Rows(indx)("PDN_TAXAMT"))
                                    ' NET_IGST takes the row's whole tax amount, whatever the GST
                                    ' split.
                                    NET_IGST = CDbl(detaildttbl.Rows(indx)("PDN_TAXAMT"))
                                Else
                                    ' A null tax amount leaves NET_IGST at 0 for this batch.
                                    Batches.TaxAmt = ""
                                End If
                            Else
                                NET_IGST = 0.0
                                ' For offer batches, TaxAmt is stored as 0 even when the row holds
                                ' a tax amount.
                                Batches.TaxAmt = 0
                            End If
                            '*****************************************************************
                            If chkGstInterState.Checked Then
                                If Not IsDBNull(detaildttbl.Rows(indx)("PDN_IGSTAMT")) Then
                                    ' Present values go through Val and are stored as numbers. A
                                    ' null gives the text "0.0".
                                    Batches.CGSTrate = Val(detaildttbl.Rows(indx)("PDN_IGSTAMT"))
                                Else
                                    Batches.CGSTrate = "0.0"
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("PDN_IGSTPER")) Then
                                    Batches.CGSTper = Val(detaildttbl.Rows(indx)("PDN_IGSTPER"))
                                Else
                                    Batches.CGSTper = "0.0"
                                End If
                            Else
                                If Not IsDBNull(detaildttbl.Rows(indx)("PDN_CGSTAMT")) Then
                                    Batches.CGSTrate = Val(detaildttbl.Rows(indx)("PDN_CGSTAMT"))
                                Else
                                    Batches.CGSTrate = "0.0"
                                End If
                                If Not IsDBNull(detaildttbl.Rows(indx)("PDN_CGSTPER")) Then
                                    Batches.CGSTper = Val(detaildttbl.Rows(indx)("PDN_CGSTPER"))
                                Else
                                    Batches.CGSTper = "0.0"
                                End If
                            End If
                            ' SGST is read whatever the inter-state setting, so on an IGST bill it
                            ' holds whatever the row stores.
                            If Not IsDBNull(detaildttbl.Rows(indx)("PDN_SGSTAMT")) Then
                                Batches.SGSTrate = Val(detaildttbl.Rows(indx)("PDN_SGSTAMT"))
                            Else
                                Batches.SGSTrate = "0.0"
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("PDN_SGSTPER")) Then
                                Batches.SGSTper = Val(detaildttbl.Rows(indx)("PDN_SGSTPER"))
                            Else
                                Batches.SGSTper = "0.0"
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("TXN_PURPER")) Then
                                ' The batch keeps its own copies of the tax percentages, read
                                ' again from this row.
                                Batches.PurTaxPer = Trim(detaildttbl.Rows(indx)("TXN_PURPER"))
                            Else
                                Batches.PurTaxPer = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("TXN_SALPER")) Then
                                Batches.SaleTaxPer = Trim(detaildttbl.Rows(indx)("TXN_SALPER"))
                            Else
                                Batches.SaleTaxPer = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("TXN_MRPPER")) Then
                                Batches.MrpTaxPer = Trim(detaildttbl.Rows(indx)("TXN_MRPPER"))
                            Else
                                Batches.MrpTaxPer = ""
                            End If

                            ' TAXPER is the base that the CGST and SGST ratios below are divided
                            ' by.
                            Dim TAXPER As Double = 0
                            ' The MRP tax percentage is used as the base when it is positive.
                            ' Otherwise the purchase tax percentage is used.
                            If Val(Batches.MrpTaxPer) > 0 Then
                                TAXPER = Val(Batches.MrpTaxPer)
                            Else
                                TAXPER = Val(Batches.PurTaxPer)
                            End If
                            ' Each ratio is that tax's percentage as a share of the item's tax.
                            ' For example, CGST 6 of 12 gives 50. A zero TAXPER gives ratios of 0.
                            If TAXPER <> 0 Then
                                Batches.CGSTratio = (Val(Batches.CGSTper) / TAXPER) * 100
                                Batches.SGSTratio = (Val(Batches.SGSTper) / TAXPER) * 100
                            Else
                                Batches.CGSTratio = 0
                                Batches.SGSTratio = 0
                            End If
                            ' The item's ratios are overwritten by each of its batches, so the
                            ' item keeps the values of its last batch.
                            GrnItems.CGSTRatio = Batches.CGSTratio
                            GrnItems.SGSTRatio = Batches.SGSTratio
                            '*****************************************************************
                            If Not IsDBNull(detaildttbl.Rows(indx)("TXC_ALIAS")) Then
                                Batches.TAlias = Trim(detaildttbl.Rows(indx)("TXC_ALIAS"))
                            Else
                                Batches.TAlias = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("TXC_FREEQTYTAX")) Then
                                Batches.TaxRequired = Trim(detaildttbl.Rows(indx)("TXC_FREEQTYTAX"))
                            Else
                                Batches.TaxRequired = ""
                            End If
                            ' Sale tax amount always starts at zero for a reloaded batch.
                            Batches.AmtSaleTax = 0
                            ' The discount percentage and amount are kept as trimmed text, and an
                            ' empty string marks a null.
                            If Not IsDBNull(detaildttbl.Rows(indx)("pdn_disper")) Then
                                Batches.DisPer = Trim(detaildttbl.Rows(indx)("pdn_disper"))
                            Else
                                Batches.DisPer = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("pdn_disamt")) Then
                                Batches.DisAmt = Trim(detaildttbl.Rows(indx)("pdn_disamt"))
                                ' A null discount leaves the item-level discount at 0 in
                                ' CalculatedValue.
                                DISAMTITEMLEVEL = detaildttbl.Rows(indx)("pdn_disamt")
                            Else
                                Batches.DisAmt = ""
                            End If

                            If Not IsDBNull(detaildttbl.Rows(indx)("ITN_ORIGINALMRP")) Then
                                Batches.OrgMRP = Trim(detaildttbl.Rows(indx)("ITN_ORIGINALMRP"))
                            Else
                                Batches.OrgMRP = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITN_MRP")) Then
                                Batches.MRP = Trim(detaildttbl.Rows(indx)("ITN_MRP"))
                            Else
                                Batches.MRP = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("ITC_MRPTYPE")) Then
                                ' The MRP unit comes from ITC_MRPTYPE. It is separate from the
                                ' purchase and free units set above.
                                Batches.MRPqtyUnit = Trim(detaildttbl.Rows(indx)("ITC_MRPTYPE"))
                            Else
                                Batches.MRPqtyUnit = ""
                            End If
                            If Not IsDBNull(detaildttbl.Rows(indx)("medstockqty")) Then
                                ' The medical stock quantity is kept as trimmed text, or as an
                                ' empty string when null.
                                Batches.MedstockQty = Trim(detaildttbl.Rows(indx)("medstockqty"))
                            Else
                                Batches.MedstockQty = ""
                            End If

                            ' The batch's charge total is the sum built from its fetched charges
                            ' above, or 0 when none were fetched.
                            Batches.OtherChargesCalculated = batchtotal
                            ' Batch value is qty × rate − item discount + tax + batch other
                            ' charges. For example, 10 × 50 − 25 + 57 + 5 = 537. It is then
                            ' rounded to hidTotalDecimal places.
                            Batches.CalculatedValue = (pourqty * pourate) - DISAMTITEMLEVEL + NET_IGST + Batches.OtherChargesCalculated
                            ' FormatNumber returns text with grouping off, so the stored value
                            ' carries no comma separators.
                            Batches.CalculatedValue = FormatNumber(Batches.CalculatedValue, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            ' The batch keeps the fetched charge list. It is empty when the charge
                            ' query was skipped or found no rows.
                            Batches.OtherChargesList = tempListOtherChrgs
                            ' Every reloaded batch is marked as saved and not under quantity edit,
                            ' whatever was set earlier in this pass.
                            Batches.IsBSaved = True
                            Batches.QtyEdit = False

                            ListBatches.Add(Batches)

                            ' Items are otherwise added to the list only when the key changes, so
                            ' the last item is flushed here. Without this step the final item and
                            ' its batches would be lost.
                            If indx = detaildttbl.Rows.Count - 1 Then
                                ' At this point ListBatches holds the last item's batches.
                                GrnItems.BatchList = ListBatches
                                ListGrnItems.Add(GrnItems)
                            End If

                        Next
                        ' Binding happens once, after all items and batches are collected.
                        rptGrnItems.DataSource = ListGrnItems
                        ' rptGrnItems receives the item list, and each item carries its own
                        ' BatchList.
                        rptGrnItems.DataBind()
                        ' If no items are bound, the inter-state choice is left open for the user
                        ' to set.
                        If rptGrnItems.Items.Count <= 0 Then
                            ' chkGstInterState was disabled when the header loaded, and it stays
                            ' disabled whenever at least one item is bound.
                            chkGstInterState.Disabled = False
                        End If
                        ' hdnHeldPucSlNo was just set to pucslno, so delete buttons are hidden
                        ' only when Val of that number is zero or less, including any non-numeric
                        ' text.
                        If Val(Trim(hdnHeldPucSlNo.Value)) > 0 Then
                        Else
                            For Each Row As RepeaterItem In rptGrnItems.Items
                                ' The delete button is hidden with an inline display:none style,
                                ' so it stays in the page but is not shown.
                                DirectCast(Row.FindControl("imgDelete"), ImageButton).Style.Add("display", "none")
                            Next
                        End If
                    Else
                        ' The header exists but no detail rows were found, so nothing further is
                        ' loaded.
                        _genFun.RunScript(Me, "ShowError('Warning','No data found to display');", False)
                        ' The header fields are already filled and locked at this point. Only the
                        ' items are left unloaded.
                        Exit Sub
                    End If
                Else
                    ' No header row was found for this number.
                    _genFun.RunScript(Me, "ShowError('Warning','No data found to display');", False)
                    ' At this point only the held number and the common charges have been set.
                    Exit Sub
                End If
            Else
                ' Reached when pucslno is empty or Nothing.
                _genFun.RunScript(Me, "ShowError('Warning','No data found to display');", False)
                ' Nothing has been read or changed on this path.
                Exit Sub
            End If
            ' View mode (V) and mode R both pass through enabledisable. Any other editmode value
            ' leaves the controls as bound.
            If Len(Trim(Request("editmode"))) > 0 Then
                If Trim(Request("editmode")) = "V" Or Trim(Request("editmode")) = "R" Then
                    ' enabledisable runs before the refresh steps below, so those steps act on
                    ' controls it has already set.
                    Call enabledisable()
                End If
            End If
            ' These steps run only after a full successful load. Every Exit Sub above skips them.
            BTNRefreshHeldGRN_Click(Nothing, Nothing)
            ' The held-GRN list panel is hidden once a note has loaded.
            divHeldGRN.Visible = False
            ' loadBatchInfo runs after the item repeater has been bound.
            loadBatchInfo()
            _genFun.RunScript(Me, "highlightGRN();", True)
        Catch ex As Exception
            ' A failure at any point is logged and shown as one generic message. Controls bound
            ' before the failure keep their new values.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Failed to load held GRN');", True)
        End Try


    End Sub


End Class
