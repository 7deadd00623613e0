' Stand-in for the maker's framework (the real one is not available): the settings, menu, hospital, outlet
' and lab classes, with only the members the GRN page calls, working on the data store.
Namespace Cylaza.Mediware.CAS.Domain

    Public Class SettingsBLL

        ''' <summary>The financial year (e.g. "2026-2027") that holds the date, or "" when none does.</summary>
        Public Function GetFinancialYear(ByVal d As Date) As String
            Return CStr(If(DataStore.Scalar("SELECT FY_CODE FROM FINYEAR WHERE @d BETWEEN FY_FROM AND FY_TO", "@d", d), ""))
        End Function

        ''' <summary>Settings of the signed-in hospital, Session("HoCode"); defaults when it is unknown.</summary>
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim settings As New HospitalSettingsDto With {.TaxIncludedInStockValue = "N", .CentralStore = False,
                .AmountDecimal = 2, .TotalDecimal = 2, .ItemDecimal = 2, .GrnQtyDecimal = 0}
            Dim rows As DataTable = DataStore.Query("SELECT TaxIncludedInStockValue, CentralStore, AmountDecimal, TotalDecimal, ItemDecimal, GrnQtyDecimal FROM HOSPITAL WHERE MH_Code = @mh",
                                                    "@mh", Trim(HttpContext.Current.Session("HoCode")))
            If rows.Rows.Count > 0 Then
                settings.TaxIncludedInStockValue = CStr(rows.Rows(0)("TaxIncludedInStockValue"))
                settings.CentralStore = CLng(rows.Rows(0)("CentralStore")) <> 0
                settings.AmountDecimal = CInt(rows.Rows(0)("AmountDecimal"))
                settings.TotalDecimal = CInt(rows.Rows(0)("TotalDecimal"))
                settings.ItemDecimal = CInt(rows.Rows(0)("ItemDecimal"))
                settings.GrnQtyDecimal = CInt(rows.Rows(0)("GrnQtyDecimal"))
            End If
            Return settings
        End Function
    End Class

    Public Class MenuBLL

        ''' <summary>The rights (CMENU_UNIQUEID) of the user in the hospital and module.</summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleCode As String, ByVal type As String, ByVal extra As String) As DataTable
            Return DataStore.Query("SELECT CMENU_UNIQUEID, CMENU_DESC FROM MENURIGHTS WHERE MH_CODE = @mh AND US_CODE = @us AND MODULE = @module",
                                   "@mh", Trim(hoCode), "@us", Trim(userCode), "@module", Trim(moduleCode))
        End Function
    End Class

    Public Class MultiHospitalBLL

        ''' <summary>All hospitals (MH_Code, MultiHospitalName).</summary>
        Public Function RetrieveAsDt(ByVal criteria As Criteria) As DataTable
            Return DataStore.Query("SELECT MH_Code, MultiHospitalName FROM HOSPITAL ORDER BY MH_Code")
        End Function
    End Class

    Public Class IndentPreparationBLL

        ''' <summary>Outlets matching the page's where-fragment, which names the view OUTLET and its rownum.</summary>
        Public Function GetOutlets(ByVal whereSql As String) As DataTable
            Return DataStore.Query("SELECT OUC_DESC, OU_CODE, OUC_STOCK FROM OUTLET WHERE (" & whereSql & ") ORDER BY rownum")
        End Function
    End Class

    Public Class LabResultBLL
    End Class

End Namespace
