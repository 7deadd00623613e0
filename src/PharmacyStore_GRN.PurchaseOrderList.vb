Imports System.Data
Imports System.Data.SqlClient
Imports Cylaza.Mediware.CAS.Domain
Imports System.IO
Imports System
Imports System.Text
Imports System.Math
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Loads the supplier's open purchase orders into rptPurchaseOrder and shows the list. If the
    ''' rows already on screen still fit the current filter, they are kept so the user's ticks
    ''' survive the postback.
    ''' </summary>
    Protected Sub BTNfrmPO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNfrmPO.Click
        Try
            ' A blank supplier or manufacturer name clears its hidden code. This stops a code
            ' picked earlier from still filtering the list after the name is erased.
            If Len(Trim(txtSupplierName.Value)) <= 0 Then
                hidSupplierCode.Value = ""
            End If
            If Len(Trim(txtManufacturerName.Value)) <= 0 Then
                hidManufacturerCode.Value = ""
            End If
            ' A list shown for another supplier or manufacturer is loaded again.
            If rptPurchaseOrder.Items.Count <= 0 OrElse CStr(ViewState("PurchaseOrderFilter")) <> Trim(hidSupplierCode.Value) & "|" & Trim(hidManufacturerCode.Value) Then
                LoadPOs()
            Else
                ' The filter is unchanged, but the orders are fetched again anyway. A different
                ' row count means orders were added or removed since the last bind, so the list is
                ' rebound.
                Dim dtTable As New DataTable
                dtTable = New PharmacyStoreBLL().GRNloadPurchaseOrders(Trim(hidSupplierCode.Value), Trim(Session("StoreCounter")), Trim(hidManufacturerCode.Value))
                If dtTable.Rows.Count <> rptPurchaseOrder.Items.Count Then
                    LoadPOs()
                Else
                    ' The counts match, so the bound rows are kept and reassignChecks restores the
                    ' ticks marked on the PO rows.
                    reassignChecks("PO")
                    divPurchaseOrder.Style.Remove("display")
                    divPurchaseOrder.Attributes("style") = divPurchaseOrder.Style.Value ' Mono: Style.Remove skips the attribute, and Style ignores view state
                End If
            End If
            ' The filter is saved only after a successful load. The next click compares against it
            ' at the check above, using the same "supplier|manufacturer" form.
            ViewState("PurchaseOrderFilter") = Trim(hidSupplierCode.Value) & "|" & Trim(hidManufacturerCode.Value)
        Catch ex As Exception
            _genFun.RunScript(Me, "ShowError('Warning','Unable to load purchase orders');", True)
            Dim genFun As New GenFunction
            genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    Public Sub LoadPOs()
        ' This needs both a supplier code and a store counter in session. A missing store counter
        ' gives its own message, so the user can tell it apart from a missing supplier.
        If Len(Trim(hidSupplierCode.Value)) > 0 And Len(Trim(Session("StoreCounter"))) > 0 Then
            Dim dtTable As New DataTable
            dtTable = New PharmacyStoreBLL().GRNloadPurchaseOrders(Trim(hidSupplierCode.Value), Trim(Session("StoreCounter")), Trim(hidManufacturerCode.Value))
            ' When there are no rows, the method warns and exits before the code that unhides
            ' divPurchaseOrder. The panel then stays in its earlier state.
            If dtTable.Rows.Count > 0 Then
                rptPurchaseOrder.DataSource = dtTable
                rptPurchaseOrder.DataBind()
                _genFun.RunScript(Me, "showOverLayDiv('LoadPOs');", True)
            Else
                _genFun.RunScript(Me, "ShowError('Warning','No purchase order available');", True)
                Exit Sub
            End If
        Else
            If Len(Trim(Session("StoreCounter"))) > 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Supplier not found');", True)
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Unable to access store information');", True)
            End If
            Exit Sub
        End If
        divPurchaseOrder.Style.Remove("display")
        divPurchaseOrder.Attributes("style") = divPurchaseOrder.Style.Value ' Mono: Style.Remove skips the attribute, and Style ignores view state
    End Sub
    Protected Sub btnClosePurchaseOrder_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnClosePurchaseOrder.Click
        _genFun.RunScript(Me, "hideOverLayDiv('ClosePurchaseOrder')", True)
        ' Val reads a blank or non-numeric cess as 0, so cessUpdation runs on the client only for
        ' a positive cess.
        Dim cess As Double = Val(Trim(hidCess.Value))
        If cess > 0 Then
            _genFun.RunScript(Me, "cessUpdation();", True)
        End If
        divPurchaseOrder.Style.Add("display", "none")
        divPurchaseOrder.Attributes("style") = divPurchaseOrder.Style.Value ' Mono: Style.Remove skips the attribute, and Style ignores view state
    End Sub
    Protected Sub BTNRefreshPurchaseOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRefreshPurchaseOrder.Click
        If Len(Trim(txtSupplierName.Value)) <= 0 Then
            hidSupplierCode.Value = ""
        End If
        If Len(Trim(txtManufacturerName.Value)) <= 0 Then
            hidManufacturerCode.Value = ""
        End If
        ' Unlike BTNfrmPO, this always rebinds, so any ticks on the PO rows are lost.
        LoadPOs()
    End Sub
    Protected Sub BTNloadPurchaseOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNloadPurchaseOrder.Click
        Try
            ' hdnMarkedPOs is cleared first. Any early exit below then leaves no marked POs for
            ' loadItemsFromPOs to pick up.
            hdnMarkedPOs.Value = ""
            Dim strChkSelectedPO As String = ""
            Dim strPOwaitingForApproval As String = ""
            Dim strPONoWaitingForApproval As String = ""
            Dim objConfirmMsg As New Object
            Dim NoofPOAllowed As Integer = 0
            Dim iCounter As Integer = 0
            Dim blnAllowMultipleGRNfromPOs As Boolean = False
            Dim blnApprovalAvailable As Boolean = False
            Dim objGrnItm As New GrnItems
            Dim objgrnbatchlist As New BatchListWithOtherCharges
            Dim lstgrnItem As New List(Of GrnItems)
            Dim lstBatchDet As New List(Of BatchListWithOtherCharges)
            Dim Count As Integer
            Dim lstPOItemWiseOtherCharges As New List(Of ItemWiseOtherCharges)
            ' Approval checks apply only when the store counter's setting reads "Y", in any letter
            ' case.
            objConfirmMsg = New PharmacyStoreBLL().ConfirmApprovalRequired(Trim(Session("StoreCounter")))
            If Not IsNothing(objConfirmMsg) Then
                If objConfirmMsg.ToString.ToUpper = "Y" Then
                    blnApprovalAvailable = True
                End If
            End If
            With rptPurchaseOrder
                ' Ticked rows have hidpoSelect "Y". Their serials are joined with commas. When
                ' approval is on, a ticked row with a blank approval user adds its PO number to
                ' the waiting list.
                For Count = 0 To .Items.Count - 1
                    Dim hidPOSelect As HtmlControls.HtmlInputHidden = CType(.Items(Count).FindControl("hidpoSelect"), HtmlControls.HtmlInputHidden)
                    If hidPOSelect.Value = "Y" Then
                        Dim hidPOSlNO As HtmlControls.HtmlInputHidden = CType(.Items(Count).FindControl("hidPOSLNO"), HtmlControls.HtmlInputHidden)
                        strChkSelectedPO = strChkSelectedPO + Trim(hidPOSlNO.Value) + ","
                        If blnApprovalAvailable = True Then
                            Dim hidApprovalStatus As HtmlControls.HtmlInputHidden = CType(.Items(Count).FindControl("hidApprovalUser"), HtmlControls.HtmlInputHidden)
                            If Len(Trim(hidApprovalStatus.Value)) <= 0 Then
                                Dim hidNonApprovedPoSlnos As HtmlControls.HtmlInputHidden = CType(.Items(Count).FindControl("hidPONUM"), HtmlControls.HtmlInputHidden)
                                strPONoWaitingForApproval = strPONoWaitingForApproval + Trim(hidNonApprovedPoSlnos.Value) + ","
                            End If
                        End If
                    End If
                Next
            End With
            strChkSelectedPO = Trim(strChkSelectedPO).TrimEnd(",")
            strPONoWaitingForApproval = Trim(strPONoWaitingForApproval).TrimEnd(",")
            ' Any unapproved ticked PO blocks the whole load. One number gets the singular message
            ' and several get the plural one.
            If Len(strPONoWaitingForApproval) > 0 Then
                If strPONoWaitingForApproval.Contains(",") Then
                    Dim strsplit() As String
                    Dim strval As String
                    strsplit = strPONoWaitingForApproval.Split(",")
                    Dim iCount As Integer = 0
                    For Each strval In strsplit
                        ' Numbers are joined with commas, six to a line, and each later line
                        ' starts with "\n". Example: seven numbers 1 to 7 give "1,2,3,4,5,6\n7".
                        If iCount = 6 Then
                            strPOwaitingForApproval = strPOwaitingForApproval + "\n" + strval
                            iCount = 0
                        Else
                            If strPOwaitingForApproval = "" Then
                                strPOwaitingForApproval = strval
                            Else
                                strPOwaitingForApproval = strPOwaitingForApproval + "," + strval
                            End If
                        End If
                        iCount = iCount + 1
                    Next
                    _genFun.RunScript(Me, "ShowError('Warning','Purchase Order Nos. " & strPOwaitingForApproval & " are waiting for Approval');", True)
                    Exit Sub
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Purchase Order No. " & strPONoWaitingForApproval & " is waiting for Approval');", True)
                    Exit Sub
                End If
            End If

            Dim dtTable As New DataTable
            ' When GetDetailedPOs returns no rows, the method ends here with no message and
            ' nothing bound.
            dtTable = New PharmacyStoreBLL().GetDetailedPOs(strChkSelectedPO)
            Dim strMarkedPOs As String = ""
            If dtTable.Rows.Count > 0 Then
                ' Without the ALLOW_MULTIPLE_PO right, the PO in the first detail row is checked
                ' against existing GRNs and then temporary GRNs. A match on either stops the load
                ' with a warning that names that PO.
                If checkrights("ALLOW_MULTIPLE_PO") = False Then
                    Dim POSlnoCAS As Integer
                    Dim POSlnoRBS As Integer
                    Dim strPOSlno As String = ""
                    For iCount As Integer = 0 To dtTable.Rows.Count - 1
                        If Not strPOSlno = UCase(Trim(dtTable.Rows(0).Item("POC_SLNO"))) Then
                            'checking CAS transaction for the PO...
                            POSlnoCAS = 0
                            POSlnoRBS = 0
                            strPOSlno = UCase(Trim(dtTable.Rows(0).Item("POC_SLNO")))
                            POSlnoCAS = New PharmacyStoreBLL().ConfirmPOalreadyWithGRN(strPOSlno)
                            If POSlnoCAS > 0 Then 'if grn found
                                _genFun.RunScript(Me, "ShowError('Warning','A GRN was Generated against the Purchase Order(" & Trim(dtTable.Rows(0).Item("PO_NO")) & "');", True)
                                Exit Sub
                            End If
                            POSlnoRBS = New PharmacyStoreBLL().ConfirmPOalreadyWithTempGRN(strPOSlno)
                            If POSlnoRBS > 0 Then
                                _genFun.RunScript(Me, "ShowError('Warning','A Temp. GRN was Generated against the Purchase Order(" & Trim(dtTable.Rows(0).Item("PO_NO")) & "');", True)
                                Exit Sub
                            End If
                        End If
                        strMarkedPOs = strMarkedPOs + strPOSlno + ", "
                    Next

                Else
                    ' With the right, the ticked serials are passed on unchecked.
                    strMarkedPOs = strChkSelectedPO.ToString
                End If

                ' Trim drops the trailing space so that TrimEnd can remove the last comma.
                ' Example: "A, " becomes "A".
                strMarkedPOs = Trim(strMarkedPOs).TrimEnd(",")
                hdnMarkedPOs.Value = strMarkedPOs
                ' hidFromPO "Y" is later read by loadItemsFromPOs, together with BlockAdd, to lock
                ' the new-item inputs.
                hidFromPO.Value = "Y"
                Dim dtLoadPOs As New DataTable

                dtLoadPOs = New PharmacyStoreBLL().GetSelectPOdetails(strMarkedPOs, "")
                If dtLoadPOs.Rows.Count > 0 Then
                    Dim dtview As New DataView
                    ' Only non-amended lines are listed, sorted by PO number. Lines of amended
                    ' orders never reach rptPOList.
                    dtview = dtLoadPOs.DefaultView
                    dtview.Sort = "PO_NO ASC"
                    dtview.RowFilter = "Amended='N'"
                    rptPOList.DataSource = dtview
                    rptPOList.DataBind()
                    divPurchaseOrder.Style.Add("display", "none")
                    divPurchaseOrder.Attributes("style") = divPurchaseOrder.Style.Value ' Mono: Style.Remove skips the attribute, and Style ignores view state
                    ' The PO panel is hidden and the client shows a confirmation. The answer comes
                    ' back through hdnYesNo to BTNactivateYesNo_ServerClick.
                    _genFun.RunScript(Me, "loadConfirmationMsg();hideOverLayDiv('loadPurchaseOrder')", True)
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Error while loading PO details');", True)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Unable to load selected purchase orders(s)');", True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the menu data for the session's head office and user contains a row whose
    ''' CMENU_UNIQUEID equals the trimmed right string. If no row matches, it returns False.
    ''' </summary>
    Public Function checkrights(Optional ByVal rightstr As String = "") As Boolean
        Dim objmenu As MenuBLL
        Dim dt As DataTable
        Dim rightVal As Boolean = False
        objmenu = New MenuBLL
        dt = New DataTable
        Dim strb As New System.Text.StringBuilder
        Dim strMenuIDS As String = ""
        dt = objmenu.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "PS", "S", "")
        Dim dr As DataRow()

        dr = dt.Select("CMENU_UNIQUEID='" & Trim(rightstr) & "'")
        If dr.Count > 0 Then
            rightVal = True
        End If
        Return rightVal
    End Function
    Protected Sub btnClosePOList_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnClosePOList.Click
        Dim cess As Double = Val(Trim(hidCess.Value))
        If cess > 0 Then
            _genFun.RunScript(Me, "cessUpdation();", True)
        End If
        ' Visible False means divPOList is not rendered at all, unlike divPurchaseOrder, which is
        ' only hidden with display:none.
        divPOList.Visible = False
    End Sub
    Protected Sub BTNloadPOList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNloadPOList.Click
        Try
            ' The list is hidden only after loadItemsFromPOs returns. If that call throws, the
            ' catch here logs it and the list stays open.
            loadItemsFromPOs()
            divPOList.Visible = False
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Unable to load items from purchase order(s)');", True)
        End Try
    End Sub
    Protected Sub BTNactivateYesNo_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNactivateYesNo.ServerClick
        ' With "Y", loadItemsFromPOs gathers the PO lines ticked in rptPOList into hdnMarkedPOs.
        ' With "N", it loads by the serials stored in hdnMarkedPOs when the order was loaded, with
        ' no item filter.
        If hdnYesNo.Value = "Y" Then
            _genFun.RunScript(Me, "changesforYesClick();", True)
            divPOList.Visible = True
            loadItemsFromPOs()
        ElseIf hdnYesNo.Value = "N" Then
            _genFun.RunScript(Me, "changesforNoClick();", True)
            loadItemsFromPOs()
        Else
            ' Any other value loads nothing and only warns.
            _genFun.RunScript(Me, "ShowError('Warning','Option not specific');", True)
        End If
    End Sub
End Class
