' Sets up the goods received note page and decides which of its modes it runs in. On the first
' request it prepares the empty repeaters and hidden settings, then branches on the editmode query
' value. "Y" edits a saved GRN, "V" and "R" open one for viewing, and anything else starts a new
' GRN. After that it applies rights and hospital selection, and locks saving and row editing when
' the GRN has already been issued. On every request, postbacks included, it adjusts the footer
' entry row, the GST fields and the hold button through client script.
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Core
Imports System.Math

Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _genFun.CheckSession()
        If Not Page.IsPostBack Then
            ' The repeaters, decimal settings and GRN parameters are prepared the same way for
            ' every mode, before any saved GRN is loaded into the page.
            InitializeRepeater()

            Me.InitializeBatchPopupRepeater("N")
            InitializeBatchPopupRepeater("Y")
            Me.InitializeOtherChargesPopupRepeater()
            Me.InitializeOtherChargesCommonRepeater()
            InitializeTemporaryGRNrepeater()
            Me.GetDecimalInformationToHiddenFields()
            GetGRNbasedParameters()
            ShowUpdatedAmount()
            ' Approval defaults to "N" and is read only after LoadSavedGRN has run, so a new GRN
            ' is always treated as unapproved.
            hdnGRNapproved.Value = "N"

            ' A "Y" edit mode means editing a saved GRN identified by the pucslno query value,
            ' which is also kept in hdnPucSlNo.
            If Len(Trim(Request("editmode"))) > 0 AndAlso Trim(Request("editmode")) = "Y" Then
                hdnPucSlNo.Value = Request("pucslno")
                btnPrint.Visible = True
                If hidbarcodeprint.Value = "Y" Then
                    btnBarPrint.Visible = True
                Else
                    btnBarPrint.Visible = False
                End If

                btnDelete.Visible = True
                txtCashDicountPer.Disabled = False
                txtCashDicountAmount.Disabled = False
                hdnEditMode.Value = "Y" 'TO FLAG WHETHER EDIT TYPE
                Me.LoadSavedGRN(Trim(Request("pucslno")))
                ' For an approved GRN, printing is enabled and conversion is allowed unless
                ' ViewState("Issued") is "Y". That value is not set in this method, so it must
                ' already be present when this check runs.
                If hdnGRNapproved.Value = "Y" Then
                    If Me.ViewState("Issued") = "Y" Then
                        btnDelete.Disabled = True
                        BTNConvert.Disabled = True
                    Else
                        BTNConvert.Disabled = False
                    End If
                    btnPrint.Disabled = False
                    btnBarPrint.Disabled = False
                Else
                    ' For an unapproved GRN, conversion and both print buttons stay disabled
                    ' whether or not it has been issued.
                    If Me.ViewState("Issued") = "Y" Then
                        btnDelete.Disabled = True
                    End If


                    BTNConvert.Disabled = True
                    btnPrint.Disabled = True
                    btnBarPrint.Disabled = True
                End If

                Me.loadBatchInfo()
                ' Client scripts are registered in this order, so totals are recalculated before
                ' the first row is selected.
                _genFun.RunScript(Me, "TotalAmtAfDel();", True)
                _genFun.RunScript(Me, "clickfirstrow();", True)

                DivOfferItem.Visible = True

            ElseIf Len(Trim(Request("editmode"))) > 0 AndAlso Trim(Request("editmode")) = "V" Then
                btnPrint.Visible = False
                btnBarPrint.Visible = False
                hdnPucSlNo.Value = Request("pucslno")
                hdnEditMode.Value = "V"
                txtCashDicountPer.Disabled = False
                txtCashDicountAmount.Disabled = False
                Me.LoadSavedGRN(Trim(Request("pucslno")))
                Me.loadBatchInfo()
                DivOfferItem.Visible = True
                If hdnGRNapproved.Value = "Y" Then
                    BTNConvert.Disabled = False
                Else
                    BTNConvert.Disabled = True
                End If
                _genFun.RunScript(Me, "clickfirstrow();", True)
            ElseIf Len(Trim(Request("editmode"))) > 0 AndAlso Trim(Request("editmode")) = "R" Then
                btnPrint.Visible = False
                btnBarPrint.Visible = False


                hdnEditMode.Value = "V"
                txtCashDicountPer.Disabled = False
                txtCashDicountAmount.Disabled = False
                Me.LoadSavedGRN(Trim(Request("pucslno")))
                Me.loadBatchInfo()
                DivOfferItem.Visible = False
                _genFun.RunScript(Me, "clickfirstrow();", True)
            Else
                btnDelete.Visible = False
                btnPrint.Visible = False
                btnBarPrint.Visible = False


                lblCancel.InnerText = String.Empty
                hdnEditMode.Value = "N"
                txtCashDicountPer.Disabled = True
                txtCashDicountAmount.Disabled = True

                ' A new GRN gets today's date as its document, bill and received dates, formatted
                ' as dd/MM/yyyy.
                txtDate.Value = _genFun.GetDateString(Now.Date, "dd/MM/yyyy")
                txtBillDate.Value = _genFun.GetDateString(Now.Date, "dd/MM/yyyy")
                txtReceivedOn.Value = _genFun.GetDateString(Now.Date, "dd/MM/yyyy")

                Dim dt As New DataTable
                ' The next purchase number comes from the session's store counter. If no row is
                ' returned, the document number is left empty and editable.
                dt = New PharmacyStoreBLL().GetPurchaseNO(Trim(Session("StoreCounter")))
                If dt.Rows.Count > 0 Then

                    txtDocNo.Value = dt.Rows(0)("purchasenum")
                    txtDocNo.Disabled = True
                End If
                DivOfferItem.Visible = False

            End If


            LoadRights()
            ' This is cleared before the issued check below, so Val("") gives 0 there and the row
            ' images are always hidden on this pass.
            hdnHeldPucSlNo.Value = ""
            LoadHospital()
            Dim setdto As HospitalSettingsDto = New SettingsBLL().GetHospitalSettings()
            If Not IsNothing(setdto) Then
                Me.ViewState("CentralHospital") = setdto.CentralStore
            End If
            ' When the settings cannot be read, ViewState("CentralHospital") stays Nothing, which
            ' converts to False and leaves the hospital list disabled.
            If Me.ViewState("CentralHospital") Then
                Me.ddlHospital.Enabled = True
            Else
                Me.ddlHospital.Enabled = False
            End If
            Dim pbll As New PharmacyStoreBLL

            If Len(Trim(Request("pucslno"))) > 0 Then
                ' An issued GRN is locked against delete, convert and save unless
                ' SkipStockChecking returns True.
                If pbll.CheckGRNIssued(Trim(Request("pucslno"))) AndAlso (Me.SkipStockChecking() = False) Then
                    btnDelete.Disabled = True
                    BTNConvert.Disabled = True
                    BTNSave.Disabled = True
                    If Val(Trim(hdnHeldPucSlNo.Value)) <= 0 Then
                        For Each grow As RepeaterItem In rptGrnItems.Items
                            DirectCast(grow.FindControl("ImageButton1"), Image).Visible = False
                            DirectCast(grow.FindControl("imgDelete"), Image).Visible = False
                            DirectCast(grow.FindControl("ImgBtnAddBatch"), Image).Visible = False
                        Next
                    End If
                    ' The repeater's last control is its footer item, whose lstrow holds the row
                    ' for adding new items; hiding it stops new lines being entered.
                    DirectCast(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("lstrow"), HtmlTableRow).Visible = False

                End If
            End If
        End If

        ' This runs on postbacks as well. A GRN raised from a purchase order with BlockAdd=Y
        ' cannot take new items typed into the footer row.
        If hidFromPO.Value <> "" And Request("BlockAdd") = "Y" Then
            DirectCast(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemName"), HtmlInputText).Disabled = True
            DirectCast(rptGrnItems.Controls(rptGrnItems.Controls.Count - 1).Controls(0).FindControl("txtFitemCode"), HtmlInputText).Disabled = True
        End If

        ' GST mode shows the tax display and hides the select-all checkboxes. Without it, the
        ' interstate option and the GST fields are disabled.
        If hidGST.Value = "Y" Then
            _genFun.RunScript(Me, "EnableGSTfields();EnableIGSTfields();$('.chkAllTmpGRN').css('display','none');$('.chkAllPO').css('display','none');", True)
            DivGSTtaxDisplay.Visible = True
        Else
            chkGstInterState.Disabled = True

            DivGSTtaxDisplay.Visible = False
            _genFun.RunScript(Me, "DisableGSTfields();", True)
        End If

        ' The hold button is hidden whenever pucslno is present in the query, even with an empty
        ' value, or when editing a saved GRN.
        If Not IsNothing(Request("pucslno")) Or hdnEditMode.Value = "Y" Then
            _genFun.RunScript(Me, "$('.holdbtn').css('display','none');", True)
        End If
    End Sub

End Class
