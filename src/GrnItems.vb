' Declares property-only data shapes for goods-receipt item lines. A GrnItems record holds item,
' tax and pricing fields plus a BatchList of BatchListWithOtherCharges, and each batch in turn
' holds an OtherChargesList of ItemWiseOtherCharges. None of these types has methods, so any
' calculation or saving happens in the code that fills or reads these properties. Most numeric
' values are stored as String and must be parsed before arithmetic; only the flags, counts,
' StockVal, MCN_CESSPER and the Decimal totals are typed. GrnStripPack is a separate pair of
' counts that both start at 1.
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports System.Web.Services
Imports System.Web

Public Class BatchListWithOtherCharges
    ''' <summary>
    ''' Slno, ItcSlno, ItcFlag and PdcType start as empty strings, while the other String properties
    ''' stay Nothing until assigned, so readers must handle both cases.
    ''' </summary>
    Public Property Slno As String = ""
    Public Property BatchNo As String
    Public Property offeritem As Boolean = False

    Public Property BatchRequired As String
    Public Property ExpDate As String
    Public Property QtyUnit As String
    Public Property Qty As String
    Public Property FreeQtyUnit As String
    Public Property FreeQty As String
    Public Property PoQty As String
    Public Property PoQtyUnit As String
    Public Property PoFreeQty As String
    Public Property PoFreeQtyUnit As String

    Public Property ActualQty As String
    Public Property ActualFreeQty As String
    Public Property Rate As String
    Public Property TaxAmt As String



    Public Property PurTaxPer As String
    Public Property SaleTaxPer As String
    Public Property MrpTaxPer As String

    Public Property CGSTratio As String
    Public Property SGSTratio As String
    Public Property CGSTper As String
    Public Property SGSTper As String
    Public Property CGSTrate As String
    Public Property SGSTrate As String
    Public Property TAlias As String
    Public Property TaxRequired As String

    Public Property AmtSaleTax As String
    Public Property BatchCess As String

    Public Property DisPer As String
    Public Property DisAmt As String
    Public Property OrgMRP As String
    Public Property MRP As String

    Public Property MRPqtyUnit As String
    Public Property CalculatedValue As String
    Public Property OtherChargesCalculated As String
    Public Property MedstockQty As String
    Public Property ItcSlno As String = ""
    Public Property ItcFlag As String = ""
    Public Property PdcType As String = ""
    ''' <summary>
    ''' StockVal is a Double that defaults to 0, unlike the string-typed amounts around it.
    ''' </summary>
    Public Property StockVal As Double = 0
    Public Property IsBSaved As Boolean
    Public Property QtyEdit As Boolean = False
    ''' <summary>
    ''' This list is not initialized, so it is Nothing until a caller assigns one; check it before
    ''' iterating or adding.
    ''' </summary>
    Public Property OtherChargesList As List(Of ItemWiseOtherCharges)
    ''' <summary>
    ''' This MCN_CESSPER is separate from the one on GrnItems, and no code here keeps the two in
    ''' step.
    ''' </summary>
    Public Property MCN_CESSPER As Double = 0
End Class

Public Class ItemWiseOtherCharges
    ''' <summary>
    ''' Every field is a String, including Amount, which must be parsed before it is summed.
    ''' </summary>
    Public Property Slno As String
    Public Property ChargesName As String
    Public Property ChargesCode As String
    Public Property ChargesAlias As String
    Public Property Amount As String
End Class

Public Class GrnItems

    Public Property Slno As String
    Public Property TypeCode As String
    Public Property TypeName As String

    Public Property DocNo As String
    Public Property DocShowNo As String
    Public Property DocDt As String
    Public Property ItemName As String
    Public Property ItemCode As String
    Public Property PreItemCode As String
    Public Property Prate As String
    Public Property MRP As String
    Public Property OrgMRP As String
    Public Property BatchRequired As String
    Public Property ItemUnit As String
    Public Property ItemAlias As String
    Public Property TaxTypeName As String
    Public Property TaxTypeCode As String
    Public Property PurTaxPer As String
    Public Property SaleTaxPer As String
    Public Property CGSTRatio As String
    Public Property SGSTRatio As String
    Public Property MrpTaxPer As String
    Public Property TAlias As String
    Public Property MarginRequired As String
    Public Property ItemMarginPer As String
    Public Property RangeMarginPer As String
    Public Property PurRateFor As String
    Public Property MrpRateFor As String
    ''' <summary>
    ''' StripQty and PackQty are Integer, so they default to 0 when never set.
    ''' </summary>
    Public Property StripQty As Integer
    Public Property PackQty As Integer
    Public Property TaxRequired As String

    Public Property Value As String
    Public Property IsEdited As Boolean
    Public Property IsRemoved As Boolean
    Public Property IsSaved As Boolean
    ''' <summary>
    ''' BatchList is also Nothing until assigned.
    ''' </summary>
    Public Property BatchList As List(Of BatchListWithOtherCharges)
    ''' <summary>
    ''' TaxAmount and TotalAmount are Decimal and default to 0, while Prate and MRP above are text.
    ''' </summary>
    Public Property TaxAmount As Decimal = 0
    Public Property TotalAmount As Decimal = 0
    Public Property MCN_CESSPER As Double = 0

End Class

Public Class GrnStripPack
    ''' <summary>
    ''' Both counts default to 1 instead of the Integer default of 0.
    ''' </summary>
    Public Property StripCnt As Integer = 1
    Public Property PackCnt As Integer = 1
End Class
