' Stand-in for the maker's framework (the real one is not available): the data objects the GRN page fills
' and reads, with only the properties the page uses.
Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>GRN header; ListDetailDTO holds one row per batch.</summary>
    Public Class GRNMasterDTO
        Public Property PucSlNo As String
        Public Property PudDate As Date
        Public Property SupplierCode As String
        Public Property PucType As Char
        Public Property PucBillno As String
        Public Property PudBillDate As Date
        Public Property PudRecdDate As Date
        Public Property PunAmount As Double
        Public Property PunTax As Double
        Public Property PunOtherAmount As Double
        Public Property Othramtnotinstock As Double
        Public Property PunItOtherAmount As Double
        Public Property PunCess As Double
        Public Property PunRound As Double
        Public Property PunCashDisPercentage As Double
        Public Property PunCashDiscount As Double
        Public Property Usercode As String
        Public Property PucFinYear As String
        Public Property PucDesc As String
        Public Property StoreCode As String
        Public Property HoCode As String
        Public Property PucMfcode As String
        Public Property InterStateGST As Boolean
        Public Property IGSTAMT As Double
        Public Property CGSTAMT As Double
        Public Property SGSTAMT As Double
        Public Property RegisteredSupplier As String
        Public Property PucAppUserCode As String
        Public Property PucApproval As Char
        Public Property PucAppDate As Date
        Public Property ListDetailDTO As List(Of GRNDetailsDTO)
    End Class

    ''' <summary>One batch row of a GRN item.</summary>
    Public Class GRNDetailsDTO
        Public Property PucSlNo As String
        Public Property PuNo As String
        Public Property PudDate As Date
        Public Property PudEdDate As Date
        Public Property StoreCode As String
        Public Property SupplierCode As String
        Public Property MhCode As String
        Public Property ItemCode As String
        Public Property PreItemCode As String
        Public Property ItcSlNo As String
        Public Property ItcTmp As String
        Public Property ItcBatchNo As String
        Public Property ItdExpDate As Date
        Public Property ItcFlag As String
        Public Property ItcPType As String
        Public Property ItcFreeType As String
        Public Property ItcMrpType As String
        Public Property ItnAssetItCode As Long
        Public Property ItnMrp As Double
        Public Property ItnOriginalMrp As Double
        Public Property ItnPack As Integer
        Public Property ItnStrip As Integer
        Public Property MccBatchRequired As String
        Public Property offeritem As String
        Public Property IsBSaved As String
        Public Property Saved As Boolean
        Public Property Edited As Boolean
        Public Property Removed As Boolean
        Public Property PdcType As String
        Public Property PdcDocType As Char
        Public Property PdcDocNo As String
        Public Property PdcDocSlNo As String
        Public Property PdcStockable As Char
        Public Property PddDocDate As Date
        Public Property PdnBarcode As Long
        Public Property PdnBcQoh As Double
        Public Property PdnQoh As Double
        Public Property PdnQty As Double
        Public Property PdnFree As Double
        Public Property PdnRate As Double
        Public Property PdnDisAmount As Double
        Public Property PdndisPer As Double
        Public Property PdnTaxAmount As Double
        Public Property PdnTaxPer As Double
        Public Property PdnItOtherAmount As Double
        Public Property PdnOtherAmount As Double
        Public Property PdnStVal As Double
        Public Property PdnOrder As Integer
        Public Property PunCess As Double
        Public Property freeqtytaxrequired As String
        Public Property PucTaxOnMrp As String
        Public Property TaxCode As String
        Public Property Cper As Double
        Public Property Sper As Double
        Public Property Iper As Double
        Public Property Cratio As Double
        Public Property Sratio As Double
        Public Property Camt As Double
        Public Property Samt As Double
        Public Property Iamt As Double
    End Class

    ''' <summary>An item-wise other charge of one batch (ITCslno, ItemCode, PDCtype name the batch).</summary>
    Public Class GRNbatchOtherCharges
        Public Property ITCslno As String
        Public Property ItemCode As String
        Public Property PDCtype As String
        Public Property ChargesCode As String
        Public Property Amount As Double
        Public Property CancelStatus As String
    End Class

    ''' <summary>A common other charge of the GRN. CHC_TYPE "A" adds, "B"/"D" deduct.</summary>
    Public Class GRNCommonCharges
        Public Property CH_CODE As String
        Public Property CHC_TYPE As String
        Public Property PUC_CANCEL As String
        Public Property PUC_MHCODE As String
        Public Property PUC_SLNO As String
        Public Property PUD_DATE As Date
        Public Property PUN_AMOUNT As Double
        Public Property CHC_EXCLUDESTOCKVAL As String
        Public Property ST_CODE As String
    End Class

    ''' <summary>Converting a GRN into an issue to an outlet (OuCode) or to another store (SIC_DESTSTCODE).</summary>
    Public Class GRNCoverionToDirectStoreIssueDTO
        Public Property PucSlno As String
        Public Property OuCode As String
        Public Property OucType As String
        Public Property SIC_DESTSTCODE As String
        Public Property IssuedBy As String
        Public Property ReceivedBy As String
        Public Property StCode As String
        Public Property MhCode As String
        Public Property UsCode As String
        Public Property DestMhCode As String
    End Class

    ''' <summary>One barcode label to print.</summary>
    Public Class BarcodePrintingItems
        Public Property Barcode As String
        Public Property Batch As String
        Public Property DocType As String
        Public Property ExpiryDate As Date
        Public Property ReceivedDate As Date
        Public Property GeneratedTime As DateTime
        Public Property ItemCode As String
        Public Property MRP As Double
        Public Property OrgMRP As Double
        Public Property PurchaseRate As Double
        Public Property NoOfCopies As Integer
        Public Property SupplierCode As String
    End Class

    Public Class HospitalSettingsDto
        Public Property TaxIncludedInStockValue As String
        Public Property CentralStore As Boolean
        Public Property AmountDecimal As Integer
        Public Property TotalDecimal As Integer
        Public Property ItemDecimal As Integer
        Public Property GrnQtyDecimal As Integer
    End Class

    Public Class StoreParameterDto
        Public Property IssueByLoginUser As String
        Public Property PSC_STOCKAFTERAPPROVAL As String
    End Class

    ''' <summary>Search criteria; the hospital list takes all hospitals.</summary>
    Public Class Criteria
    End Class

End Namespace
