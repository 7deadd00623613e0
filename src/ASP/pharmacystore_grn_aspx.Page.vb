Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Assembles the page's full control tree and hooks it into the page lifecycle.
    ''' FrameworkInitialize points the page at its shared string resource and then calls
    ''' __BuildControlTree, which writes the doctype and html literals, the head from
    ''' __BuildControl__control2, and form1. form1 holds ScriptManager1, UpdateProgress1, the
    ''' UpdHome update panel and the hidden divCancelReason popup. UpdHome's content template,
    ''' __BuildControl__control9, lays out header inputs, totals, updPanel1 with the item grid,
    ''' popup divs and many hidden inputs, interleaving server controls with static markup. The
    ''' order of the AddParsedSubObject calls is the render order.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Both fields are Shared, so every request for this page type uses the same objects.
    ''' FrameworkInitialize hands them to SetStringResourcePointer and AddWrappedFileDependencies.
    ''' </summary>
    Private Shared __fileDependencies As Object


    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(ByVal __ctrl As Control)
        Dim ctlTxtDocNo As HtmlInputText
        Dim ctlHdnPendPO, ctlHdnPendTempGRN As HtmlInputHidden
        Dim ctlTxtManufacturerName As HtmlInputText
        Dim ctlHidManufacturerName, ctlHidManufacturerCode As HtmlInputHidden
        Dim ctlTxtDescription As HtmlTextArea
        Dim ctlTxtBillDate, ctlTxtInvoiceNo As HtmlInputText
        Dim ctlHidInvoiceNo As HtmlInputHidden
        Dim ctlBtnFrmPO As Button
        Dim ctlTxtDate As HtmlInputText
        Dim ctlBtnFrmTmpGRN, ctlBtnFrmHeldGRN As Button
        Dim ctlChkCess, ctlChkGstInterState As HtmlInputCheckBox
        Dim ctlTxtBillAmount, ctlTxtCashDicountPer, ctlTxtCashDicountAmount As HtmlInputText
        Dim ctlLblTotal As Label
        Dim ctlHidTotBeforeRound As HtmlInputHidden
        Dim ctlLblAmount As Label
        Dim ctlDrpType As DropDownList
        Dim ctlLblTax, ctlLblCess, ctlLblOtherAmt As Label
        Dim ctlHidOtherChargeCommon, ctlHidITOtherCharge As HtmlInputHidden
        Dim ctlDivFunctionKeys, ctlDivGSTtaxDisplay As HtmlGenericControl
        Dim ctlUpdPanel1, ctlUpdDisplayEnteredBatch As UpdatePanel
        Dim ctlDivFooterTools As HtmlGenericControl
        Dim ctlTxtReceivedOn As HtmlInputText
        Dim ctlDivBatchInfo, ctlDivOtherChargesForItem, ctlDivApplyCommonCharges, ctlDivApplyDiscount, ctlDivOfferItems As HtmlGenericControl
        Dim ctlHidLBLtotalFirst, ctlHidAmtDecimal, ctlHidItemDecimal, ctlHidTotalDecimal, ctlHidItemExpiry As HtmlInputHidden
        Dim ctlTxtSupplierName As HtmlInputText
        Dim ctlHidExpiryGrace, ctlHidItemListing, ctlHidExpBatch, ctlHidPOValidation, ctlHidActiveItem, ctlHidCess, ctlHidGST, ctlHidGrnQtyDecimal, ctlHidBarcodePrint, ctlHidBarcodeQty, ctlHidSupplierName As HtmlInputHidden
        Dim ctlBtnForRetreiveData, ctlBtnForOfferItems, ctlBtnForCalDiscount, ctlBtnBatchReset, ctlBtnResetTax As Button
        Dim ctlHidQuantityRound As HtmlInputHidden
        Dim ctlDivTemporaryGRN, ctlDivPurchaseOrder, ctlDivPOList, ctlDivBarcodePrint As HtmlGenericControl
        Dim ctlHidSupplierCode, ctlHdnYesNo, ctlHdnMarkedPOs, ctlHidFromPO As HtmlInputHidden
        Dim ctlBtnActivateYesNo, ctlBtnPrintBarcode As HtmlInputButton
        Dim ctlHdnEditMode, ctlHidEditBatchCliked As HtmlInputHidden
        Dim ctlDivHeldGRN, ctlDivDirectIssue As HtmlGenericControl
        Dim ctlHidIGSTsupplier, ctlHidSupplierGSTtin As HtmlInputHidden
        ' The locals only hold each control between building it and adding it. Page code reaches
        ' controls through page fields, such as updPanel1, which __BuildControlupdPanel1 assigns.
        Dim parser As IParserAccessor = __ctrl
        ' Each resource-based literal is a block of static layout markup taken from the string
        ' resource. It resolves only because FrameworkInitialize set the resource pointer before
        ' the tree was built.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(267377, 1071, True))
        ctlTxtDocNo = __BuildControltxtDocNo()
        parser.AddParsedSubObject(ctlTxtDocNo)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(268448, 286, True))
        ctlTxtDate = __BuildControltxtDate()
        parser.AddParsedSubObject(ctlTxtDate)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(268734, 286, True))
        ctlDrpType = __BuildControlDRPtype()
        parser.AddParsedSubObject(ctlDrpType)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(269020, 293, True))
        ctlTxtReceivedOn = __BuildControltxtReceivedOn()
        parser.AddParsedSubObject(ctlTxtReceivedOn)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(269313, 343, True))
        ctlTxtSupplierName = __BuildControltxtSupplierName()
        parser.AddParsedSubObject(ctlTxtSupplierName)
        ' Plain whitespace literals like this one only reproduce source indentation between
        ' controls.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ' The supplier text box is followed by five hidden companions: name, code, IGST flag, GST
        ' number, and the two pending-document flags. They render directly after the visible name.
        ctlHidSupplierName = __BuildControlhidSupplierName()
        parser.AddParsedSubObject(ctlHidSupplierName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHidSupplierCode = __BuildControlhidSupplierCode()
        parser.AddParsedSubObject(ctlHidSupplierCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHidIGSTsupplier = __BuildControlhidIGSTsupplier()
        parser.AddParsedSubObject(ctlHidIGSTsupplier)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHidSupplierGSTtin = __BuildControlhidSupplierGSTtin()
        parser.AddParsedSubObject(ctlHidSupplierGSTtin)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHdnPendPO = __BuildControlhdnPendPO()
        parser.AddParsedSubObject(ctlHdnPendPO)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHdnPendTempGRN = __BuildControlhdnPendTempGRN()
        parser.AddParsedSubObject(ctlHdnPendTempGRN)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(269656, 306, True))
        ctlTxtManufacturerName = __BuildControltxtManufacturerName()
        parser.AddParsedSubObject(ctlTxtManufacturerName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHidManufacturerName = __BuildControlhidManufacturerName()
        parser.AddParsedSubObject(ctlHidManufacturerName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHidManufacturerCode = __BuildControlhidManufacturerCode()
        parser.AddParsedSubObject(ctlHidManufacturerCode)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(269962, 392, True))
        ctlTxtDescription = __BuildControltxtDescription()
        parser.AddParsedSubObject(ctlTxtDescription)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(270354, 291, True))
        ctlTxtBillDate = __BuildControltxtBillDate()
        parser.AddParsedSubObject(ctlTxtBillDate)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(270645, 290, True))
        ctlTxtInvoiceNo = __BuildControltxtInvoiceNo()
        parser.AddParsedSubObject(ctlTxtInvoiceNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ctlHidInvoiceNo = __BuildControlhidInvoiceNo()
        parser.AddParsedSubObject(ctlHidInvoiceNo)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(270935, 690, True))
        ctlBtnFrmPO = __BuildControlBTNfrmPO()
        parser.AddParsedSubObject(ctlBtnFrmPO)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(271625, 384, True))
        ctlBtnFrmTmpGRN = __BuildControlBTNfrmTmpGRN()
        parser.AddParsedSubObject(ctlBtnFrmTmpGRN)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        ctlBtnFrmHeldGRN = __BuildControlBTNfrmHeldGRN()
        parser.AddParsedSubObject(ctlBtnFrmHeldGRN)
        ' Closes a div after the BTNfrm buttons and opens a floated bold span that holds chkCess
        ' and chkGstInterState.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </div>" & vbCrLf & "                                            <span style=""position: relative; font-weight: bold;float:left;margin-left:1em;"">" & vbCrLf & "                                                "))
        ctlChkCess = __BuildControlchkCess()
        parser.AddParsedSubObject(ctlChkCess)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(272009, 375, True))
        ctlChkGstInterState = __BuildControlchkGstInterState()
        parser.AddParsedSubObject(ctlChkGstInterState)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(272384, 538, True))
        ctlTxtBillAmount = __BuildControltxtBillAmount()
        parser.AddParsedSubObject(ctlTxtBillAmount)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(272922, 1718, True))
        ctlTxtCashDicountPer = __BuildControltxtCashDicountPer()
        parser.AddParsedSubObject(ctlTxtCashDicountPer)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(274640, 935, True))
        ctlTxtCashDicountAmount = __BuildControltxtCashDicountAmount()
        parser.AddParsedSubObject(ctlTxtCashDicountAmount)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(275575, 920, True))
        ctlLblTotal = __BuildControlLBLtotal()
        parser.AddParsedSubObject(ctlLblTotal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        ' hidTotBeforeRound sits right after LBLtotal, so the displayed total and its value before
        ' rounding render side by side.
        ctlHidTotBeforeRound = __BuildControlhidTotBeforeRound()
        parser.AddParsedSubObject(ctlHidTotBeforeRound)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(276495, 1403, True))
        ctlLblAmount = __BuildControlLBLamount()
        parser.AddParsedSubObject(ctlLblAmount)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(277898, 903, True))
        ctlLblTax = __BuildControlLBLtax()
        parser.AddParsedSubObject(ctlLblTax)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(278801, 896, True))
        ctlLblCess = __BuildControlLBLcess()
        parser.AddParsedSubObject(ctlLblCess)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(279697, 889, True))
        ctlLblOtherAmt = __BuildControlLBLotherAmt()
        parser.AddParsedSubObject(ctlLblOtherAmt)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        ctlHidOtherChargeCommon = __BuildControlhidOtherChargeCommon()
        parser.AddParsedSubObject(ctlHidOtherChargeCommon)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        ctlHidITOtherCharge = __BuildControlhidITOtherCharge()
        parser.AddParsedSubObject(ctlHidITOtherCharge)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(280586, 793, True))
        ctlDivFunctionKeys = __BuildControlDivFunctionKeys()
        parser.AddParsedSubObject(ctlDivFunctionKeys)
        ' Closes the nested table around DivFunctionKeys and opens a two-column cell for
        ' DivGSTtaxDisplay. These tags have to stay balanced with the resource blocks that opened
        ' them.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          </td>" & vbCrLf & "                          </tr></table>" & vbCrLf & "                        </td>" & vbCrLf & "                        <td colspan=""2"">" & vbCrLf & "                        "))
        ctlDivGSTtaxDisplay = __BuildControlDivGSTtaxDisplay()
        parser.AddParsedSubObject(ctlDivGSTtaxDisplay)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                        </tr>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                        <tr>" & vbCrLf & "                            <td colspan=""3"">" & vbCrLf & "                                "))
        ' updPanel1, which holds the item grid, sits inside UpdHome's content. Rendering UpdHome's
        ' content therefore also renders the grid's panel.
        ctlUpdPanel1 = __BuildControlupdPanel1()
        parser.AddParsedSubObject(ctlUpdPanel1)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(281379, 800, True))
        ctlUpdDisplayEnteredBatch = __BuildControlupdDisplayEnteredBatch()
        parser.AddParsedSubObject(ctlUpdDisplayEnteredBatch)
        ' Closes the main layout table and its div, so divFooterTools and the popup divs that
        ' follow render outside that table but still inside UpdHome.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </div>" & vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & "                    "))
        ctlDivFooterTools = __BuildControldivFooterTools()
        parser.AddParsedSubObject(ctlDivFooterTools)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlDivBatchInfo = __BuildControldivBatchInfo()
        parser.AddParsedSubObject(ctlDivBatchInfo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlDivOtherChargesForItem = __BuildControldivOtherChargesForItem()
        parser.AddParsedSubObject(ctlDivOtherChargesForItem)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlDivApplyCommonCharges = __BuildControldivApplyCommonCharges()
        parser.AddParsedSubObject(ctlDivApplyCommonCharges)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlDivApplyDiscount = __BuildControldivApplyDiscount()
        parser.AddParsedSubObject(ctlDivApplyDiscount)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlDivOfferItems = __BuildControldivOfferItems()
        parser.AddParsedSubObject(ctlDivOfferItems)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(282179, 301, True))
        ' From here to hidQuantityRound, the template adds hidden inputs and server buttons with
        ' no visible layout between them, only indentation literals.
        ctlHidLBLtotalFirst = __BuildControlhidLBLtotalFirst()
        parser.AddParsedSubObject(ctlHidLBLtotalFirst)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidAmtDecimal = __BuildControlhidAmtDecimal()
        parser.AddParsedSubObject(ctlHidAmtDecimal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidItemDecimal = __BuildControlhidItemDecimal()
        parser.AddParsedSubObject(ctlHidItemDecimal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidTotalDecimal = __BuildControlhidTotalDecimal()
        parser.AddParsedSubObject(ctlHidTotalDecimal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidItemExpiry = __BuildControlhidItemExpiry()
        parser.AddParsedSubObject(ctlHidItemExpiry)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidExpiryGrace = __BuildControlhidExpiryGrace()
        parser.AddParsedSubObject(ctlHidExpiryGrace)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidItemListing = __BuildControlhidItemListing()
        parser.AddParsedSubObject(ctlHidItemListing)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 "))
        ctlHidExpBatch = __BuildControlhidexpbatch()
        parser.AddParsedSubObject(ctlHidExpBatch)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 "))
        ctlHidPOValidation = __BuildControlhidPOValidation()
        parser.AddParsedSubObject(ctlHidPOValidation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidActiveItem = __BuildControlhidActiveItem()
        parser.AddParsedSubObject(ctlHidActiveItem)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidCess = __BuildControlhidCess()
        parser.AddParsedSubObject(ctlHidCess)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidGST = __BuildControlhidGST()
        parser.AddParsedSubObject(ctlHidGST)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidGrnQtyDecimal = __BuildControlhidGrnQtyDecimal()
        parser.AddParsedSubObject(ctlHidGrnQtyDecimal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 "))
        ctlHidBarcodePrint = __BuildControlhidbarcodeprint()
        parser.AddParsedSubObject(ctlHidBarcodePrint)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   "))
        ctlHidBarcodeQty = __BuildControlhidbarcodeqty()
        parser.AddParsedSubObject(ctlHidBarcodeQty)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlBtnForRetreiveData = __BuildControlBTNforRetreiveData()
        parser.AddParsedSubObject(ctlBtnForRetreiveData)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 "))
        ctlBtnForOfferItems = __BuildControlbtnForOfferItems()
        parser.AddParsedSubObject(ctlBtnForOfferItems)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlBtnForCalDiscount = __BuildControlBTNforCalDiscount()
        parser.AddParsedSubObject(ctlBtnForCalDiscount)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlBtnBatchReset = __BuildControlBTNbatchReset()
        parser.AddParsedSubObject(ctlBtnBatchReset)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlBtnResetTax = __BuildControlBTNresetTax()
        parser.AddParsedSubObject(ctlBtnResetTax)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidQuantityRound = __BuildControlhidQuantityRound()
        parser.AddParsedSubObject(ctlHidQuantityRound)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ' The popup containers for temporary GRN, purchase order, PO list and barcode printing are
        ' added in this order, after all the hidden inputs.
        ctlDivTemporaryGRN = __BuildControldivTemporaryGRN()
        parser.AddParsedSubObject(ctlDivTemporaryGRN)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlDivPurchaseOrder = __BuildControldivPurchaseOrder()
        parser.AddParsedSubObject(ctlDivPurchaseOrder)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlDivPOList = __BuildControldivPOList()
        parser.AddParsedSubObject(ctlDivPOList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                 "))
        ctlDivBarcodePrint = __BuildControlDivBarcodePrint()
        parser.AddParsedSubObject(ctlDivBarcodePrint)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(282480, 753, True))
        ctlHdnYesNo = __BuildControlhdnYesNo()
        parser.AddParsedSubObject(ctlHdnYesNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHdnMarkedPOs = __BuildControlhdnMarkedPOs()
        parser.AddParsedSubObject(ctlHdnMarkedPOs)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidFromPO = __BuildControlhidFromPO()
        parser.AddParsedSubObject(ctlHidFromPO)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ' BTNactivateYesNo and btnprintbarcode are HtmlInputButton controls, not the WebControls
        ' Button used for BTNforRetreiveData and the others above.
        ctlBtnActivateYesNo = __BuildControlBTNactivateYesNo()
        parser.AddParsedSubObject(ctlBtnActivateYesNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  "))
        ctlBtnPrintBarcode = __BuildControlbtnprintbarcode()
        parser.AddParsedSubObject(ctlBtnPrintBarcode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHdnEditMode = __BuildControlhdnEditMode()
        parser.AddParsedSubObject(ctlHdnEditMode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlHidEditBatchCliked = __BuildControlhidEditBatchCliked()
        parser.AddParsedSubObject(ctlHidEditBatchCliked)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                "))
        ctlDivHeldGRN = __BuildControldivHeldGRN()
        parser.AddParsedSubObject(ctlDivHeldGRN)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                    "))
        ctlDivDirectIssue = __BuildControlDivDIrectIssue()
        parser.AddParsedSubObject(ctlDivDirectIssue)
        ' The final indentation ends the template; DivDIrectIssue is the last control inside
        ' UpdHome.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdHome() As UpdatePanel
        Dim built As UpdatePanel
        Dim ctl As UpdatePanel = New UpdatePanel()
        ' The field is set before the template is attached. Controls inside the content template
        ' do not exist until UpdHome instantiates __BuildControl__control9.
        UpdHome = ctl
        ctl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
        ctl.ID = "UpdHome"
        built = ctl
        Return built
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtCancelReason() As HtmlTextArea
        Dim built As HtmlTextArea
        Dim ctl As HtmlTextArea = New HtmlTextArea()
        txtCancelReason = ctl
        ' Rows and Cols give a small default size, but the inline width of 94% and height of 4em
        ' set the size the browser actually shows.
        ctl.Rows = 2
        ctl.Cols = 2
        ctl.ID = "txtCancelReason"
        DirectCast(ctl, IAttributeAccessor).SetAttribute("style", "width: 94%;height:4em;")
        DirectCast(ctl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        ' maxlength is only an HTML attribute. Server code reading the Value property receives
        ' whatever text was posted.
        DirectCast(ctl, IAttributeAccessor).SetAttribute("maxlength", "50")
        built = ctl
        Return built
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnOkCancel() As HtmlInputButton
        Dim built As HtmlInputButton
        Dim ctl As HtmlInputButton = New HtmlInputButton()
        btnOkCancel = ctl
        ' With type button, a click does not submit form1 by itself. The control also starts
        ' hidden through display:none.
        DirectCast(ctl, IAttributeAccessor).SetAttribute("type", "button")
        ctl.ID = "btnOkCancel"
        DirectCast(ctl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctl.Value = "OK"
        DirectCast(ctl, IAttributeAccessor).SetAttribute("style", "display:none;")
        built = ctl
        Return built
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlHidden1() As HtmlInputHidden
        Dim built As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        Hidden1 = ctl
        DirectCast(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctl.ID = "Hidden1"
        ' Hidden1 and batchvisibility both start with an empty value.
        ctl.Value = ""
        built = ctl
        Return built
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbatchvisibility() As HtmlInputHidden
        Dim built As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        batchvisibility = ctl
        DirectCast(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctl.ID = "batchvisibility"
        ctl.Value = ""
        built = ctl
        Return built
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivCancelReason() As HtmlGenericControl
        Dim built As HtmlGenericControl
        Dim ctl As HtmlGenericControl = New HtmlGenericControl("div")
        divCancelReason = ctl
        ctl.ID = "divCancelReason"
        ' divCancelReason starts hidden. It is a direct child of form1, not of UpdHome, so partial
        ' updates of UpdHome leave it and its inputs untouched.
        DirectCast(ctl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Dim ctlTxtCancelReason As HtmlTextArea
        Dim ctlBtnOkCancel As HtmlInputButton
        Dim ctlHidden1, ctlBatchVisibility As HtmlInputHidden
        Dim parser As IParserAccessor = ctl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <table style=""width:100%;"">" & vbCrLf & "            <tr>" & vbCrLf & "              <td style=""width:30%;"">Enter Reason :" & vbCrLf & "                </td>" & vbCrLf & "                <td style=""width:70%;"">" & vbCrLf & "                    " & vbCrLf & "                    "))
        ctlTxtCancelReason = __BuildControltxtCancelReason()
        parser.AddParsedSubObject(ctlTxtCancelReason)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "            <tr>" & vbCrLf & "                    <td></td>" & vbCrLf & "                <td>" & vbCrLf & "                  " & vbCrLf & "                    "))
        ctlBtnOkCancel = __BuildControlbtnOkCancel()
        parser.AddParsedSubObject(ctlBtnOkCancel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & "        "))
        ctlHidden1 = __BuildControlHidden1()
        parser.AddParsedSubObject(ctlHidden1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
        ctlBatchVisibility = __BuildControlbatchvisibility()
        parser.AddParsedSubObject(ctlBatchVisibility)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        built = ctl
        Return built
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim built As HtmlForm
        Dim ctl As HtmlForm = New HtmlForm()
        form1 = ctl
        ctl.ID = "form1"
        ' autocomplete off asks browsers not to prefill or remember values for fields in this
        ' form.
        DirectCast(ctl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        Dim ctlScriptManager1 As ScriptManager
        Dim ctlUpdateProgress1 As UpdateProgress
        Dim ctlUpdHome As UpdatePanel
        Dim ctlDivCancelReason As HtmlGenericControl
        Dim parser As IParserAccessor = ctl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
        ' ScriptManager1 is added first, so it is in the tree before UpdateProgress1 and UpdHome,
        ' which both need a ScriptManager on the page.
        ctlScriptManager1 = __BuildControlScriptManager1()
        parser.AddParsedSubObject(ctlScriptManager1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        ctlUpdateProgress1 = __BuildControlUpdateProgress1()
        parser.AddParsedSubObject(ctlUpdateProgress1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
        ctlUpdHome = __BuildControlUpdHome()
        parser.AddParsedSubObject(ctlUpdHome)
        ' The ItemWiseSearch iframe is static markup rather than a server control, so no page
        ' field refers to it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <iframe id=""ItemWiseSearch"" width=""100%"" height=""100%"" style=""display: none;""></iframe>" & vbCrLf & "    </div>" & vbCrLf & "    "))
        ctlDivCancelReason = __BuildControldivCancelReason()
        parser.AddParsedSubObject(ctlDivCancelReason)
        ' divcancel holds a fixed delete-confirmation text. As plain markup, it has no page field
        ' either.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        <div id=""divcancel"" style=""display: none; font-size: 14px;"">" & vbCrLf & "            Are you sure want to delete?" & vbCrLf & "        </div>" & vbCrLf & "    "))
        built = ctl
        Return built
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As pharmacystore_grn_aspx)
        ' InitializeCulture runs before any control is built, so a culture chosen there is already
        ' in effect when the item rows format numbers and dates with CultureInfo.CurrentCulture.
        InitializeCulture()
        Dim ctlHead As HtmlHead
        Dim ctlForm1 As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        ' The doctype and html opening tag come first as one literal, then the head and body
        ' follow in that order.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        ctlHead = __BuildControl__control2()
        parser.AddParsedSubObject(ctlHead)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        ctlForm1 = __BuildControlform1()
        parser.AddParsedSubObject(ctlForm1)
        ' Trailing static markup after form1 comes from the string resource.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(283233, 305, True))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The base call runs first, then the resource pointer is set before __BuildControlTree.
        ' Building the tree calls CreateResourceBasedLiteralControl, which reads through that
        ' pointer, so swapping these steps breaks tree building.
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the Shared file dependency list for this page type with the page.
        AddWrappedFileDependencies(__fileDependencies)
        ' ValidateInput turns on request validation, so later reads of Form, QueryString or
        ' Cookies throw HttpRequestValidationException for values that look like markup. It runs
        ' before the page reads posted data.
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed value rather than one computed per request. View state validation folds
        ' this hash in, so changing it makes view state from previously rendered pages fail
        ' validation.
        Dim hashCode As Integer = 1386044337
        Return hashCode
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Only forwards to the base page, which runs the page lifecycle, including
        ' FrameworkInitialize.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
