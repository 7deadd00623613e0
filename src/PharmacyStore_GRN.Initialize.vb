Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The page is compiled with AutoEventWireup="false": Page_Load is joined by its Handles clause only.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' "N" empties the batch entry popup, "Y" the entered-batch display. An empty list still renders the
    ''' footer row that holds the entry fields. Returns False after logging if binding throws.
    ''' </summary>
    Private Function InitializeBatchPopupRepeater(ByVal mode As String) As Boolean
        Try
            Dim target As Repeater = If(mode = "Y", rptDisplayEnteredBatch, rptPOPUPGrnBatches)
            target.DataSource = New List(Of BatchListWithOtherCharges)
            target.DataBind()
            Return True
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Binds an empty table with the columns the item-wise charges template reads, so the footer renders.
    ''' </summary>
    Private Function InitializeOtherChargesPopupRepeater() As Boolean
        Try
            Dim dt As New DataTable
            dt.Columns.Add("Slno")
            dt.Columns.Add("ChargesName")
            dt.Columns.Add("ChargesCode")
            dt.Columns.Add("ChargesAlias")
            dt.Columns.Add("Amount")
            rptOtherChargesForItem.DataSource = dt
            rptOtherChargesForItem.DataBind()
            Return True
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Decimal places from the signed-in hospital's settings: hidAmtDecimal for rates, MRP and stock value;
    ''' hidTotalDecimal for quantities, tax and totals; hidItemDecimal and hidGrnQtyDecimal for the client's
    ''' quantity formats.
    ''' </summary>
    Private Sub GetDecimalInformationToHiddenFields()
        Dim setdto As HospitalSettingsDto = New SettingsBLL().GetHospitalSettings()
        hidAmtDecimal.Value = setdto.AmountDecimal.ToString
        hidTotalDecimal.Value = setdto.TotalDecimal.ToString
        hidItemDecimal.Value = setdto.ItemDecimal.ToString
        hidGrnQtyDecimal.Value = setdto.GrnQtyDecimal.ToString
    End Sub

    ''' <summary>
    ''' Copies the GRN parameters of the signed-in store into their hidden fields.
    ''' </summary>
    Private Sub GetGRNbasedParameters()
        Dim row As DataRow = New PharmacyStoreBLL().GetGRNbasedParameters(Trim(Session("StoreCounter"))).Rows(0)
        hidCess.Value = Convert.ToString(row("PSN_CESSPER"))
        hidGST.Value = Convert.ToString(row("PSC_GST"))
        hidexpbatch.Value = Convert.ToString(row("PSC_EXPBATCH"))
        hidbarcodeprint.Value = Convert.ToString(row("PSC_BARCODEPRINT"))
        hidbarcodeqty.Value = Convert.ToString(row("PSC_BARCODEQTY"))
        hidItemExpiry.Value = Convert.ToString(row("PSN_ITEMEXPIRY"))
        hidExpiryGrace.Value = Convert.ToString(row("PSN_EXPIRYGRACE"))
        hidItemListing.Value = Convert.ToString(row("PSC_ITEMLISTING"))
        hidPOValidation.Value = Convert.ToString(row("PSC_POVALIDATION"))
        hidActiveItem.Value = Convert.ToString(row("PSC_ACTIVEITEM"))
        hidQuantityRound.Value = Convert.ToString(row("PSN_QUANTITYROUND"))
    End Sub
End Class
