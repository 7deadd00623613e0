' Loads one saved goods receipt, identified by its serial number, into the pharmacy store page so
' it can be viewed or edited. Header values, common charges and detail rows come from
' PharmacyStoreBLL as DataTables. Consecutive detail rows are folded into GrnItems objects, each
' holding a list of batch objects with their own other charges. These lists are bound to the item
' repeater, and the bound rows are then walked again to hide delete buttons and to flag or colour
' rows. Hidden fields on the page carry shared state: saved item and batch lists, the PO flag, the
' approval flag and the decimal count used for all amount formatting.
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Domain

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Fills the whole GRN screen for the given serial number. A blank number, a missing master
    ''' record or a record with no detail rows shows a "No data found" warning and returns early,
    ''' before ShowUpdatedAmount and the edit-mode handling run. Any exception is logged and
    ''' reported as "Failed to load GRN". Controls filled before the failure keep their new values.
    ''' </summary>
    Public Sub LoadSavedGRN(pucslno As String)
        Dim mPharmacyStoreBLL As New PharmacyStoreBLL
        Try
            ' Len of a Nothing string is 0, so a null serial number takes the same warning path as
            ' an empty one.
            If Len(pucslno) > 0 Then


                ' Cleared first so that "Y" can only come from a PO-type detail row of this GRN,
                ' set in the loop below. The add-row lock at the end of the method depends on
                ' this.
                hidFromPO.Value = ""
                Dim GRNcommonOtherCharges As DataTable

                ' Runs before any amount is formatted. Every FormatNumber call below reads its
                ' decimal count from hidTotalDecimal.
                GetGRNbasedParameters()

                ' Both lists are rebuilt from scratch while the detail rows are read. Without this
                ' reset they would keep entries from an earlier load in the same page.
                hdnSavedBatches.Value = ""
                hdnSavedItems.Value = ""

                GRNcommonOtherCharges = New DataTable
                ' Charges that apply to the whole GRN rather than to one batch. They are shown in
                ' their own repeater, and their total is held separately from the per-batch
                ' charges.
                GRNcommonOtherCharges = mPharmacyStoreBLL.GetCommonOtherCharges(pucslno)

                If GRNcommonOtherCharges.Rows.Count > 0 Then

                    rptCommonCharges.DataSource = GRNcommonOtherCharges
                    rptCommonCharges.DataBind()

                    Dim commonOtheramt As Object
                    commonOtheramt = New Object
                    ' Compute with an empty filter sums the Amount column over every charge row.
                    ' For example, charges of 25 and 15 give 40, which goes into
                    ' hidOtherChargeCommon.
                    commonOtheramt = GRNcommonOtherCharges.Compute("Sum(Amount)", "")

                    hidOtherChargeCommon.Value = Val(commonOtheramt)
                Else

                    ' With no common charges the hidden total is 0, not empty, so later numeric
                    ' reads of it still get a number.
                    hidOtherChargeCommon.Value = 0
                End If
                Dim GRNmaster As New DataTable

                GRNmaster = mPharmacyStoreBLL.GetSavedGRNmasterInfo(pucslno)

                If GRNmaster.Rows.Count > 0 Then
                    ' Once a saved record is found, the inter-state GST choice is locked. It is
                    ' only unlocked again further down when the item repeater ends up with no
                    ' rows.
                    chkGstInterState.Disabled = True
                    If Not IsDBNull(GRNmaster.Rows(0)("PU_NO")) Then
                        txtDocNo.Value = Trim(GRNmaster.Rows(0)("PU_NO"))
                    Else
                        txtDocNo.Value = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUC_CANCEL")) Then
                        ' Only the exact value "Y" marks the record as cancelled. Any other value
                        ' or a null leaves the label blank.
                        If GRNmaster.Rows(0)("PUC_CANCEL") = "Y" Then
                            lblCancel.InnerText = "Cancelled"
                        Else
                            lblCancel.InnerText = ""
                        End If
                    Else
                        lblCancel.InnerText = ""
                    End If
                    ' The document number and date are fixed for a saved GRN, so their inputs are
                    ' disabled. The received-on date stays editable.
                    txtDocNo.Disabled = True
                    If Not IsDBNull(GRNmaster.Rows(0)("PUD_DATE")) Then
                        ' Dates are shown as text in the dd/MM/yyyy pattern passed to
                        ' _genFun.GetDateString. A null date leaves the box empty.
                        txtDate.Value = Trim(_genFun.GetDateString(GRNmaster.Rows(0)("PUD_DATE"), "dd/MM/yyyy"))
                    Else
                        txtDate.Value = ""
                    End If
                    txtDate.Disabled = True
                    If Not IsDBNull(GRNmaster.Rows(0)("PUD_RECDATE")) Then
                        txtReceivedOn.Value = Trim(_genFun.GetDateString(GRNmaster.Rows(0)("PUD_RECDATE"), "dd/MM/yyyy"))
                    Else
                        txtReceivedOn.Value = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUC_TYPE")) Then
                        DRPtype.SelectedValue = Trim(GRNmaster.Rows(0)("PUC_TYPE"))
                    Else
                        DRPtype.SelectedIndex = 0
                    End If
                    ' Supplier name and code are filled only when both columns are present. If
                    ' either is null, all three supplier fields are blanked together so the
                    ' visible name and the hidden code cannot disagree.
                    If Not IsDBNull(GRNmaster.Rows(0)("SU_CODE")) AndAlso Not IsDBNull(GRNmaster.Rows(0)("SUC_NAME")) Then
                        txtSupplierName.Value = Trim(GRNmaster.Rows(0)("SUC_NAME"))
                        hidSupplierName.Value = Trim(GRNmaster.Rows(0)("SUC_NAME"))
                        hidSupplierCode.Value = Trim(GRNmaster.Rows(0)("SU_CODE"))
                    Else
                        txtSupplierName.Value = ""
                        hidSupplierName.Value = ""
                        hidSupplierCode.Value = ""
                    End If
                    txtSupplierName.Disabled = True
                    ' The manufacturer follows the same rule as the supplier: both description and
                    ' code are needed, otherwise all three fields are cleared.
                    If Not IsDBNull(GRNmaster.Rows(0)("PUC_MFCODE")) AndAlso Not IsDBNull(GRNmaster.Rows(0)("MFC_DESC")) Then
                        txtManufacturerName.Value = Trim(GRNmaster.Rows(0)("MFC_DESC"))
                        hidManufacturerName.Value = Trim(GRNmaster.Rows(0)("MFC_DESC"))
                        hidManufacturerCode.Value = Trim(GRNmaster.Rows(0)("PUC_MFCODE"))
                    Else
                        txtManufacturerName.Value = ""
                        hidManufacturerName.Value = ""
                        hidManufacturerCode.Value = ""
                    End If
                    txtManufacturerName.Disabled = True
                    If Not IsDBNull(GRNmaster.Rows(0)("PUC_DESC")) Then
                        txtDescription.Value = Trim(GRNmaster.Rows(0)("PUC_DESC"))
                    Else
                        txtDescription.Value = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUD_BILLDATE")) Then
                        txtBillDate.Value = Trim(_genFun.GetDateString(GRNmaster.Rows(0)("PUD_BILLDATE"), "dd/MM/yyyy"))
                    Else
                        txtBillDate.Value = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUC_BILLNO")) Then
                        txtInvoiceNo.Value = Trim(GRNmaster.Rows(0)("PUC_BILLNO"))
                        hidInvoiceNo.Value = Trim(GRNmaster.Rows(0)("PUC_BILLNO"))
                    Else
                        txtInvoiceNo.Value = ""
                        hidInvoiceNo.Value = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUC_BILLNO")) Then
                        txtInvoiceNo.Value = Trim(GRNmaster.Rows(0)("PUC_BILLNO"))
                    Else
                        txtInvoiceNo.Value = ""
                    End If

                    If Not IsDBNull(GRNmaster.Rows(0)("disper")) Then
                        txtEachDisPer.Value = Trim(GRNmaster.Rows(0)("disper"))
                    Else
                        txtEachDisPer.Value = ""
                    End If

                    If Not IsDBNull(GRNmaster.Rows(0)("disamt")) Then
                        txtEachDisAmt.Value = Trim(GRNmaster.Rows(0)("disamt"))
                    Else
                        txtEachDisAmt.Value = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("TMPAMT")) Then
                        ' Every amount below uses FormatNumber with hidTotalDecimal places and
                        ' digit grouping turned off (the last TriState.False). Without grouping
                        ' separators, Val can later read the full number back; with them, Val
                        ' would stop at the first comma.
                        txtBillAmount.Value = FormatNumber(Trim(GRNmaster.Rows(0)("TMPAMT")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        txtBillAmount.Value = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUN_AMOUNT")) Then
                        LBLamount.Text = FormatNumber(Trim(GRNmaster.Rows(0)("PUN_AMOUNT")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        LBLamount.Text = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUN_TAX")) Then
                        LBLtax.Text = FormatNumber(Trim(GRNmaster.Rows(0)("PUN_TAX")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        LBLtax.Text = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUN_CESS")) Then
                        LBLcess.Text = FormatNumber(Trim(GRNmaster.Rows(0)("PUN_CESS")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)

                        ' The cess checkbox mirrors the stored cess: checked when it is above
                        ' zero, and cleared when it is zero, negative or null.
                        If Val(GRNmaster.Rows(0)("PUN_CESS")) > 0 Then
                            chkCess.Checked = True
                        Else
                            chkCess.Checked = False
                        End If
                    Else
                        LBLcess.Text = ""
                        chkCess.Checked = False
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PUC_GSTSUPPLIER")) Then
                        ' The stored value is the literal marker "NotApplicableInEditMode"
                        ' followed by the supplier GST flag from the record. When that flag is
                        ' null, the letter N is appended instead.
                        hidSupplierGSTtin.Value = "NotApplicableInEditMode" + Trim(GRNmaster.Rows(0)("PUC_GSTSUPPLIER"))
                    Else
                        hidSupplierGSTtin.Value = "NotApplicableInEditModeN"
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("PDC_IGSTBILL")) Then
                        ' For an inter-state bill the single IGST amount is shown in the CGST
                        ' label and SGST is forced to 0.00. Otherwise the CGST and SGST amounts
                        ' are shown separately. When PDC_IGSTBILL is null, neither label nor the
                        ' checkbox is touched here.
                        If GRNmaster.Rows(0)("PDC_IGSTBILL").ToString = "Y" Then
                            chkGstInterState.Checked = True
                            If Not IsDBNull(GRNmaster.Rows(0)("PUN_IGSTAMT")) Then

                                LBLvalueCGST.Text = FormatNumber(Trim(GRNmaster.Rows(0)("PUN_IGSTAMT")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueCGST.Text = "0.00"
                            End If
                            LBLvalueSGST.Text = "0.00"

                        Else
                            chkGstInterState.Checked = False
                            If Not IsDBNull(GRNmaster.Rows(0)("PUN_CGSTAMT")) Then


                                LBLvalueCGST.Text = FormatNumber(Trim(GRNmaster.Rows(0)("PUN_CGSTAMT")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueCGST.Text = "0.00"

                            End If
                            If Not IsDBNull(GRNmaster.Rows(0)("PUN_SGSTAMT")) Then

                                LBLvalueSGST.Text = FormatNumber(Trim(GRNmaster.Rows(0)("PUN_SGSTAMT")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                LBLvalueSGST.Text = "0.00"

                            End If
                        End If
                    End If

                    If Not IsDBNull(GRNmaster.Rows(0)("PUN_OTHRAMT")) Then
                        LBLotherAmt.Text = FormatNumber(Trim(GRNmaster.Rows(0)("PUN_OTHRAMT")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        LBLotherAmt.Text = ""
                    End If

                    If Not IsDBNull(GRNmaster.Rows(0)("PUN_AMOUNT")) Then
                        ' The grand total is net amount + tax + cess + other charges, each null
                        ' treated as 0. For example, 1000 + 120 + 0 + 30 gives 1150.
                        LBLtotal.Text = FormatNumber(CDec(If(IsDBNull(GRNmaster.Rows(0)("PUN_AMOUNT")) = True, 0, Decimal.Parse(Trim(GRNmaster.Rows(0)("PUN_AMOUNT"))))) + CDec(If(IsDBNull(GRNmaster.Rows(0)("PUN_TAX")) = True, 0, Decimal.Parse(Trim(GRNmaster.Rows(0)("PUN_TAX"))))) + CDec(If(IsDBNull(GRNmaster.Rows(0)("PUN_CESS")) = True, 0, Decimal.Parse(Trim(GRNmaster.Rows(0)("PUN_CESS"))))) + CDec(If(IsDBNull(GRNmaster.Rows(0)("PUN_OTHRAMT")) = True, 0, Decimal.Parse(Trim(GRNmaster.Rows(0)("PUN_OTHRAMT"))))), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                        ' The cash discount is then taken off the formatted total. Continuing the
                        ' example, 1150 − 50 gives 1100. Val can read LBLtotal.Text only because
                        ' digit grouping was turned off in the line above.
                        LBLtotal.Text = FormatNumber(Val(LBLtotal.Text) - If(IsDBNull(GRNmaster.Rows(0)("pun_cashdiscount")) = True, 0, Decimal.Parse(Trim(GRNmaster.Rows(0)("pun_cashdiscount")))), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)

                    Else
                        LBLtotal.Text = ""
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("pun_cashdisper")) Then
                        ' The cash-discount percentage always uses 2 decimals, unlike the amounts,
                        ' which use hidTotalDecimal. A null percentage shows as 0.00 rather than
                        ' blank.
                        txtCashDicountPer.Value = FormatNumber(Trim(GRNmaster.Rows(0)("pun_cashdisper")), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        txtCashDicountPer.Value = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    If Not IsDBNull(GRNmaster.Rows(0)("pun_cashdiscount")) Then
                        txtCashDicountAmount.Value = FormatNumber(Trim(GRNmaster.Rows(0)("pun_cashdiscount")), hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        txtCashDicountAmount.Value = ""
                    End If
                    ' The approval flag defaults to "N". Only "Y" enables the issued-stock check
                    ' in the batch loop near the end of the method.
                    If Not IsDBNull(GRNmaster.Rows(0)("puc_approval")) Then
                        hdnGRNapproved.Value = Trim(GRNmaster.Rows(0)("puc_approval")).ToString
                    Else
                        hdnGRNapproved.Value = "N"
                    End If

                    ' The same variable now holds the detail rows. From here on every GRNmaster
                    ' reference, including the Compute calls in the PO branch, reads detail lines,
                    ' not the header.
                    GRNmaster = New DataTable
                    GRNmaster = mPharmacyStoreBLL.GetSavedGRNdetailInfo(pucslno)

                    If GRNmaster.Rows.Count > 0 Then
                        ' Offer (free) lines are also copied into their own repeater. They still
                        ' go through the main loop below, where they become batches with offeritem
                        ' set and their tax forced to zero.
                        If GRNmaster.Select("[PDC_OFFERITEM]='Y'").Count = 0 Then
                            divrepeater.InnerText = "  No Offer Items Found"
                        Else
                            Dim DT As DataTable
                            DT = GRNmaster.Select("[PDC_OFFERITEM]='Y'").CopyToDataTable
                            If DT.Rows.Count > 0 Then

                                rptofferitems.DataSource = DT
                                rptofferitems.DataBind()


                            End If

                        End If
                        ' GrnitemRow is the item being built, and BatchList collects its batches.
                        ' Both are handed over to GRNitemList when the next item starts, or on the
                        ' last row.
                        Dim GrnitemRow As New GrnItems
                        Dim BL As New BatchListWithOtherCharges
                        Dim GRNitemList As New List(Of GrnItems)
                        Dim BatchList As New List(Of BatchListWithOtherCharges)
                        Dim ItemOtherChargeList As New List(Of ItemWiseOtherCharges)

                        ' The pre* variables remember the key of the previous row. A change in
                        ' item code, PUC_SLNO or PDC_TYPE starts a new item. Detail rows must
                        ' therefore arrive with the batches of one item next to each other;
                        ' otherwise the same item is shown twice.
                        Dim itemSlno As String = ""
                        Dim preitemSlno As String = ""
                        Dim itcode As String = ""
                        Dim preitemCode As String = ""

                        Dim pddDT As New Date
                        Dim preitemtypename As String = ""
                        Dim itemtypename As String = ""
                        Dim pdcslno As String = ""
                        Dim preitemPDCslno As String = ""

                        ' GRNcount numbers items from 1 in display order. batchcount numbers
                        ' batches within the current item. The item flag records whether an item
                        ' is already open and waiting to be stored.
                        Dim GRNcount As Integer = 0
                        Dim batchcount As Integer = 0
                        Dim item As Boolean = False

                        Dim newbatch As Boolean = False
                        Dim taxamount As Double = 0
                        Dim BatchTotalamount As Double = 0
                        ' Each detail row becomes exactly one batch. Only rows whose key differs
                        ' from the previous row also open a new item.
                        For grncnt = 0 To GRNmaster.Rows.Count - 1

                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PUC_SLNO")) Then
                                itemSlno = GRNmaster.Rows(grncnt)("PUC_SLNO")
                            Else
                                itemSlno = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("IT_CODE")) Then
                                itcode = GRNmaster.Rows(grncnt)("IT_CODE")
                            Else
                                itcode = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDD_DOCDT")) Then

                                pddDT = GRNmaster.Rows(grncnt)("PDD_DOCDT")
                            Else
                                ' Assigning Nothing to a Date gives its default value, not a null.
                                pddDT = Nothing
                            End If

                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDC_TYPE")) Then

                                itemtypename = GRNmaster.Rows(grncnt)("PDC_TYPE")
                            Else
                                itemtypename = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_SLNO")) Then

                                pdcslno = GRNmaster.Rows(grncnt)("ITC_SLNO")
                            Else
                                pdcslno = ""
                            End If
                            ' This is the item-break test. On the first row every pre* value is
                            ' empty, so any row with a non-empty code, serial or type opens the
                            ' first item.
                            If preitemCode <> itcode Or preitemSlno <> itemSlno Or preitemtypename <> itemtypename Then
                                preitemSlno = itemSlno
                                preitemCode = itcode
                                preitemtypename = itemtypename
                                preitemPDCslno = pdcslno
                                ' The running tax and total are reset only when the new item code
                                ' is non-empty. After a row with no item code, the sums carry on
                                ' from the previous item.
                                If preitemCode <> "" Then
                                    taxamount = 0
                                    BatchTotalamount = 0
                                End If
                                ' Before the new item is started, the open item receives its
                                ' collected batches and is stored. BatchList and batchcount are
                                ' then reset so batch numbering restarts at 1.
                                If item = True Then
                                    GrnitemRow.BatchList = BatchList
                                    BatchList = New List(Of BatchListWithOtherCharges)
                                    GRNitemList.Add(GrnitemRow)
                                    GrnitemRow = New GrnItems
                                    batchcount = 0
                                End If
                                GRNcount = GRNcount + 1
                                item = True
                                GrnitemRow.Slno = GRNcount
                                GrnitemRow.DocNo = ""
                                ' The document number and the number shown to the user are filled
                                ' only for temp-GRN ("G") and PO ("P") lines, and only when GR_NO
                                ' or PO_NO is present. Direct ("D") lines keep DocNo empty. Other
                                ' type codes leave TypeName unset.
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDC_TYPE")) Then
                                    GrnitemRow.TypeCode = GRNmaster.Rows(grncnt)("PDC_TYPE")
                                    Select Case Trim(GRNmaster.Rows(grncnt)("PDC_TYPE"))
                                        Case "G"
                                            GrnitemRow.TypeName = "TEMP GRN"
                                            If Not IsDBNull(GRNmaster.Rows(grncnt)("GR_NO")) Then
                                                GrnitemRow.DocNo = Trim(GRNmaster.Rows(grncnt)("PDC_DOCNO"))
                                                GrnitemRow.DocShowNo = Trim(GRNmaster.Rows(grncnt)("GR_NO"))
                                            End If
                                        Case "P"
                                            GrnitemRow.TypeName = "PO"
                                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PO_NO")) Then
                                                GrnitemRow.DocNo = Trim(GRNmaster.Rows(grncnt)("PDC_DOCNO"))
                                                GrnitemRow.DocShowNo = Trim(GRNmaster.Rows(grncnt)("PO_NO"))
                                            End If
                                        Case "D"
                                            GrnitemRow.TypeName = "Direct"
                                    End Select
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDD_DOCDT")) Then
                                    GrnitemRow.DocDt = _genFun.GetDateString(GRNmaster.Rows(grncnt)("PDD_DOCDT"), "dd/MM/yyyy")
                                Else
                                    GrnitemRow.DocDt = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_DESC")) Then
                                    GrnitemRow.ItemName = Trim(GRNmaster.Rows(grncnt)("ITC_DESC"))
                                Else
                                    GrnitemRow.ItemName = ""
                                End If
                                ' A null pack or strip size defaults to 1. These sizes later
                                ' multiply quantities into base units, where 1 leaves the quantity
                                ' unchanged.
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("ITN_PACK")) Then
                                    GrnitemRow.PackQty = GRNmaster.Rows(grncnt)("ITN_PACK")
                                Else
                                    GrnitemRow.PackQty = 1
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("ITN_STRIP")) Then
                                    GrnitemRow.StripQty = GRNmaster.Rows(grncnt)("ITN_STRIP")
                                Else
                                    GrnitemRow.StripQty = 1
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PURTYPE")) Then
                                    GrnitemRow.PurRateFor = Trim(GRNmaster.Rows(grncnt)("PURTYPE"))
                                Else
                                    GrnitemRow.PurRateFor = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("MRPTYPE")) Then
                                    GrnitemRow.MrpRateFor = Trim(GRNmaster.Rows(grncnt)("MRPTYPE"))
                                Else
                                    GrnitemRow.MrpRateFor = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("IT_CODE")) Then
                                    GrnitemRow.ItemCode = Trim(GRNmaster.Rows(grncnt)("IT_CODE"))
                                    GrnitemRow.PreItemCode = Trim(GRNmaster.Rows(grncnt)("IT_CODE"))
                                    ' Each item group adds its code once, followed by ", ", so two
                                    ' items give a list such as "A1, B2, ". Both branches give the
                                    ' same text; the list always ends with a separator.
                                    If Len(hdnSavedItems.Value) > 0 Then
                                        hdnSavedItems.Value = hdnSavedItems.Value & GrnitemRow.ItemCode & ", "
                                    Else
                                        hdnSavedItems.Value = GrnitemRow.ItemCode & ", "
                                    End If
                                Else
                                    GrnitemRow.ItemCode = ""
                                End If

                                If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_ALIAS")) Then
                                    GrnitemRow.ItemAlias = Trim(GRNmaster.Rows(grncnt)("ITC_ALIAS"))
                                Else
                                    GrnitemRow.ItemAlias = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_RATE")) Then
                                    GrnitemRow.Prate = Trim(GRNmaster.Rows(grncnt)("PDN_RATE"))
                                Else
                                    GrnitemRow.Prate = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("ITN_MRP")) Then
                                    GrnitemRow.MRP = Trim(GRNmaster.Rows(grncnt)("ITN_MRP"))
                                Else
                                    GrnitemRow.MRP = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("ITN_ORIGINALMRP")) Then
                                    GrnitemRow.OrgMRP = Trim(GRNmaster.Rows(grncnt)("ITN_ORIGINALMRP"))
                                Else
                                    GrnitemRow.OrgMRP = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("MCC_BATCHRQD")) Then
                                    GrnitemRow.BatchRequired = Trim(GRNmaster.Rows(grncnt)("MCC_BATCHRQD"))
                                Else
                                    GrnitemRow.BatchRequired = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("TX_CODE")) Then
                                    GrnitemRow.TaxTypeCode = Trim(GRNmaster.Rows(grncnt)("TX_CODE"))
                                Else
                                    GrnitemRow.TaxTypeCode = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("TXN_PURPER")) Then
                                    GrnitemRow.PurTaxPer = Trim(GRNmaster.Rows(grncnt)("TXN_PURPER"))
                                Else
                                    GrnitemRow.PurTaxPer = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("TXN_SALPER")) Then
                                    GrnitemRow.SaleTaxPer = Trim(GRNmaster.Rows(grncnt)("TXN_SALPER"))
                                Else
                                    GrnitemRow.SaleTaxPer = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("TXN_MRPPER")) Then
                                    GrnitemRow.MrpTaxPer = Trim(GRNmaster.Rows(grncnt)("TXN_MRPPER"))
                                Else
                                    GrnitemRow.MrpTaxPer = ""
                                End If

                                If Not IsDBNull(GRNmaster.Rows(grncnt)("TXC_DESC")) Then
                                    GrnitemRow.TaxTypeName = Trim(GRNmaster.Rows(grncnt)("TXC_DESC"))
                                Else
                                    GrnitemRow.TaxTypeName = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("TXC_ALIAS")) Then
                                    GrnitemRow.TAlias = Trim(GRNmaster.Rows(grncnt)("TXC_ALIAS"))
                                Else
                                    GrnitemRow.TAlias = ""
                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("TXC_FREEQTYTAX")) Then
                                    GrnitemRow.TaxRequired = Trim(GRNmaster.Rows(grncnt)("TXC_FREEQTYTAX"))
                                Else
                                    GrnitemRow.TaxRequired = ""
                                End If
                                ' Going through ToString turns a null cess percent into an empty
                                ' string, which Val reads as 0. The same pattern is used for the
                                ' batch cess values below.
                                GrnitemRow.MCN_CESSPER = Val(GRNmaster.Rows(grncnt)("MCN_CESSPER").ToString)


                                If Not IsDBNull(GRNmaster.Rows(grncnt)("UNC_ALIAS")) Then
                                    GrnitemRow.ItemUnit = Trim(GRNmaster.Rows(grncnt)("UNC_ALIAS"))
                                Else
                                    GrnitemRow.ItemUnit = ""
                                End If

                                ' A loaded item starts as saved, unedited and not removed. This
                                ' lets it be told apart from items added on the page afterwards.
                                GrnitemRow.IsSaved = True
                                GrnitemRow.IsEdited = False
                                GrnitemRow.IsRemoved = False
                            End If
                            'code for  other charges start 
                            Dim itemcharges As New List(Of ItemWiseOtherCharges)
                            Dim itemOtherChargeamt As Double = 0

                            ' Per-batch charges are fetched only when the item code, PUC_SLNO,
                            ' type code and ITC_SLNO are all non-empty. Otherwise the batch gets
                            ' an empty charge list and a charge total of 0.
                            If Len(GrnitemRow.ItemCode) > 0 AndAlso Len(itemSlno) > 0 AndAlso Len(GrnitemRow.TypeCode) > 0 AndAlso Len(pdcslno) > 0 Then
                                Dim itemWiseOtherCharges As New DataTable
                                itemWiseOtherCharges = mPharmacyStoreBLL.GetBatchWiseOtherCharges(itemSlno, pdcslno, GrnitemRow.ItemCode, GrnitemRow.TypeCode)

                                If itemWiseOtherCharges.Rows.Count > 0 Then
                                    Dim itemchargeCount As Integer = 0

                                    ' Each charge row becomes an ItemWiseOtherCharges numbered
                                    ' from 1 within the batch. Its amount is added through Val, so
                                    ' charges of 10 and 5.5 give itemOtherChargeamt 15.5, which
                                    ' later enters the batch value.
                                    For Each drCharges As DataRow In itemWiseOtherCharges.Rows
                                        Dim ItemOtherCharges As New ItemWiseOtherCharges
                                        itemchargeCount = itemchargeCount + 1
                                        ItemOtherCharges.ChargesCode = drCharges("CH_CODE")
                                        ItemOtherCharges.ChargesName = drCharges("CHC_DESC")
                                        ItemOtherCharges.ChargesAlias = drCharges("CHC_ALIAS")
                                        ItemOtherCharges.Slno = itemchargeCount
                                        ItemOtherCharges.Amount = drCharges("PUN_AMOUNT")
                                        itemOtherChargeamt += Val(ItemOtherCharges.Amount)

                                        itemcharges.Add(ItemOtherCharges)
                                    Next
                                End If
                            End If
                            ' Batch numbering restarts after each item change (batchcount is reset
                            ' above), so an item with three batches numbers them 1, 2, 3.
                            batchcount = batchcount + 1

                            BL = New BatchListWithOtherCharges

                            BL.Slno = batchcount
                            Dim tmpqty As Double = 0
                            Dim tmprate As Double = 0
                            Dim tmpTaxamt As Double = 0
                            Dim tmpdisAmt As Double = 0
                            Dim tmpCessamt As Double = 0
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_BATCHNO")) Then
                                BL.BatchNo = Trim(GRNmaster.Rows(grncnt)("ITC_BATCHNO"))

                                ' Each batch that has a number adds an "itemcode-batchno, " entry,
                                ' such as "A1-B001, ". This happens before the batch number may be
                                ' blanked further down for items that need no batch, so those
                                ' batches are still listed here.
                                If Len(hdnSavedBatches.Value) > 0 Then
                                    hdnSavedBatches.Value = hdnSavedBatches.Value & GrnitemRow.ItemCode + "-" + BL.BatchNo + ", "
                                Else
                                    hdnSavedBatches.Value = GrnitemRow.ItemCode + "-" + BL.BatchNo + ", "
                                End If
                            Else
                                BL.BatchNo = ""

                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDC_OFFERITEM")) Then
                                If Trim(GRNmaster.Rows(grncnt)("PDC_OFFERITEM")) = "Y" Then
                                    BL.offeritem = True
                                Else
                                    BL.offeritem = False
                                End If
                            Else
                                BL.offeritem = False
                            End If

                            ' A null MCC_BATCHRQD clears the batch number as well as the flag. The
                            ' list entry above has already been written by then.
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("MCC_BATCHRQD")) Then
                                BL.BatchRequired = Trim(GRNmaster.Rows(grncnt)("MCC_BATCHRQD"))

                            Else
                                BL.BatchRequired = ""
                                BL.BatchNo = ""

                            End If
                            ' The expiry is kept only when the batch-required flag is present. The
                            ' check further down also blanks it when that flag is "N".
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITD_EXPDATE")) Then
                                BL.ExpDate = _genFun.GetDateString(Trim(GRNmaster.Rows(grncnt)("ITD_EXPDATE")), "dd/MM/yyyy")
                                If IsDBNull(GRNmaster.Rows(grncnt)("MCC_BATCHRQD")) Then

                                    BL.ExpDate = ""
                                End If

                            Else
                                BL.ExpDate = ""

                            End If

                            ' Items that need no batch carry neither batch number nor expiry,
                            ' whatever the detail row holds.
                            If BL.BatchRequired = "N" Then
                                BL.ExpDate = ""
                                BL.BatchNo = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_SLNO")) Then
                                BL.ItcSlno = Trim(GRNmaster.Rows(grncnt)("ITC_SLNO"))
                            Else
                                BL.ItcSlno = ""

                            End If

                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_FLAG")) Then
                                BL.ItcFlag = Trim(GRNmaster.Rows(grncnt)("ITC_FLAG"))

                            Else
                                BL.ItcFlag = ""

                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_FLAG")) Then
                                BL.ItcFlag = Trim(GRNmaster.Rows(grncnt)("ITC_FLAG"))
                            Else
                                BL.ItcFlag = ""

                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDC_TYPE")) Then
                                BL.PdcType = Trim(GRNmaster.Rows(grncnt)("PDC_TYPE"))
                            Else
                                BL.PdcType = ""

                            End If

                            ' The batch cess is read twice: once for display, and once into
                            ' tmpCessamt for the value calculation. tmpCessamt is zeroed further
                            ' down when the cess percent is 0.
                            BL.BatchCess = (Val(GRNmaster.Rows(grncnt)("PUN_CESS").ToString))
                            tmpCessamt = Val(GRNmaster.Rows(grncnt)("PUN_CESS").ToString)
                            BL.MCN_CESSPER = Val(GRNmaster.Rows(grncnt)("MCN_CESSPER").ToString)

                            ' The branch sets the PO-side quantities, which give how much may
                            ' still be received against the source document. Temp-GRN and PO lines
                            ' look up their source document; direct lines get zeros and "N" units.
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDC_TYPE")) Then
                                GrnitemRow.TypeCode = GRNmaster.Rows(grncnt)("PDC_TYPE")
                                Select Case Trim(GRNmaster.Rows(grncnt)("PDC_TYPE"))
                                    Case "G"
                                        Dim DtTmpGrnBal As DataTable
                                        ' The temp GRN's detail is fetched with mode "S", and only
                                        ' its line whose IT_CODE and ITC_SLNO match this row's
                                        ' item and pdc_docslno is used. When no line matches, the
                                        ' PO fields of the batch stay unset.
                                        DtTmpGrnBal = mPharmacyStoreBLL.GetDetailedTMPgrn(Trim(GRNmaster.Rows(grncnt)("PDC_DOCNO")), "S")
                                        If DtTmpGrnBal.Rows.Count > 0 Then
                                            If DtTmpGrnBal.Select("[IT_CODE]='" & Trim(GRNmaster.Rows(grncnt)("IT_CODE")) & "' and [ITC_SLNO]='" & Trim(GRNmaster.Rows(grncnt)("pdc_docslno")) & "'").Count > 0 Then
                                                Dim dtgrnPo As DataTable
                                                dtgrnPo = DtTmpGrnBal.Select("[IT_CODE]='" & Trim(GRNmaster.Rows(grncnt)("IT_CODE")) & "' and [ITC_SLNO]='" & Trim(GRNmaster.Rows(grncnt)("pdc_docslno")) & "'").CopyToDataTable

                                                If Not IsDBNull(dtgrnPo.Rows(0)("ITC_PURTYPE")) Then
                                                    BL.PoQtyUnit = Trim(dtgrnPo.Rows(0)("ITC_PURTYPE"))
                                                Else
                                                    BL.PoQtyUnit = ""
                                                End If
                                                If Not IsDBNull(dtgrnPo.Rows(0)("ITC_FRETYPE")) Then
                                                    BL.PoFreeQtyUnit = Trim(dtgrnPo.Rows(0)("ITC_FRETYPE"))
                                                Else
                                                    BL.PoFreeQtyUnit = ""
                                                End If
                                                If Not IsDBNull(dtgrnPo.Rows(0)("grn_actqty")) Then
                                                    BL.ActualQty = Trim(dtgrnPo.Rows(0)("grn_actqty"))
                                                Else
                                                    BL.ActualQty = 0
                                                End If
                                                If Not IsDBNull(dtgrnPo.Rows(0)("grn_actfree")) Then
                                                    BL.ActualFreeQty = Trim(dtgrnPo.Rows(0)("grn_actfree"))
                                                Else
                                                    BL.ActualFreeQty = ""
                                                End If
                                                Dim actqty As Integer = 0
                                                If Not IsDBNull(dtgrnPo.Rows(0)("grn_actqty")) Then
                                                    actqty = Trim(dtgrnPo.Rows(0)("grn_actqty"))
                                                End If
                                                Dim markqty As Integer = 0
                                                If Not IsDBNull(dtgrnPo.Rows(0)("grn_mrkqty")) Then
                                                    markqty = Trim(dtgrnPo.Rows(0)("grn_mrkqty"))
                                                End If
                                                Dim rqty As Integer = 0
                                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_QTY")) Then
                                                    rqty = GRNmaster.Rows(grncnt)("PDN_QTY")
                                                End If
                                                ' The allowed quantity is actual − already marked +
                                                ' this row's received quantity, which adds back what
                                                ' this GRN itself consumed. For example, actual 100,
                                                ' marked 60 and received 20 give PoQty 60.
                                                tmpqty = actqty - markqty + rqty
                                                BL.PoQty = tmpqty
                                                Dim actfreeqty As Integer = 0
                                                If Not IsDBNull(dtgrnPo.Rows(0)("grn_actfree")) Then
                                                    actfreeqty = Trim(dtgrnPo.Rows(0)("grn_actfree"))
                                                End If
                                                Dim markfreeqty As Integer = 0
                                                If Not IsDBNull(dtgrnPo.Rows(0)("grn_mrkfree")) Then
                                                    markfreeqty = Trim(dtgrnPo.Rows(0)("grn_mrkfree"))
                                                End If
                                                Dim rfreeqty As Integer = 0
                                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_FREE")) Then
                                                    rfreeqty = GRNmaster.Rows(grncnt)("PDN_FREE")
                                                End If
                                                ' Free quantity uses the same rule. For example,
                                                ' actual free 10, marked free 4 and received free 2
                                                ' give PoFreeQty 8.
                                                BL.PoFreeQty = (actfreeqty - markfreeqty + rfreeqty)
                                            Else
                                            End If
                                        Else
                                        End If

                                    Case "P"
                                        Dim dtPoBal As New DataTable
                                        If Not IsDBNull(GRNmaster.Rows(grncnt)("PDC_DOCNO")) Then
                                            ' When PDC_DOCNO is null, dtPoBal stays an empty
                                            ' table, and the balance block below is skipped. Only
                                            ' the lookup line for this item is read; when none
                                            ' matches, the block below is skipped as well.
                                            dtPoBal = mPharmacyStoreBLL.GetSelectPOdetails(Trim(GRNmaster.Rows(grncnt)("PDC_DOCNO")), "S")
                                            Dim drItemLines As DataRow() = dtPoBal.Select("[IT_CODE]='" & GrnitemRow.ItemCode & "'")
                                            If drItemLines.Count > 0 Then
                                                dtPoBal = drItemLines.CopyToDataTable
                                            Else
                                                dtPoBal.Clear()
                                            End If
                                        End If

                                        ' Only the first matching PO line for the item is read.
                                        ' Null units default to "N" here, while the temp-GRN
                                        ' branch defaults them to an empty string.
                                        If dtPoBal.Rows.Count > 0 Then

                                            If Not IsDBNull(dtPoBal.Rows(0)("ITC_PURTYPE")) Then
                                                BL.PoQtyUnit = Trim(dtPoBal.Rows(0)("ITC_PURTYPE"))
                                            Else
                                                BL.PoQtyUnit = "N"
                                            End If
                                            If Not IsDBNull(dtPoBal.Rows(0)("PDN_QTY")) Then
                                                BL.ActualQty = Trim(dtPoBal.Rows(0)("PDN_QTY"))
                                            Else
                                                BL.ActualQty = 0
                                            End If
                                            Dim GrnAlreadyGenerated As Object
                                            ' Adds up the received quantity of every detail row in
                                            ' this GRN with the same PO and item, across all its
                                            ' batches. Compute returns DBNull when no row matches,
                                            ' which is replaced by 0.
                                            GrnAlreadyGenerated = GRNmaster.Compute("SUM(PDN_QTY)", "PDC_DOCNO='" & Trim(dtPoBal.Rows(0)("POC_SLNO")) & "' AND IT_CODE='" & Trim(dtPoBal.Rows(0)("IT_CODE")) & "'")
                                            If IsDBNull(GrnAlreadyGenerated) Then
                                                GrnAlreadyGenerated = 0
                                            End If
                                            If Not IsDBNull(dtPoBal.Rows(0)("bal_QTY")) Then
                                                tmpqty = dtPoBal.Rows(0)("bal_QTY")
                                                ' The PO balance excludes what this GRN already
                                                ' took, so it is added back. For example, a balance
                                                ' of 30 plus 20 already received here gives PoQty
                                                ' 50.
                                                BL.PoQty = tmpqty + GrnAlreadyGenerated

                                            Else
                                                BL.PoQty = 0 + GrnAlreadyGenerated
                                            End If
                                            If Not IsDBNull(dtPoBal.Rows(0)("ITC_FRETYPE")) Then
                                                BL.PoFreeQtyUnit = Trim(dtPoBal.Rows(0)("ITC_FRETYPE"))
                                            Else
                                                BL.PoFreeQtyUnit = "N"
                                            End If
                                            If Not IsDBNull(dtPoBal.Rows(0)("PDN_FREE")) Then
                                                BL.ActualFreeQty = Trim(dtPoBal.Rows(0)("PDN_FREE"))
                                            Else
                                                BL.ActualFreeQty = 0
                                            End If
                                            Dim GrnfreeAlreadyGenerated As Object
                                            GrnfreeAlreadyGenerated = GRNmaster.Compute("SUM(PDN_FREE)", "PDC_DOCNO='" & Trim(dtPoBal.Rows(0)("POC_SLNO")) & "' AND IT_CODE='" & Trim(dtPoBal.Rows(0)("IT_CODE")) & "'")
                                            If IsDBNull(GrnfreeAlreadyGenerated) Then
                                                GrnfreeAlreadyGenerated = 0
                                            End If
                                            If Not IsDBNull(dtPoBal.Rows(0)("bal_FREE")) Then

                                                ' Free quantity follows the same rule: the remaining
                                                ' free balance plus the free quantity this GRN
                                                ' already took against the same PO and item.
                                                BL.PoFreeQty = Trim(dtPoBal.Rows(0)("bal_FREE")) + GrnfreeAlreadyGenerated
                                            Else

                                                BL.PoFreeQty = 0 + GrnfreeAlreadyGenerated
                                            End If

                                        Else
                                        End If
                                        ' Any PO-type line marks the whole GRN as PO-sourced.
                                        ' Together with the BlockAdd request value, this locks the
                                        ' new-item inputs at the end of the method.
                                        hidFromPO.Value = "Y"
                                    Case "D"
                                        BL.PoQtyUnit = "N"
                                        BL.ActualQty = 0
                                        BL.PoQty = 0
                                        BL.PoFreeQtyUnit = "N"
                                        BL.ActualFreeQty = 0
                                        BL.PoFreeQty = 0

                                End Select
                            End If


                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_PURTYPE")) Then
                                BL.QtyUnit = Trim(GRNmaster.Rows(grncnt)("ITC_PURTYPE"))
                            Else
                                BL.QtyUnit = ""
                            End If
                            ' tmpqty is overwritten here with this row's received quantity. If
                            ' PDN_QTY is null, tmpqty is set to 0, and that value feeds
                            ' CalculatedValue.
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_QTY")) Then
                                BL.Qty = Trim(GRNmaster.Rows(grncnt)("PDN_QTY"))
                                tmpqty = GRNmaster.Rows(grncnt)("PDN_QTY")
                            Else
                                BL.Qty = ""
                                tmpqty = 0
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_FRETYPE")) Then
                                BL.FreeQtyUnit = Trim(GRNmaster.Rows(grncnt)("ITC_FRETYPE"))
                            Else
                                BL.FreeQtyUnit = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_FREE")) Then
                                BL.FreeQty = Trim(GRNmaster.Rows(grncnt)("PDN_FREE"))

                            Else
                                BL.FreeQty = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_RATE")) Then
                                BL.Rate = Trim(GRNmaster.Rows(grncnt)("PDN_RATE"))
                                ' tmprate is set only when the rate is present. A null rate leaves
                                ' it at 0, so the batch value below drops the quantity × rate
                                ' part.
                                tmprate = GRNmaster.Rows(grncnt)("PDN_RATE")
                            Else
                                BL.Rate = ""
                            End If


                            ' Offer lines are free, so their tax is forced to 0. For these lines
                            ' the batch value and the item's tax sum ignore any stored tax amount.
                            If BL.offeritem = False Then

                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_TAXAMT")) Then
                                    BL.TaxAmt = Trim(GRNmaster.Rows(grncnt)("PDN_TAXAMT"))
                                    tmpTaxamt = GRNmaster.Rows(grncnt)("PDN_TAXAMT")
                                Else
                                    BL.TaxAmt = ""
                                End If
                            Else

                                tmpTaxamt = 0
                                BL.TaxAmt = 0

                            End If

                            ' For inter-state bills the IGST amount and percent go into the CGST
                            ' fields, mirroring the header labels. SGST is still read from its own
                            ' columns below.
                            If chkGstInterState.Checked = True Then

                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_IGSTAMT")) Then
                                    ' Amounts here are formatted with the leading-digit option
                                    ' off. A value below 1, such as 0.5 at two places, therefore
                                    ' shows as .50.
                                    BL.CGSTrate = FormatNumber(Val(GRNmaster.Rows(grncnt)("PDN_IGSTAMT")), CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False).ToString()
                                Else
                                    BL.CGSTrate = "0.00"

                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_IGSTPER")) Then
                                    BL.CGSTper = FormatNumber(Val(GRNmaster.Rows(grncnt)("PDN_IGSTPER")), CInt(2), TriState.UseDefault, TriState.UseDefault, TriState.False).ToString()
                                Else
                                    BL.CGSTper = "0.00"

                                End If
                            Else
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_CGSTAMT")) Then
                                    BL.CGSTrate = FormatNumber(Val(GRNmaster.Rows(grncnt)("PDN_CGSTAMT")), CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False).ToString()
                                Else
                                    BL.CGSTrate = "0.00"

                                End If
                                If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_CGSTPER")) Then
                                    BL.CGSTper = FormatNumber(Val(GRNmaster.Rows(grncnt)("PDN_CGSTPER")), CInt(2), TriState.UseDefault, TriState.UseDefault, TriState.False).ToString()
                                Else
                                    BL.CGSTper = "0.00"

                                End If

                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_SGSTAMT")) Then
                                BL.SGSTrate = FormatNumber(Val(GRNmaster.Rows(grncnt)("PDN_SGSTAMT")), CInt(Val(hidTotalDecimal.Value)), TriState.False, TriState.False, TriState.False).ToString()
                            Else
                                BL.SGSTrate = "0.00"

                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("PDN_SGSTPER")) Then
                                BL.SGSTper = FormatNumber(Val(GRNmaster.Rows(grncnt)("PDN_SGSTPER")), CInt(2), TriState.UseDefault, TriState.UseDefault, TriState.False).ToString()
                            Else
                                BL.SGSTper = "0.00"

                            End If

                            If Not IsDBNull(GRNmaster.Rows(grncnt)("TXN_PURPER")) Then
                                BL.PurTaxPer = Trim(GRNmaster.Rows(grncnt)("TXN_PURPER"))
                            Else
                                BL.PurTaxPer = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("TXN_SALPER")) Then
                                BL.SaleTaxPer = Trim(GRNmaster.Rows(grncnt)("TXN_SALPER"))
                            Else
                                BL.SaleTaxPer = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("TXN_MRPPER")) Then
                                BL.MrpTaxPer = Trim(GRNmaster.Rows(grncnt)("TXN_MRPPER"))
                            Else
                                BL.MrpTaxPer = ""
                            End If
                            Dim TaxPer As Double = 0

                            ' The total tax percent is the MRP-based percent when it is positive,
                            ' and otherwise the purchase percent.
                            If Val(BL.MrpTaxPer) > 0 Then
                                TaxPer = Val(BL.MrpTaxPer)
                            Else
                                TaxPer = Val(BL.PurTaxPer)
                            End If

                            ' The split ratio is the component percent over the total tax percent
                            ' × 100. For example, CGST 6 over 12 gives 50. A zero TaxPer gives
                            ' ratios of 0. The item keeps the ratio of its last batch.
                            If TaxPer <> 0 Then
                                BL.CGSTratio = (Val(BL.CGSTper) / TaxPer * 100)
                                BL.SGSTratio = (Val(BL.SGSTper) / TaxPer * 100)
                            Else
                                BL.CGSTratio = 0
                                BL.SGSTratio = 0
                            End If
                            GrnitemRow.CGSTRatio = BL.CGSTratio
                            GrnitemRow.SGSTRatio = BL.SGSTratio

                            If Not IsDBNull(GRNmaster.Rows(grncnt)("TXC_ALIAS")) Then
                                BL.TAlias = Trim(GRNmaster.Rows(grncnt)("TXC_ALIAS"))
                            Else
                                BL.TAlias = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("TXC_FREEQTYTAX")) Then
                                BL.TaxRequired = Trim(GRNmaster.Rows(grncnt)("TXC_FREEQTYTAX"))
                            Else
                                BL.TaxRequired = ""
                            End If
                            BL.AmtSaleTax = 0
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("pdn_disper")) Then
                                BL.DisPer = Trim(GRNmaster.Rows(grncnt)("pdn_disper"))
                            Else
                                BL.DisPer = ""
                            End If

                            If Not IsDBNull(GRNmaster.Rows(grncnt)("pdn_disamt")) Then
                                BL.DisAmt = Trim(GRNmaster.Rows(grncnt)("pdn_disamt"))
                                tmpdisAmt = GRNmaster.Rows(grncnt)("pdn_disamt")
                            Else
                                BL.DisAmt = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITN_ORIGINALMRP")) Then
                                BL.OrgMRP = Trim(GRNmaster.Rows(grncnt)("ITN_ORIGINALMRP"))
                            Else
                                BL.OrgMRP = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITN_MRP")) Then
                                BL.MRP = Trim(GRNmaster.Rows(grncnt)("ITN_MRP"))
                            Else
                                BL.MRP = ""
                            End If

                            If Not IsDBNull(GRNmaster.Rows(grncnt)("ITC_MRPTYPE")) Then
                                BL.MRPqtyUnit = Trim(GRNmaster.Rows(grncnt)("ITC_MRPTYPE"))
                            Else
                                BL.MRPqtyUnit = ""
                            End If
                            If Not IsDBNull(GRNmaster.Rows(grncnt)("medstockqty")) Then
                                BL.MedstockQty = Trim(GRNmaster.Rows(grncnt)("medstockqty"))
                            Else
                                BL.MedstockQty = 0
                            End If
                            BL.OtherChargesCalculated = itemOtherChargeamt

                            ' Cess enters the batch value only when the item has a non-zero cess
                            ' percent, even if a cess amount is stored.
                            If BL.MCN_CESSPER = 0 Then

                                tmpCessamt = 0
                            End If


                            ' The batch value is quantity × rate − discount + tax + batch other
                            ' charges + cess. For example, 10 × 5.5 − 5 + 6 + 2 + 0 gives 58.
                            BL.CalculatedValue = (tmpqty * tmprate) - tmpdisAmt + tmpTaxamt + CDbl(BL.OtherChargesCalculated) + tmpCessamt

                            ' The value is rounded to hidTotalDecimal places without grouping, so
                            ' Val can add it into the item total further down.
                            BL.CalculatedValue = FormatNumber(BL.CalculatedValue, CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False)

                            ' Each batch keeps its own charge list and is marked as already saved,
                            ' with quantity editing off.
                            BL.OtherChargesList = itemcharges
                            BL.IsBSaved = True
                            BL.QtyEdit = False
                            BatchList.Add(BL)

                            ' The last row stores the open item, because no later key change will
                            ' do it.
                            If grncnt = GRNmaster.Rows.Count - 1 Then
                                GrnitemRow.BatchList = BatchList
                                GRNitemList.Add(GrnitemRow)

                            End If
                            ' Tax and value sums run over the item's batches and are rewritten on
                            ' each row, so the item ends with the totals of all its batches. For
                            ' example, batches of 58 and 42 give TotalAmount 100. An empty tax
                            ' text counts as 0.
                            taxamount = taxamount + Val(BL.TaxAmt)
                            BatchTotalamount = BatchTotalamount + Val(BL.CalculatedValue)

                            GrnitemRow.TaxAmount = FormatNumber(taxamount, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            GrnitemRow.TotalAmount = FormatNumber(BatchTotalamount, hidTotalDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)

                        Next

                        rptGrnItems.DataSource = GRNitemList
                        rptGrnItems.DataBind()
                        ' If no item rows were bound, the inter-state checkbox locked earlier is
                        ' enabled again.
                        If rptGrnItems.Items.Count <= 0 Then
                            chkGstInterState.Disabled = False
                        End If
                        ' Delete buttons stay visible only when hdnHeldPucSlNo holds a number
                        ' above zero. Otherwise every loaded item's delete button is hidden.
                        If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
                            For Each rptItem As RepeaterItem In rptGrnItems.Items
                                Dim imgdelete As ImageButton = DirectCast(rptItem.FindControl("imgDelete"), ImageButton)
                                imgdelete.Style.Add("display", "none")
                            Next
                        End If
                        Dim ph As HtmlTableRow
                        Dim Itemrepeater As Repeater
                        Dim qty As Double = 0
                        Dim freeqty As Double = 0
                        Dim medStockTotal As Double
                        Dim Qtyunit As String
                        Dim freeQtyUnit As String
                        Dim medStockPack As Integer
                        Dim medStockStrip As Integer
                        ' Flags items whose stock has moved since the GRN was approved. Each batch
                        ' with a non-empty hdnmedstock is checked against the quantity it brought
                        ' in.
                        For Itemcnt = 0 To rptGrnItems.Items.Count - 1


                            Itemrepeater = rptGrnItems.Items(Itemcnt).FindControl("rptItemBatch")
                            For batchrow = 0 To Itemrepeater.Items.Count - 1
                                If DirectCast(Itemrepeater.Items(batchrow).FindControl("hdnmedstock"), HtmlInputHidden).Value <> "" Then
                                    qty = Val(DirectCast(Itemrepeater.Items(batchrow).FindControl("hidQty"), HtmlInputHidden).Value)
                                    Qtyunit = Trim(DirectCast(Itemrepeater.Items(batchrow).FindControl("hidQtyUnit"), HtmlInputHidden).Value)
                                    freeqty = Val(DirectCast(Itemrepeater.Items(batchrow).FindControl("hidFreeQty"), HtmlInputHidden).Value)
                                    freeQtyUnit = Trim(DirectCast(Itemrepeater.Items(batchrow).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value)
                                    ' Strip and pack sizes default to 1, and a zero is also turned
                                    ' into 1. This keeps the unit conversion below from giving 0.
                                    medStockStrip = 1
                                    medStockPack = 1
                                    If DirectCast(rptGrnItems.Items(Itemcnt).FindControl("hidStripQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                        medStockStrip = CInt(Val(DirectCast(rptGrnItems.Items(Itemcnt).FindControl("hidStripQty"), HtmlInputHidden).Value))
                                        If medStockStrip = 0 Then
                                            medStockStrip = 1
                                        End If
                                    End If
                                    If DirectCast(rptGrnItems.Items(Itemcnt).FindControl("hidPackQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                        medStockPack = CInt(Val(DirectCast(rptGrnItems.Items(Itemcnt).Controls(0).FindControl("hidPackQty"), HtmlInputHidden).Value))
                                        If medStockPack = 0 Then
                                            medStockPack = 1
                                        End If
                                    End If
                                    ' Quantities are converted to base units: "B" multiplies by
                                    ' strip and pack, "P" by strip only, and any other unit is
                                    ' left as is. For example, 2 in unit B with strip 10 and pack
                                    ' 3 gives 60.
                                    If Qtyunit = "B" Then
                                        qty = qty * medStockStrip * medStockPack
                                    ElseIf Qtyunit = "P" Then
                                        qty = qty * medStockStrip
                                    Else

                                    End If
                                    If freeQtyUnit = "B" Then
                                        freeqty = freeqty * medStockStrip * medStockPack
                                    ElseIf freeQtyUnit = "P" Then
                                        freeqty = freeqty * medStockStrip
                                    Else

                                    End If

                                    medStockTotal = Val(DirectCast(Itemrepeater.Items(batchrow).FindControl("hdnmedstock"), HtmlInputHidden).Value)
                                    ' For an approved GRN, a stock figure different from received
                                    ' plus free quantity marks the item as issued. The row is
                                    ' shaded, its delete image hidden and ViewState "Issued" set
                                    ' to "Y". Once set, that flag is not cleared here.
                                    If Val(DirectCast(Itemrepeater.Items(batchrow).FindControl("hdnmedstock"), HtmlInputHidden).Value) <> qty + freeqty And hdnGRNapproved.Value = "Y" Then
                                        ph = rptGrnItems.Items(Itemcnt).FindControl("lstrow")
                                        ph.Style.Add("background", "#fdcfb4")
                                        DirectCast(rptGrnItems.Items(Itemcnt).FindControl("imgDelete"), Image).Visible = False
                                        ViewState("Issued") = "Y"
                                    End If
                                End If

                            Next
                            ' Item rows are coloured by the batch-required flag: blue for "N",
                            ' black for any other value.
                            If DirectCast(rptGrnItems.Items(Itemcnt).FindControl("hidBatchRequired"), HtmlInputHidden).Value = "N" Then
                                ph = rptGrnItems.Items(Itemcnt).FindControl("lstrow")
                                ph.Style.Add("color", "blue")
                            Else
                                ph = rptGrnItems.Items(Itemcnt).FindControl("lstrow")
                                ph.Style.Add("color", "black")
                            End If
                        Next
                    Else

                        _genFun.RunScript(Me, "ShowError('Warning','No data found to display');", False)
                        Exit Sub
                    End If
                Else

                    _genFun.RunScript(Me, "ShowError('Warning','No data found to display');", False)
                    Exit Sub
                End If
                ' Page totals are refreshed only after both header and items have loaded. The
                ' early-exit paths skip this call.
                ShowUpdatedAmount()

            Else

                _genFun.RunScript(Me, "ShowError('Warning','No data found to display');", False)
                Exit Sub
            End If
            ' View ("V") and "R" edit modes call enabledisable after loading. Any other or absent
            ' mode leaves the controls as set above.
            If Len(Trim(Request.Item("editmode"))) > 0 Then
                If Trim(Request.Item("editmode")) = "V" Or Trim(Request.Item("editmode")) = "R" Then
                    enabledisable()
                End If
            End If
            ' The item-entry inputs are found in the repeater's last control. They are disabled
            ' only when the GRN has a PO-type line and BlockAdd is "Y".
            If hidFromPO.Value = "Y" And Request.Item("BlockAdd") = "Y" Then

                DirectCast(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
                DirectCast(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True
            End If
        Catch ex As Exception
            ' The log entry records the method name, the exception message and the raw request
            ' URL, and passes the exception itself along to _genFun.AddToLogFile.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Failed to load GRN');", True)
            Exit Sub
        End Try

    End Sub

End Class
