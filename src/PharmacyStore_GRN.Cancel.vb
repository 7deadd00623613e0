Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Collections.Generic
Imports System.Web.SessionState

Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected Sub btnDelete_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.ServerClick
        Dim _genFun As New GenFunction
        Dim _txnDate As Date
        ' Invalid input leaves the date unparsed, so the handler stops before any stock check or
        ' cancellation is started.
        If _genFun.ConvertToDate(txtDate.Value, _txnDate, "dd/MM/yyyy") = False Then
            _genFun.RunScript(Me, "ShowError('Error','Invalid Date');", False)
            Exit Sub
        End If

        Dim _phar As New PharmacyStoreBLL
        ' The flag is checked for the current store counter and the entered date, with "S" passed
        ' as the process type.
        Dim _monProcessFlag As Integer = _phar.CheckMonthlyProcessExists(Session("StoreCounter"), _txnDate, "S")
        ' A result of 0 is treated as the monthly stock process having already run for that date,
        ' so the GRN can no longer be cancelled.
        If _monProcessFlag = 0 Then
            _genFun.RunScript(Me, "ShowError('Warning','Stock process already done. Cannot cancel the GRN');", False)
            Exit Sub
        End If

        divCancelReason.Visible = True
        ' Every batch row in the popup must still hold its full received stock before the
        ' confirmation is offered.
        For Each rw As RepeaterItem In rptPOPUPGrnBatches.Items
            ' Val turns an empty or non-numeric hidden value into 0, so such a row falls to the
            ' Else branch and counts as issued.
            If Val(CType(rw.FindControl("hdnmedstock"), HtmlInputHidden).Value) > 0 Then
                ' Stock must equal quantity plus free quantity. For example, qty 10 with free 2
                ' and stock 12 passes, while stock 11 means one unit has left the store.
                If Val(CType(rw.FindControl("hdnmedstock"), HtmlInputHidden).Value) <> Val(CType(rw.FindControl("hidQty"), HtmlInputHidden).Value) + Val(CType(rw.FindControl("hidFreeQty"), HtmlInputHidden).Value) Then
                    _genFun.RunScript(Me, "ShowError('Warning','Item already issued');", True)
                    Exit Sub
                End If
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Item already issued');", True)
                Exit Sub
            End If
        Next
        ' Confirmation is requested only after all rows pass. A single failing row exits with a
        ' warning instead.
        _genFun.RunScript(Me, "confirmdelete();", True)

    End Sub

    Protected Sub btnOkCancel_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkCancel.ServerClick
        Dim _result As New Object
        ' An empty reason blocks the call, so CancelGRN never receives a blank reason.
        If txtCancelReason.Value <> "" Then
            Dim _pharm1 As New PharmacyStoreBLL
            ' The GRN is identified by the trimmed "pucslno" request value rather than by a
            ' control on the page.
            _result = _pharm1.CancelGRN(Trim(Request("pucslno")), txtCancelReason.Value)
            ' CancelGRN returns an Object. A Boolean is a success or refusal flag, and any other
            ' value is shown as a message.
            If TypeOf (_result) Is Boolean Then
                If CType(_result, Boolean) = True Then
                    ' Both buttons are disabled and the reason panel is closed so the cancelled
                    ' GRN cannot be saved or cancelled again from this page.
                    btnDelete.Disabled = True
                    BTNSave.Disabled = True
                    divCancelReason.Visible = False
                    txtCancelReason.Value = String.Empty
                    lblCancel.InnerText = "Cancelled"
                    _genFun.RunScript(Me, "ShowError('Info','Data Cancelled Successfully');", False)
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Item already issued');", False)
                End If
            Else
                ' The returned message is JavaScript-encoded so quotes or line breaks in it cannot
                ' break the ShowError string literal.
                _genFun.RunScript(Me, "ShowError('Warning','" & HttpUtility.JavaScriptStringEncode(Convert.ToString(_result)) & "');", False)
            End If
        Else
            _genFun.RunScript(Me, "ShowError('Warning','Enter cancel reason');", False)
        End If
    End Sub

    Public Function GetSTripPackCounts(ByVal itemcode As String) As GrnStripPack
        Dim _retval As New GrnStripPack
        Dim dt As New DataTable
        Dim _pharm As New PharmacyStoreBLL
        ' The store counter is read through HttpContext.Current.Session, and the item is looked up
        ' by item code.
        dt = _pharm.GetItemisedDetailsForGRN(Trim(HttpContext.Current.Session("StoreCounter")), itemcode, "ItCode", False, "")
        ' With no matching row, the newly created GrnStripPack is returned without setting its
        ' counts.
        If dt.Rows.Count > 0 Then
            With _retval
                ' Counts of zero, negative or non-numeric values fall back to 1. For example,
                ' ITN_STRIP "0" gives 1 and "10" gives 10.
                .StripCnt = IIf(CInt(Val(dt.Rows(0).Item("ITN_STRIP"))) > 0, CInt(Val(dt.Rows(0).Item("ITN_STRIP"))), 1)
                .PackCnt = IIf(CInt(Val(dt.Rows(0).Item("ITN_PACK"))) > 0, CInt(Val(dt.Rows(0).Item("ITN_PACK"))), 1)
            End With
        End If
        Return _retval
    End Function

    Protected Sub rptDisplayEnteredBatch_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptDisplayEnteredBatch.ItemCommand
        Try
            ' Only the "OtherCharges" command is handled, and other command names are ignored.
            Select Case e.CommandName
                Case "OtherCharges"
                    Dim _slno As Integer = 0
                    Dim _list_othercharges As List(Of ItemWiseOtherCharges)
                    With rptDisplayEnteredBatch
                        For _k As Integer = 0 To .Items.Count - 1
                            ' The row is matched by comparing its hidSlno hidden value with the
                            ' command argument.
                            If CType(.Items(_k).FindControl("hidSlno"), HtmlInputHidden).Value = e.CommandArgument Then
                                Dim rptItemOtherCharges As Repeater = CType(.Items(_k).FindControl("rptItemOtherChargesInBatchRow"), Repeater)
                                Dim objItemOtherCharges As ItemWiseOtherCharges
                                _list_othercharges = New List(Of ItemWiseOtherCharges)
                                ' Numbering restarts at 1 for the matched row's charges, so Slno
                                ' reflects position, not any stored number.
                                _slno = 0
                                For Each rw As RepeaterItem In rptItemOtherCharges.Items
                                    _slno += 1
                                    objItemOtherCharges = New ItemWiseOtherCharges
                                    With objItemOtherCharges
                                        .Slno = _slno
                                        .ChargesCode = CType(rw.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                        .ChargesName = CType(rw.FindControl("hidChargesName"), HtmlInputHidden).Value
                                        .ChargesAlias = CType(rw.FindControl("hidAlias"), HtmlInputHidden).Value
                                        .Amount = CType(rw.FindControl("hidAmount"), HtmlInputHidden).Value
                                    End With
                                    _list_othercharges.Add(objItemOtherCharges)
                                Next
                                rptOtherChargesForItem.DataSource = _list_othercharges
                                rptOtherChargesForItem.DataBind()
                                divOtherChargesForItem.Visible = True
                                BTNselectItemOtherCharges.Visible = False
                                BTNselectItemOtherChargesItemWise.Visible = False
                            End If
                        Next
                    End With
                    ' The overlay script runs even when no row matched, in which case the popup
                    ' shows whatever was last bound.
                    _genFun.RunScript(Me, "hideOC();showOverLayDiv('otherCharges');", True)
            End Select
        Catch ex As Exception
            ' Any failure while reading the row controls produces this generic warning, and the
            ' exception detail is not shown.
            _genFun.RunScript(Me, "ShowError('Warning','Failed to load Other Charges');", True)
        End Try
    End Sub

End Class
