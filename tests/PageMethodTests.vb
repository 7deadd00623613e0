''' <summary>The page methods, called as the page's scripts call them, with the page's session.</summary>
Public Class PageMethodTests
    ''' <summary>
    ''' Answer serializes the arguments to JSON and posts them to the named page method through the
    ''' site. It then unwraps the "d" member of the reply, which holds the method's return value.
    ''' Callers cast the result to whatever that method returns.
    ''' </summary>
    Private Shared Function Answer(ByVal site As GrnSite, ByVal name As String, ByVal args As Object) As Object
        Dim json As New JavaScriptSerializer
        Return CType(json.DeserializeObject(site.PageMethod(name, json.Serialize(args))), Dictionary(Of String, Object))("d")
    End Function

    ''' <summary>
    ''' Each lookup gets the same context (supplier SU01, two item decimals, item listing on, code
    ''' MH01), so the lookup cases differ only in type and filter.
    ''' </summary>
    Private Shared Function Lookup(ByVal site As GrnSite, ByVal type As String, ByVal filter As String) As String
        Return Answer(site, "LoadAjax", New With {.paramData = New Dictionary(Of String, String) From {
            {"Type", type}, {"sFilter", filter}, {"sSupplier", "SU01"}, {"CtrlId", "txt"}, {"ItemDecimal", "2"},
            {"sItemListing", "Y"}, {"mhcode", "MH01"}}})
    End Function

    ''' <summary>
    ''' Each case names an entry the list must contain and the highlighted match. The highlight
    ''' keeps the casing of the listed name, as with "Apex" for the filter "apex", and "WARD" for
    ''' "ward". The ItemCode case passes an empty highlight, which every string contains.
    ''' </summary>
    <Theory>
    <InlineData("Supplier", "apex", "InsertSupplier('Apex Pharma Agencies','SU02'", "<span style='color:red'>Apex</span>")>
    <InlineData("Manufacturer", "sunrise", "InsertManufacturer('Sunrise Pharmaceuticals','MF02'", "<span style='color:red'>sunrise</span>")>
    <InlineData("ItemName", "amoxi", "InsertItemWithNameBase('Amoxicillin 500Mg Capsule','IT002'", "<span style='color:red'>amoxi</span>")>
    <InlineData("ItemCode", "PCM", "InsertItemWithCodeBase('Paracetamol 500Mg Tablet','IT001'", "")>
    <InlineData("Taxes", "12", "InsertTaxes('Gst 12%','GST12'", "<span style='color:red'>12</span>")>
    <InlineData("ItemCharges", "cold", "'CH05'", "<span style='color:red'>cold</span>")>
    <InlineData("ItemCommonCharges", "freight", "InsertCommonCharges('Freight Charges','CH01'", "<span style='color:red'>freight</span>")>
    <InlineData("Outlet", "casualty", "SelectOutlet('CASUALTY COUNTER','OU03'", "<span style='color:red'>casualty</span>")>
    <InlineData("Store", "ward", "SelectStore('Ward Pharmacy Store','ST02'", "<span style='color:red'>WARD</span>")>
    Public Sub LoadAjaxListsTheMatchesOfEachLookup(ByVal type As String, ByVal filter As String, ByVal entry As String, ByVal highlight As String)
        Dim site As New GrnSite
        site.Open()
        Dim list = Lookup(site, type, filter)
        ' A successful lookup answers with an HTML list rather than a message.
        Assert.StartsWith("<Ul", list)
        Assert.Contains(entry, list)
        Assert.Contains(highlight, list)
        Assert.DoesNotContain("No Data Found", list)
    End Sub

    <Fact>
    Public Sub LoadAjaxAnswersNoDataAndSessionExpired()
        Dim site As New GrnSite
        ' Before Open the site has no session, so the lookup answers "Session Expired" instead of
        ' a list.
        Assert.Contains("Session Expired", Lookup(site, "Supplier", "apex"))
        site.Open()
        Assert.Contains("No Data Found", Lookup(site, "Supplier", "zzzz"))
        Assert.Contains("No Data Found", Lookup(site, "Store", "main"))
        ' With an empty filter the outlet list still must not contain an entry with code 'MH02',
        ' since Lookup always passes mhcode MH01.
        Assert.DoesNotContain("'MH02'", Lookup(site, "Outlet", ""))
    End Sub

    <Theory>
    <InlineData("SU01", "Y", "Y")>
    <InlineData("SU02", "N", "Y")>
    <InlineData("SU09", "N", "N")>
    Public Sub CheckPendingPOandTempGRNTellsWhatTheSupplierHas(ByVal supplier As String, ByVal grn As String, ByVal po As String)
        Dim site As New GrnSite
        site.Open()
        ' The reply is a dictionary whose "GRN" and "PO" entries are "Y" or "N" for store ST01:
        ' SU01 has both, SU02 only purchase orders, and SU09 neither.
        Dim pending = CType(Answer(site, "CheckPendingPOandTempGRN", New With {.paramData = New Dictionary(Of String, String) From {
            {"sucode", supplier}, {"StoreCounter", "ST01"}, {"mfcode", ""}}}), Dictionary(Of String, Object))
        Assert.Equal(grn, pending("GRN"))
        Assert.Equal(po, pending("PO"))
    End Sub

    <Fact>
    Public Sub LastThreePurchaseDetailsShowsTheItemsLastPurchases()
        Dim site As New GrnSite
        site.Open()
        Dim table As String = Answer(site, "lastThreePurchaseDetails", New With {.ItmCode = "IT001", .ItemName = "Paracetamol"})
        Assert.Contains("Last 3 Purchase details of <b", table)
        Assert.Contains("<td>MEDLINE DISTRIBUTORS</td>", table)
        ' The number of "<tr><td>" rows, less one, gives the purchase rows, and there must be from
        ' one to three of them.
        Assert.InRange(Text.RegularExpressions.Regex.Matches(table, "<tr><td>").Count - 1, 1, 3)
        ' An item with no earlier purchases gets an empty string, not an empty table.
        Assert.Equal("", Answer(site, "lastThreePurchaseDetails", New With {.ItmCode = "IT006", .ItemName = "Gloves"}))
    End Sub
End Class
