Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    '''<summary>
    '''UpdateProgress1 control.
    '''</summary>
    Protected WithEvents UpdateProgress1 As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''txtDocNo control.
    '''</summary>
    Protected WithEvents txtDocNo As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtDate control.
    '''</summary>
    Protected WithEvents txtDate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''DRPtype control.
    '''</summary>
    Protected WithEvents DRPtype As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtReceivedOn control.
    '''</summary>
    Protected WithEvents txtReceivedOn As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtSupplierName control.
    '''</summary>
    Protected WithEvents txtSupplierName As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''hidSupplierName control.
    '''</summary>
    Protected WithEvents hidSupplierName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidSupplierCode control.
    '''</summary>
    Protected WithEvents hidSupplierCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidIGSTsupplier control.
    '''</summary>
    Protected WithEvents hidIGSTsupplier As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidSupplierGSTtin control.
    '''</summary>
    Protected WithEvents hidSupplierGSTtin As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnPendPO control.
    '''</summary>
    Protected WithEvents hdnPendPO As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnPendTempGRN control.
    '''</summary>
    Protected WithEvents hdnPendTempGRN As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''txtManufacturerName control.
    '''</summary>
    Protected WithEvents txtManufacturerName As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''hidManufacturerName control.
    '''</summary>
    Protected WithEvents hidManufacturerName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidManufacturerCode control.
    '''</summary>
    Protected WithEvents hidManufacturerCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''txtDescription control.
    '''</summary>
    Protected WithEvents txtDescription As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''txtBillDate control.
    '''</summary>
    Protected WithEvents txtBillDate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtInvoiceNo control.
    '''</summary>
    Protected WithEvents txtInvoiceNo As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''hidInvoiceNo control.
    '''</summary>
    Protected WithEvents hidInvoiceNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''BTNfrmPO control.
    '''</summary>
    Protected WithEvents BTNfrmPO As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BTNfrmTmpGRN control.
    '''</summary>
    Protected WithEvents BTNfrmTmpGRN As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BTNfrmHeldGRN control.
    '''</summary>
    Protected WithEvents BTNfrmHeldGRN As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''chkCess control.
    '''</summary>
    Protected WithEvents chkCess As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''chkGstInterState control.
    '''</summary>
    Protected WithEvents chkGstInterState As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''txtBillAmount control.
    '''</summary>
    Protected WithEvents txtBillAmount As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtCashDicountPer control.
    '''</summary>
    Protected WithEvents txtCashDicountPer As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtCashDicountAmount control.
    '''</summary>
    Protected WithEvents txtCashDicountAmount As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''LBLtotal control.
    '''</summary>
    Protected WithEvents LBLtotal As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''hidTotBeforeRound control.
    '''</summary>
    Protected WithEvents hidTotBeforeRound As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LBLamount control.
    '''</summary>
    Protected WithEvents LBLamount As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBLtax control.
    '''</summary>
    Protected WithEvents LBLtax As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBLcess control.
    '''</summary>
    Protected WithEvents LBLcess As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBLotherAmt control.
    '''</summary>
    Protected WithEvents LBLotherAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''hidOtherChargeCommon control.
    '''</summary>
    Protected WithEvents hidOtherChargeCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidITOtherCharge control.
    '''</summary>
    Protected WithEvents hidITOtherCharge As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''DivOfferItem control.
    '''</summary>
    Protected WithEvents DivOfferItem As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DivFunctionKeys control.
    '''</summary>
    Protected WithEvents DivFunctionKeys As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblCGSTmain control.
    '''</summary>
    Protected WithEvents lblCGSTmain As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBLvalueCGST control.
    '''</summary>
    Protected WithEvents LBLvalueCGST As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBLvalueSGST control.
    '''</summary>
    Protected WithEvents LBLvalueSGST As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DivGSTtaxDisplay control.
    '''</summary>
    Protected WithEvents DivGSTtaxDisplay As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdnMode control.
    '''</summary>
    Protected WithEvents hdnMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnLastEditItem control.
    '''</summary>
    Protected WithEvents hdnLastEditItem As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnSavedBatches control.
    '''</summary>
    Protected WithEvents hdnSavedBatches As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnSavedItems control.
    '''</summary>
    Protected WithEvents hdnSavedItems As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnpopupbatchmode control.
    '''</summary>
    Protected WithEvents hdnpopupbatchmode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hiddenIteCode control.
    '''</summary>
    Protected WithEvents hiddenIteCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hiddenItemName control.
    '''</summary>
    Protected WithEvents hiddenItemName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''btnshowbatch control.
    '''</summary>
    Protected WithEvents btnshowbatch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''hdnslno control.
    '''</summary>
    Protected WithEvents hdnslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''rptGrnItems control.
    '''</summary>
    Protected WithEvents rptGrnItems As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''divGrnItems control.
    '''</summary>
    Protected WithEvents divGrnItems As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''updPanel1 control.
    '''</summary>
    Protected WithEvents updPanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''hdnDisplayEnteredBatchMode control.
    '''</summary>
    Protected WithEvents hdnDisplayEnteredBatchMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''rptDisplayEnteredBatch control.
    '''</summary>
    Protected WithEvents rptDisplayEnteredBatch As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''updDisplayEnteredBatch control.
    '''</summary>
    Protected WithEvents updDisplayEnteredBatch As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''hdnLastPurchaseData control.
    '''</summary>
    Protected WithEvents hdnLastPurchaseData As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnPucSlNo control.
    '''</summary>
    Protected WithEvents hdnPucSlNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnHeldPucSlNo control.
    '''</summary>
    Protected WithEvents hdnHeldPucSlNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnGRNapproved control.
    '''</summary>
    Protected WithEvents hdnGRNapproved As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnStockApprovalParam control.
    '''</summary>
    Protected WithEvents hdnStockApprovalParam As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''CloseButton control.
    '''</summary>
    Protected WithEvents CloseButton As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnBarPrint control.
    '''</summary>
    Protected WithEvents btnBarPrint As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnPrint control.
    '''</summary>
    Protected WithEvents btnPrint As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnDelete control.
    '''</summary>
    Protected WithEvents btnDelete As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BTNSave control.
    '''</summary>
    Protected WithEvents BTNSave As Global.System.Web.UI.HtmlControls.HtmlButton

    '''<summary>
    '''BTNConvert control.
    '''</summary>
    Protected WithEvents BTNConvert As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''lblCancel control.
    '''</summary>
    Protected WithEvents lblCancel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnTc control.
    '''</summary>
    Protected WithEvents btnTc As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''IMGhold control.
    '''</summary>
    Protected WithEvents IMGhold As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''divFooterTools control.
    '''</summary>
    Protected WithEvents divFooterTools As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnBatchClose control.
    '''</summary>
    Protected WithEvents btnBatchClose As Global.System.Web.UI.WebControls.ImageButton
End Class
