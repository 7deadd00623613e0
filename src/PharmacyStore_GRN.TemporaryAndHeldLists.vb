' Handles the goods-received-note page's checks before saving and the popups that list temporary
' and held GRNs. validateMandatoryFields checks supplier, invoice and bill amount, then rebuilds
' the total from the footer labels and cess and compares both figures at the store's net-round
' digits. LoadTemporaryGRN fills the temporary GRN list from the supplier and manufacturer codes
' in hidden fields. BTNfrmTmpGRN_Click keeps the bound list when the filter in view state and the
' row count still match, and restores its checkboxes through reassignChecks. Warnings and overlay
' changes reach the browser as script through _genFun.RunScript.
Imports Cylaza.Mediware.CAS.Domain
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.Services


Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Bound by LoadHeldGRN; reassignChecks("HOLD") reads its header and item checkboxes.
    ''' </summary>
    Protected WithEvents RptHeldGrns As Global.System.Web.UI.WebControls.Repeater
    ''' <summary>
    ''' Made visible only when LoadHeldGRN finds at least one held GRN.
    ''' </summary>
    Protected WithEvents divHeldGRN As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' Stops at the first failed check, shows one warning and focuses that field, so the order of
    ''' checks decides which message the user sees. The blank checks compare to "" exactly, so a
    ''' value of only spaces passes them.
    ''' </summary>
    Public Function validateMandatoryFields() As Boolean
        If txtSupplierName.Value = "" Then
            _genFun.RunScript(Me, "ShowError('Warning','Supplier cannot be blank');", True)
            txtSupplierName.Focus()
            Return False

        ElseIf txtInvoiceNo.Value = "" Then
            _genFun.RunScript(Me, "ShowError('Warning','Invoice# cannot be blank');", True)
            txtInvoiceNo.Focus()
            Return False

        ElseIf txtBillAmount.Value = "" Then
            _genFun.RunScript(Me, "ShowError('Warning','Bill amount cannot be blank');", True)
            txtBillAmount.Focus()
            Return False

        Else
            ' Cess comes from one of two sources. A positive rate in hidCess is taken as a percent
            ' of the tax label: tax 200 at rate 1 gives 200 * 1 * 0.01 = 2. Otherwise a positive
            ' amount in LBLcess is used as it stands; with neither, cess stays 0.
            Dim cessAmount As Double
            If Val(Trim(hidCess.Value)) > 0 Then
                cessAmount = (Val(Trim(LBLtax.Text)) * Val(Trim(hidCess.Value))) * 0.01
            ElseIf Val(Trim(LBLcess.Text)) > 0 Then
                cessAmount = Val(Trim(LBLcess.Text))
            End If

            ' An unchecked chkCess drops the cess whatever its source.
            If chkCess.Checked = False Then
                cessAmount = 0
            End If

            Dim netRoundOff As Integer = 0
            Dim mstrDataTable As New DataTable
            ' Rows(0) is read without a count check, so the store counter in the session must have
            ' a parameter row. A DBNull net-round value leaves 0 digits.
            mstrDataTable = New PharmacyStoreBLL().GetGRNbasedParameters(Trim(Session("StoreCounter")))
            If Not IsDBNull(mstrDataTable.Rows(0)("PSN_GRN_NETROUND")) Then
                netRoundOff = mstrDataTable.Rows(0)("PSN_GRN_NETROUND")
            End If

            ' Total is amount + tax + cess + other - cash discount, formatted to hidTotalDecimal
            ' digits with no group separators so the string converts back to Double. Example: 1000
            ' + 120 + 2 + 10 - 32 = 1100.
            Dim totalAmount As Double = FormatNumber(Val(Trim(LBLamount.Text)) + Val(Trim(LBLtax.Text)) + cessAmount + Val(Trim(LBLotherAmt.Text)) - Val(Trim(txtCashDicountAmount.Value)), CInt(hidTotalDecimal.Value), , , TriState.False)

            ' Both sides are rounded to the net-round digits before comparing. With 0 digits, a
            ' bill of 1100.4 and a total of 1099.6 both give 1100 and pass. Math.Round uses
            ' to-even rounding at midpoints.
            If Math.Round(Val(txtBillAmount.Value), CInt(netRoundOff)) = Math.Round(totalAmount, CInt(netRoundOff)) Then
                ' The item count is checked only once the amounts agree, so a mismatch is reported
                ' first.
                If rptGrnItems.Items.Count > 0 Then
                    Return True
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Please add atleast one item');", True)
                    Return False
                End If
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Bill amount must be equal to total amount');", True)
                txtBillAmount.Focus()
                Return False
            End If
        End If
    End Function

    ' Function Name     :   lastThreePurchaseDetails
    ' Purpose           :   Get last three purchase details of the item
    ' Arguments         :   Items code
    <System.Web.Services.WebMethod()>
    Public Shared Function lastThreePurchaseDetails(ByVal ItmCode As String, ByVal ItemName As String) As String
        ' Returns "" when the table is Nothing or has no rows, and also when any exception is
        ' caught, so the caller gets the same empty result in each case.
        Try
            Dim pharmacystoreBLL As New PharmacyStoreBLL
            Dim mStrTable As New DataTable
            Dim stringDetails As New System.Text.StringBuilder

            ' The second argument is fixed at False for every call made here.
            mStrTable = pharmacystoreBLL.GetlastThreePurchaseDetailsGRN(ItmCode, False)

            If Not IsNothing(mStrTable) Then
                If mStrTable.Rows.Count > 0 Then
                    stringDetails.Append("<div>")
                    ' The item name comes from the caller, so it is HTML-encoded before it goes
                    ' into the markup.
                    stringDetails.Append("<table style='width:100%;'><tr><td>Last 3 Purchase details of <b style='color: rgb(255, 255, 255);background-color: #FF6600;padding: 5px;text-shadow: 1px 1px 2px #2F2626;'>" & System.Web.HttpUtility.HtmlEncode(ItemName) & "</b></td></tr></table>")

                    stringDetails.Append("<table style='width:100%;' class='RulledTable'>")
                    stringDetails.Append("<tr>")
                    ' Qty and Free headers span two columns each, matched by colspan='2' on the
                    ' row cells below.
                    stringDetails.Append("<th>Doc#</th><th>Bill#</th><th>Pur.Date</th><th>Party</th><th>Batch</th><th  style='text-align:right;'>Pur.Rate</th><th  style='text-align:right;'>Selling Price</th><th  style='text-align:right;'>MRP</th><th  style='text-align:right;'>Stock Value</th><th colspan='2'  style='text-align:right;'>Qty</th><th>Qty type</th><th  style='text-align:right;' colspan='2'>Free</th><th>Free type</th>")
                    stringDetails.Append("</tr>")
                    ' Text columns are HTML-encoded. Money columns get 2 decimals and quantities
                    ' 0, all with no group separators.
                    For Each mitem As DataRow In mStrTable.Rows
                        stringDetails.Append("<tr>")
                        stringDetails.Append("<td>" & System.Web.HttpUtility.HtmlEncode(Convert.ToString(mitem("doc"))) & "</td>")
                        stringDetails.Append("<td>" & System.Web.HttpUtility.HtmlEncode(Convert.ToString(mitem("bill"))) & "</td>")
                        ' The invariant culture fixes the dd/MM/yyyy output regardless of the
                        ' server culture. A DBNull date makes CDate throw, which falls to the
                        ' Catch and returns "".
                        stringDetails.Append("<td>" & CDate(mitem("DAY")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "</td>")
                        stringDetails.Append("<td>" & System.Web.HttpUtility.HtmlEncode(Convert.ToString(mitem("Suplier"))) & "</td>")
                        stringDetails.Append("<td>" & System.Web.HttpUtility.HtmlEncode(Convert.ToString(mitem("itc_batchno"))) & "</td>")

                        stringDetails.Append("<td style='text-align:right;'>" & FormatNumber(mitem("rates"), 2, , , TriState.False) & "</td>")
                        stringDetails.Append("<td style='text-align:right;'>" & FormatNumber(mitem("mrp"), 2, , , TriState.False) & "</td>")
                        stringDetails.Append("<td style='text-align:right;'>" & FormatNumber(mitem("orgmrp"), 2, , , TriState.False) & "</td>")
                        stringDetails.Append("<td style='text-align:right;'>" & FormatNumber(mitem("stkvalue"), 2, , , TriState.False) & "</td>")

                        stringDetails.Append("<td colspan='2' style='text-align: right;'>" & FormatNumber(mitem("qty"), 0, , , TriState.False) & "</td>")
                        stringDetails.Append("<td style='text-align: left;'>" & System.Web.HttpUtility.HtmlEncode(mitem("purchtype").ToString) & "</td>")
                        stringDetails.Append("<td colspan='2' style='text-align: right;'>" & FormatNumber(mitem("free"), 0, , , TriState.False) & "</td>")
                        stringDetails.Append("<td style='text-align: left;'>" & System.Web.HttpUtility.HtmlEncode(mitem("freetype").ToString) & "</td>")

                        stringDetails.Append("</tr>")
                    Next
                    stringDetails.Append("</table>")
                    stringDetails.Append("</div>")
                End If
            End If

            Return stringDetails.ToString
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            ' A shared web method has no page instance, so the request URL is read through
            ' HttpContext.Current.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return ""
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Clears both batch popup repeaters, then reads the current item's tax code and batch flag
    ''' from hidden fields under the last child control of rptGrnItems.
    ''' </summary>
    Protected Sub BTNbatchReset_Click(sender As Object, e As EventArgs) Handles BTNbatchReset.Click
        InitializeBatchPopupRepeater("N")
        InitializeBatchPopupRepeater("Y")
        Dim mstrTaxCode As String = Trim(CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFItemTax"), HtmlInputHidden).Value)
        If Len(mstrTaxCode) > 0 Then
            Dim mDatatable As New DataTable
            mDatatable = New PharmacyStoreBLL().GetTaxes("")
            ' Single quotes are doubled because the code is placed inside a DataTable.Select
            ' filter string.
            If mDatatable.Select("TX_CODE='" & Replace(mstrTaxCode, "'", "''") & "'").Count > 0 Then
                mDatatable = mDatatable.Select("TX_CODE='" & Replace(mstrTaxCode, "'", "''") & "'").CopyToDataTable
                Dim dr As DataRow = mDatatable.Rows(0)
                ' Sends the tax description in proper case, with its purchase, sale and MRP rates,
                ' to the client InsertTaxes function.
                _genFun.RunScript(Me, "InsertTaxes('" & StrConv(CStr(dr("TXC_DESC")), vbProperCase) & "','" & dr("TX_CODE") & "','rptGrnItems_','" & dr("TXN_PURPER") & "','" & dr("TXN_SALPER") & "','" & dr("TXN_MRPPER") & "','" & dr("TXC_ALIAS") & "','" & dr("TXC_FREEQTYTAX") & "');", True)
            End If
        End If
        rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("BTNaddBatch").Focus()
        ' Items whose batch flag is "N" are shown in blue, and all others in black.
        If CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("hidFBatchRequired"), HtmlInputHidden).Value = "N" Then
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Style.Add("color", "blue")
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Style.Add("color", "blue")
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Style.Add("color", "blue")
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtaxTypeName"), HtmlInputText).Style.Add("color", "blue")
        Else
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Style.Add("color", "black")
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Style.Add("color", "black")
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtUnit"), HtmlInputText).Style.Add("color", "black")
            CType(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFtaxTypeName"), HtmlInputText).Style.Add("color", "black")
        End If
    End Sub

    Protected Sub BTNfrmTmpGRN_Click(sender As Object, e As EventArgs) Handles BTNfrmTmpGRN.Click

        Try
            ' Blank supplier or manufacturer names clear their hidden codes, so a cleared text box
            ' does not keep filtering by an old code.
            If Len(Trim(txtSupplierName.Value)) <= 0 Then
                hidSupplierCode.Value = ""
            End If
            If Len(Trim(txtManufacturerName.Value)) <= 0 Then
                hidManufacturerCode.Value = ""
            End If
            ' A list shown for another supplier or manufacturer is loaded again.
            If rptTemporaryGRN.Items.Count <= 0 OrElse CStr(ViewState("TemporaryGRNFilter")) <> Trim(hidSupplierCode.Value) & "|" & Trim(hidManufacturerCode.Value) Then
                LoadTemporaryGRN()
            Else
                Dim mDataTable As New DataTable
                ' With the filter unchanged, the fresh row count is compared to the bound rows. A
                ' different count rebinds the list; the same count keeps the rows, so earlier
                ' checkbox selections survive.
                mDataTable = New PharmacyStoreBLL().GetTemporaryGRNs(Trim(hidSupplierCode.Value), Trim(Session("StoreCounter")), Trim(hidManufacturerCode.Value))
                If mDataTable.Rows.Count <> rptTemporaryGRN.Items.Count Then
                    LoadTemporaryGRN()
                Else
                    reassignChecks()
                    divTemporaryGRN.Style.Remove("display")
                    divTemporaryGRN.Attributes("style") = divTemporaryGRN.Style.Value ' Mono: Style.Remove skips the attribute, and Style ignores view state
                End If
            End If
            ' Stored after either path, so the next click compares against the filter just shown.
            ViewState("TemporaryGRNFilter") = Trim(hidSupplierCode.Value) & "|" & Trim(hidManufacturerCode.Value)
        Catch ex As Exception
            ' Any failure is logged and shown as one generic warning; the filter is not stored in
            ' that case.
            _genFun.RunScript(Me, "ShowError('Warning','Unable to load temporary GRN');", True)
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Binds an empty table with five columns named like the temporary GRN fields, so the repeater
    ''' renders with no rows. Returns False after logging when binding fails.
    ''' </summary>
    Private Function InitializeTemporaryGRNrepeater() As Boolean
        Try
            Dim mDataTable As New DataTable
            mDataTable.Columns.Add("GRC_SLNO")
            mDataTable.Columns.Add("GR_NO")
            mDataTable.Columns.Add("GRD_DATE")
            mDataTable.Columns.Add("SU_CODE")
            mDataTable.Columns.Add("SUC_NAME")
            rptTemporaryGRN.DataSource = mDataTable
            rptTemporaryGRN.DataBind()
            Return True
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    Protected Sub btnCloseTemporaryGRN_Click(sender As Object, e As ImageClickEventArgs) Handles btnCloseTemporaryGRN.Click
        _genFun.RunScript(Me, "hideOverLayDiv('CloseTemporaryGRN')", True)
        ' cessUpdation runs only when a positive cess rate is set, the same condition
        ' validateMandatoryFields uses.
        If Val(Trim(hidCess.Value)) > 0 Then
            _genFun.RunScript(Me, "cessUpdation();", True)
        End If
        divTemporaryGRN.Style.Add("display", "none")
        divTemporaryGRN.Attributes("style") = divTemporaryGRN.Style.Value ' Mono: Style.Remove skips the attribute, and Style ignores view state
    End Sub

    Public Sub LoadTemporaryGRN()
        ' Requires both a supplier code and a store counter; the manufacturer code may be blank
        ' and is passed as it stands. And evaluates both sides.
        If Len(Trim(hidSupplierCode.Value)) > 0 And Len(Trim(Session("StoreCounter"))) > 0 Then
            Dim mDataTable As New DataTable
            mDataTable = New PharmacyStoreBLL().GetTemporaryGRNs(Trim(hidSupplierCode.Value), Trim(Session("StoreCounter")), Trim(hidManufacturerCode.Value))
            ' With no rows the warning is shown and the sub exits before the div's display style
            ' is removed, so a hidden list stays hidden.
            If mDataTable.Rows.Count > 0 Then
                rptTemporaryGRN.DataSource = mDataTable
                rptTemporaryGRN.DataBind()
                _genFun.RunScript(Me, "showOverLayDiv('LoadTemporaryGRN');", True)
            Else
                _genFun.RunScript(Me, "ShowError('Warning','No GRN available');", True)
                Exit Sub
            End If
        Else
            ' The message depends on which requirement failed: a store counter with no supplier
            ' code means the supplier is missing.
            If Len(Trim(Session("StoreCounter"))) > 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Supplier not found');", True)
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Unable to access store information');", True)
            End If
            Exit Sub
        End If
        ' Reached only after a successful bind.
        divTemporaryGRN.Style.Remove("display")
        divTemporaryGRN.Attributes("style") = divTemporaryGRN.Style.Value ' Mono: Style.Remove skips the attribute, and Style ignores view state
    End Sub

    Public Sub LoadHeldGRN()
        If Len(Trim(Session("StoreCounter"))) > 0 Then
            Dim mDataTable As New DataTable
            ' Held GRNs are filtered by the session user code, store counter and manufacturer
            ' code, not by supplier.
            mDataTable = New PharmacyStoreBLL().GetHeldGRNs(Trim(Session("UserCode")), Trim(Session("StoreCounter")), Trim(hidManufacturerCode.Value))
            If mDataTable.Rows.Count > 0 Then
                RptHeldGrns.DataSource = mDataTable
                RptHeldGrns.DataBind()
                _genFun.RunScript(Me, "showOverLayDiv('BTNfrmHeldGRN');", True)
            Else
                _genFun.RunScript(Me, "ShowError('Warning','No Held GRN Available');", True)
                Exit Sub
            End If
        Else
            _genFun.RunScript(Me, "ShowError('Warning','Unable to access store information');", True)
            Exit Sub
        End If
        divHeldGRN.Visible = True
    End Sub

    ''' <summary>
    ''' Always reloads, unlike BTNfrmTmpGRN_Click, so earlier checkbox selections in the list are
    ''' not kept.
    ''' </summary>
    Protected Sub BTNRefreshTemporaryGRN_Click(sender As Object, e As EventArgs) Handles BTNRefreshTemporaryGRN.Click
        If Len(Trim(txtSupplierName.Value)) <= 0 Then
            hidSupplierCode.Value = ""
        End If
        If Len(Trim(txtManufacturerName.Value)) <= 0 Then
            hidManufacturerCode.Value = ""
        End If
        LoadTemporaryGRN()
    End Sub

    '  confirm for chkPO clsNumbering
    Public Function ConfirmGSTclasses(_frm As String, _Igst As String, _Rsupplier As String) As String
        ' Builds a space-separated class string from a source flag ("T" or "P"), an IGST flag and
        ' a supplier flag. Example: ("T", "Y", "N") gives "chkTmpGRN clsTempGrnIGST Nsupplier".
        ' Flags other than "Y" or "N" add nothing, and any other source returns "".
        Dim clsNam As String = ""

        Select Case _frm
            Case "T"
                ' confirm for temporaryGrn
                If _Igst = "Y" Then
                    clsNam = clsNam & " chkTmpGRN clsTempGrnIGST"
                ElseIf _Igst = "N" Then
                    clsNam = clsNam & " chkTmpGRN clsTempGrnCGST"
                End If

                If _Rsupplier = "Y" Then
                    clsNam = clsNam & " Rsupplier"
                ElseIf _Rsupplier = "N" Then
                    clsNam = clsNam & " Nsupplier"
                End If

            Case "P"
                ' confirm for po
                If _Igst = "Y" Then
                    clsNam = clsNam & " chkPO clsPOIGST"
                ElseIf _Igst = "N" Then
                    clsNam = clsNam & " chkPO clsPOCGST"
                End If

                If _Rsupplier = "Y" Then
                    clsNam = clsNam & " PRsupplier"
                ElseIf _Rsupplier = "N" Then
                    clsNam = clsNam & " PNsupplier"
                End If

        End Select

        ' Each piece starts with a space, so Trim removes the leading one.
        ConfirmGSTclasses = Trim(clsNam)
    End Function

    ''' <summary>
    ''' Sets each checkbox from its paired hidden field, checked only when that field holds "Y".
    ''' Controls(0).Controls(0) is searched for the select-all pair and each item for its row pair.
    ''' Any calfrm other than "GRN", "PO" or "HOLD" changes nothing.
    ''' </summary>
    Public Sub reassignChecks(Optional calfrm As String = "GRN")
        Dim r As Integer
        If (calfrm = "GRN") Then
            With rptTemporaryGRN
                ' The select-all box is set apart from the rows, so it follows its own hidden
                ' field even when some rows are unchecked.
                If (CType(.Controls(0).Controls(0).FindControl("hidAllGrnSelect"), HtmlInputHidden).Value = "Y") Then
                    CType(.Controls(0).Controls(0).FindControl("chkAllGrnSelect"), HtmlInputCheckBox).Checked = True
                Else
                    CType(.Controls(0).Controls(0).FindControl("chkAllGrnSelect"), HtmlInputCheckBox).Checked = False
                End If
                For r = 0 To .Items.Count - 1
                    If (CType(.Items(r).FindControl("hidGrnSelect"), HtmlInputHidden).Value = "Y") Then
                        CType(.Items(r).FindControl("chkGrnSelect"), HtmlInputCheckBox).Checked = True
                    Else
                        CType(.Items(r).FindControl("chkGrnSelect"), HtmlInputCheckBox).Checked = False
                    End If
                Next
            End With
        ElseIf (calfrm = "PO") Then
            ' Same steps for the purchase-order list, using its own po-named controls.
            With rptPurchaseOrder
                If (CType(.Controls(0).Controls(0).FindControl("hidAllpoSelect"), HtmlInputHidden).Value = "Y") Then
                    CType(.Controls(0).Controls(0).FindControl("chkAllpoSelect"), HtmlInputCheckBox).Checked = True
                Else
                    CType(.Controls(0).Controls(0).FindControl("chkAllpoSelect"), HtmlInputCheckBox).Checked = False
                End If
                For r = 0 To .Items.Count - 1
                    If (CType(.Items(r).FindControl("hidpoSelect"), HtmlInputHidden).Value = "Y") Then
                        CType(.Items(r).FindControl("chkpoSelect"), HtmlInputCheckBox).Checked = True
                    Else
                        CType(.Items(r).FindControl("chkpoSelect"), HtmlInputCheckBox).Checked = False
                    End If
                Next
            End With
        ElseIf (calfrm = "HOLD") Then
            ' The held list uses its own hidden-field IDs but the same checkbox IDs as the
            ' temporary GRN list.
            With RptHeldGrns
                If (CType(.Controls(0).Controls(0).FindControl("hidAllHeldGrnSelect"), HtmlInputHidden).Value = "Y") Then
                    CType(.Controls(0).Controls(0).FindControl("chkAllGrnSelect"), HtmlInputCheckBox).Checked = True
                Else
                    CType(.Controls(0).Controls(0).FindControl("chkAllGrnSelect"), HtmlInputCheckBox).Checked = False
                End If
                For r = 0 To .Items.Count - 1
                    If (CType(.Items(r).FindControl("hidHeldGrnSelect"), HtmlInputHidden).Value = "Y") Then
                        CType(.Items(r).FindControl("chkGrnSelect"), HtmlInputCheckBox).Checked = True
                    Else
                        CType(.Items(r).FindControl("chkGrnSelect"), HtmlInputCheckBox).Checked = False
                    End If
                Next
            End With
        End If
    End Sub

End Class
