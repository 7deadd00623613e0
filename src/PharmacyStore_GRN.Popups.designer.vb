Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    '''<summary>
    '''txtOrginalAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOrginalAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''TdItemInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TdItemInformation As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''TdLastPurchaseDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TdLastPurchaseDetails As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''hdnPOPUPMode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnPOPUPMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnslnoforOC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnslnoforOC As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidFrom control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidFrom As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''rptPOPUPGrnBatches control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptPOPUPGrnBatches As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''BTNselectBatches control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNselectBatches As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''updPOPUP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents updPOPUP As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''divBatchInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divBatchInfo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ImgOtherChargesClose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImgOtherChargesClose As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''hdnOtherChargesForItemMode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnOtherChargesForItemMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''rptOtherChargesForItem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptOtherChargesForItem As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''updOtherChargesForItem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents updOtherChargesForItem As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''BTNselectItemOtherCharges control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNselectItemOtherCharges As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BTNselectItemOtherChargesItemWise control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNselectItemOtherChargesItemWise As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''divOtherChargesForItem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divOtherChargesForItem As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnCloseApplyCommonCharges control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCloseApplyCommonCharges As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''rptCommonCharges control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptCommonCharges As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''BTNCommonChargeApply control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNCommonChargeApply As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''divApplyCommonCharges control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divApplyCommonCharges As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnDiscountApplyClose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDiscountApplyClose As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''txtEachDisPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEachDisPer As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtEachDisAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEachDisAmt As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''BTNeachDiscountApply control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNeachDiscountApply As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''divApplyDiscount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divApplyDiscount As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btncloseOfferitems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btncloseOfferitems As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''rptofferitems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptofferitems As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''divrepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divrepeater As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divOfferItems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divOfferItems As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hidLBLtotalFirst control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidLBLtotalFirst As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidAmtDecimal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidAmtDecimal As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidItemDecimal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidItemDecimal As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidTotalDecimal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidTotalDecimal As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidItemExpiry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidItemExpiry As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidExpiryGrace control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidExpiryGrace As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidItemListing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidItemListing As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidexpbatch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidexpbatch As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidPOValidation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidPOValidation As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidActiveItem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidActiveItem As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidCess control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidCess As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidGST As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidGrnQtyDecimal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidGrnQtyDecimal As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidbarcodeprint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidbarcodeprint As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidbarcodeqty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidbarcodeqty As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''BTNforRetreiveData control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNforRetreiveData As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnForOfferItems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnForOfferItems As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BTNforCalDiscount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNforCalDiscount As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BTNbatchReset control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNbatchReset As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BTNresetTax control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNresetTax As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''hidQuantityRound control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidQuantityRound As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''btnCloseTemporaryGRN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCloseTemporaryGRN As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''rptTemporaryGRN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptTemporaryGRN As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''BTNloadTemporaryGRN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNloadTemporaryGRN As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BTNRefreshTemporaryGRN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNRefreshTemporaryGRN As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''divTemporaryGRN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divTemporaryGRN As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnClosePurchaseOrder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnClosePurchaseOrder As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''rptPurchaseOrder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptPurchaseOrder As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''BTNloadPurchaseOrder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNloadPurchaseOrder As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BTNRefreshPurchaseOrder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BTNRefreshPurchaseOrder As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''divPurchaseOrder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divPurchaseOrder As Global.System.Web.UI.HtmlControls.HtmlGenericControl

End Class
