' Handles postbacks on a pharmacy GRN page for three jobs: turning a saved GRN into a store issue,
' saving the GRN as held, and browsing held GRNs. BTNConvert opens the conversion panel after
' checking the batch rows. BtsSaveDirectStoreIssue then validates the panel, builds a conversion
' DTO from form fields, session values and view state, and sends it to one of two PharmacyStoreBLL
' save methods chosen by ddltype. The close handlers reset the panel fields, and the held-GRN
' handlers clear stale lookup codes before loading or reusing the held list.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region "Convert to store Issue"

    ''' <summary>
    ''' Checks every batch row of every GRN item first; a single hidItcFlag of "N" stops with a
    ''' warning before any field is reset. Otherwise it clears the outlet and received-by fields,
    ''' may prefill issued-by, and shows the panel through a client overlay script.
    ''' </summary>
    Protected Sub BTNConvert_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNConvert.ServerClick
        Dim aRptBatchItems As Repeater
        Dim aRowBatchItems As RepeaterItem
        Dim objPhStoreBLL As PharmacyStoreBLL
        Dim strOUCode As String
        ''check whether item is converted to store return
        For Each aRowGRNItem As RepeaterItem In rptGrnItems.Items
            aRptBatchItems = DirectCast(aRowGRNItem.FindControl("rptItemBatch"), Repeater)
            For Each aRowBatchItems In aRptBatchItems.Items
                ' The value is trimmed, so "N " still blocks, but the comparison is
                ' case-sensitive, so "n" does not.
                If DirectCast(aRowBatchItems.FindControl("hidItcFlag"), HtmlInputHidden).Value.Trim = "N" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Stock already issued cannot edit ');", True)
                    Exit Sub
                End If
            Next
        Next
        ''end check  
        txtOutLet.Value = ""
        hidOuCode.Value = ""
        txtReceivedBy.Value = ""
        objPhStoreBLL = New PharmacyStoreBLL

        ' The common parameters are read per store counter and hospital code from session. Only an
        ' IssueByLoginUser of "Y" prefills the logged-in user name; any other value leaves
        ' issued-by blank.
        strOUCode = objPhStoreBLL.LoadCommonParameters(Session("StoreCounter"), Session("HoCode")).IssueByLoginUser
        If strOUCode = "Y" Then
            txtIssuedBy.Value = Session("UserName")
        Else
            txtIssuedBy.Value = ""
        End If

        txtOutLet.Focus()
        ' The style is set as well as Visible, so the div is rendered and its display is forced to
        ' block.
        DivDIrectIssue.Style.Add("display", "block")
        DivDIrectIssue.Visible = True
        _genFun.RunScript(Me, "showOverLayDiv('BtnConvert');", True)

    End Sub

    ''' <summary>
    ''' Validates in a fixed order: destination (store when the type is "S", otherwise outlet), then
    ''' issued-by, received-by and the GRN serial number. The first empty field shows a warning and
    ''' exits before the BLL is called. The hidden code and its visible text must both be non-empty.
    ''' </summary>
    Protected Sub BtsSaveDirectStoreIssue_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtsSaveDirectStoreIssue.Click
        Dim strResult As String
        Dim objConvertDTO As GRNCoverionToDirectStoreIssueDTO
        Dim objPharmacyStoreBll As PharmacyStoreBLL
        Try
            If ddltype.SelectedValue = "S" Then
                If (hidStore.Value.Trim.Length <= 0) Or (txtStore.Value.Trim.Length <= 0) Then
                    _genFun.RunScript(Me, "ShowError('Warning','Store not found ');", True)
                    txtStore.Focus()
                    Exit Sub
                End If
            Else
                If (hidOuCode.Value.Trim.Length <= 0) Or (txtOutLet.Value.Trim.Length <= 0) Then
                    _genFun.RunScript(Me, "ShowError('Warning','Outlet not found ');", True)
                    txtOutLet.Focus()
                    Exit Sub
                End If
            End If

            If txtIssuedBy.Value.Trim.Length <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Issued By not found ');", True)
                txtIssuedBy.Focus()
                Exit Sub
            End If
            If txtReceivedBy.Value.Trim.Length <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Received By  not found ');", True)
                txtReceivedBy.Focus()
                Exit Sub
            End If

            If hdnPucSlNo.Value.Trim.Length <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Grn not found ');", True)
                Exit Sub
            End If

            objConvertDTO = New GRNCoverionToDirectStoreIssueDTO
            objPharmacyStoreBll = New PharmacyStoreBLL


            With objConvertDTO
                If ddltype.SelectedValue = "S" Then
                    .OuCode = ""
                    .OucType = "Y"c
                    .SIC_DESTSTCODE = hidStore.Value.Trim
                Else
                    .OuCode = hidOuCode.Value.Trim
                    .OucType = hidOucType.Value.Trim
                    .SIC_DESTSTCODE = ""
                End If

                .IssuedBy = txtIssuedBy.Value.Trim()
                .ReceivedBy = txtReceivedBy.Value.Trim
                .PucSlno = hdnPucSlNo.Value
                .StCode = Session("StoreCounter")
                .MhCode = Session("HoCode")
                .UsCode = Session("UserCode")
                ' The view-state value is converted to Boolean implicitly, and an unset value
                ' (Nothing) becomes False. Only when it is true does the destination hospital come
                ' from ddlHospital; otherwise it is the session hospital.
                If ViewState("CentralHospital") Then
                    .DestMhCode = ddlHospital.SelectedValue
                Else
                    .DestMhCode = Session("HoCode")
                End If
            End With

            strResult = ""
            If ddltype.SelectedValue = "S" Then
                strResult = objPharmacyStoreBll.SaveGRNConversionToStoretoStoreIssue(objConvertDTO)
            Else
                strResult = objPharmacyStoreBll.SaveGRNConversionToDirectStoreIssue(objConvertDTO)
            End If
            ' The BLL answers with a string. "True" means success, "False" means failure, and any
            ' other text is shown as a warning message. Success and message results both close the
            ' panel and disable Save, Convert and Delete. Only "False" leaves the page unlocked so
            ' the user can retry.
            If strResult = "True" Then
                _genFun.RunScript(Me, "ShowError('Info','GRN converted successfully ');", True) 'Saved successfully                
                DivDIrectIssue.Visible = False
                BTNSave.Disabled = True
                BTNConvert.Disabled = True
                btnDelete.Disabled = True
            ElseIf strResult = "False" Then
                _genFun.RunScript(Me, "ShowError('Error','Failed to save conversion');", True)
            Else
                _genFun.RunScript(Me, "ShowError('Warning','" & strResult & "');", True)
                DivDIrectIssue.Visible = False
                BTNSave.Disabled = True
                BTNConvert.Disabled = True
                btnDelete.Disabled = True
            End If
            ' Runs after each of the three results but is skipped when an exception is thrown.
            _genFun.RunScript(Me, "hideOverLayDiv('BtnDirectStoreIssueClose');", True)
        Catch ex As Exception
            _genFun.RunScript(Me, "ShowError('Error','Failed to convert');", True)
            ' The log entry records the method name, the exception message and the raw request
            ' URL.
            _genFun.AddToLogFile("Method : " & MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try


    End Sub

    ''' <summary>
    ''' Resets the same fields as btnCloseStoreIssue_Click; the two handlers should stay in step.
    ''' </summary>
    Protected Sub BtnCloseConv_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCloseConv.ServerClick
        txtOutLet.Value = ""
        hidOuCode.Value = ""
        txtReceivedBy.Value = ""
        txtIssuedBy.Value = ""
        DivDIrectIssue.Visible = False
        _genFun.RunScript(Me, "hideOverLayDiv('BtnDirectStoreIssueClose');", True)
    End Sub

#Region "Convert to Direct Store Issue"
    Protected Sub btnCloseStoreIssue_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnCloseStoreIssue.Click
        txtOutLet.Value = ""
        hidOuCode.Value = ""
        txtReceivedBy.Value = ""
        txtIssuedBy.Value = ""
        DivDIrectIssue.Visible = False
        _genFun.RunScript(Me, "hideOverLayDiv('BtnDirectStoreIssueClose');", True)
    End Sub

    ''' <summary>
    ''' Uses the same "S" test as the save handler, so the visible row matches the fields that are
    ''' validated.
    ''' </summary>
    Protected Sub ddltype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddltype.SelectedIndexChanged
        If ddltype.SelectedValue = "S" Then
            troutlet.Visible = False
            trStore.Visible = True
        Else
            troutlet.Visible = True
            trStore.Visible = False
        End If
    End Sub

#End Region

#End Region

#Region "Save As Hold"
    Protected Sub IMGhold_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles IMGhold.Click
        ' Reuses the main save routine in "hold" mode and passes Nothing for sender and event
        ' args.
        BTNSave_ServerClick(Nothing, Nothing, "hold")
    End Sub

#End Region

#Region "Held GRN"
    ''' <summary>
    ''' A blank supplier or manufacturer name clears its hidden code, so an old code is not carried
    ''' into the lookup. Only the manufacturer code filters the held list here.
    ''' </summary>
    Protected Sub BTNfrmHeldGRN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNfrmHeldGRN.Click
        Dim objPharma As PharmacyStoreBLL
        Dim objGenFun As GenFunction
        Try
            If Len(Trim(txtSupplierName.Value)) <= 0 Then
                hidSupplierCode.Value = ""
            End If

            If Len(Trim(txtManufacturerName.Value)) <= 0 Then
                hidManufacturerCode.Value = ""
            End If

            ' An empty list, or one shown for another manufacturer, is always loaded. Otherwise the
            ' held receipts are fetched again, and the list is rebuilt only when the row count has
            ' changed.
            If RptHeldGrns.Items.Count <= 0 OrElse CStr(ViewState("HeldGRNManufacturer")) <> Trim(hidManufacturerCode.Value) Then
                LoadHeldGRN()
            Else
                Dim dtHeldGRNDB As New DataTable
                objPharma = New PharmacyStoreBLL
                ' The query is keyed by trimmed user code, store counter and manufacturer code.
                dtHeldGRNDB = objPharma.GetHeldGRNs(Trim(Session("UserCode")), Trim(Session("StoreCounter")), Trim(hidManufacturerCode.Value))
                ' Only the row counts are compared. If 3 rows are shown and the database now has
                ' 4, the list is fully reloaded. If both have 3, the existing rows are kept even
                ' if their contents differ, reassignChecks("HOLD") reapplies the selections, and
                ' the panel is shown.
                If dtHeldGRNDB.Rows.Count <> RptHeldGrns.Items.Count Then
                    LoadHeldGRN()
                Else
                    reassignChecks("HOLD")
                    divHeldGRN.Visible = True
                    _genFun.RunScript(Me, "showOverLayDiv('BTNfrmHeldGRN');", True)
                End If
            End If
            ' Stored after either path so the next click can detect a manufacturer change; an
            ' exception skips this step.
            ViewState("HeldGRNManufacturer") = Trim(hidManufacturerCode.Value)
        Catch ex As Exception
            ' Errors here are logged and a message is shown to the user.
            _genFun.RunScript(Me, "ShowError('Error','Failed to load held GRN');", True)
            ' Logging here uses a new GenFunction instance, while the error message uses _genFun.
            objGenFun = New GenFunction
            objGenFun.AddToLogFile("Method : " & MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub btnCloseHeldGRN_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnCloseHeldGRN.Click
        divHeldGRN.Visible = False
        _genFun.RunScript(Me, "hideOverLayDiv('BtnCloseBarcode');", True)
    End Sub

    ''' <summary>
    ''' Refresh always reloads the list, with no row-count check, after the same stale-code
    ''' clearing.
    ''' </summary>
    Protected Sub BTNRefreshHeldGRN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRefreshHeldGRN.Click
        If Len(Trim(txtSupplierName.Value)) <= 0 Then
            hidSupplierCode.Value = ""
        End If

        If Len(Trim(txtManufacturerName.Value)) <= 0 Then
            hidManufacturerCode.Value = ""
        End If

        LoadHeldGRN()
    End Sub

#End Region

End Class
