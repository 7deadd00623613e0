' Reports, as "Y" or "N" flags under the keys "GRN" and "PO", whether temporary GRNs and purchase
' orders exist for a given store context.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web
Imports Cylaza.Mediware.CAS.Domain

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

#Region "Page Methods"
    ''' <summary>
    ''' Each paramData lookup throws KeyNotFoundException if "sucode", "StoreCounter" or "mfcode" is
    ''' absent; the catch below logs it.
    ''' </summary>
    <System.Web.Services.WebMethod()> _
    Public Shared Function CheckPendingPOandTempGRN(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim Logfunctions As GenFunction = New GenFunction
        Dim data As New Dictionary(Of String, String)
        Try
            Dim dtTemp As New DataTable
            dtTemp = New PharmacyStoreBLL().GetTemporaryGRNs(paramData("sucode"), paramData("StoreCounter"), paramData("mfcode"))
            If dtTemp.Rows.Count > 0 Then
                data.Add("GRN", "Y")
            Else
                data.Add("GRN", "N")
            End If
            dtTemp.Clear()

            ' The same three values drive both queries, so the two flags describe one store
            ' context.
            dtTemp = New PharmacyStoreBLL().GRNloadPurchaseOrders(paramData("sucode"), paramData("StoreCounter"), paramData("mfcode"))

            If dtTemp.Rows.Count > 0 Then
                data.Add("PO", "Y")
            Else
                data.Add("PO", "N")
            End If
            Return data
        Catch ex As Exception
            Logfunctions.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' After a failure the dictionary holds only the flags added before it, so it may be
            ' empty or hold just "GRN", and callers must handle missing keys.
            Return data
        End Try
    End Function
#End Region

End Class
