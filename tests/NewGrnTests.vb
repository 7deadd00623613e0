''' <summary>Opening a new GRN.</summary>
Public Class NewGrnTests
    <Fact>
    Public Sub OpensANewGrnWithTodayNumberAndParameters()
        Dim site As New GrnSite
        site.Open()
        Assert.Equal(HttpStatusCode.OK, site.Status)
        Dim today = Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        Assert.Equal(today, site.Value("txtDate"))
        Assert.Equal(today, site.Value("txtBillDate"))
        Assert.Equal(today, site.Value("txtReceivedOn"))
        ' 1001 on a fresh data store; each GRN that other tests save before this one moves it on.
        Assert.InRange(CInt(site.Value("txtDocNo")), 1001, 1100)
        Assert.Equal("2", site.Value("hidAmtDecimal"))
        Assert.Equal("2", site.Value("hidTotalDecimal"))
        Assert.Equal("Y", site.Value("hidGST"))
        Assert.Equal("Y", site.Value("hidexpbatch"))
        Assert.Equal("Y", site.Value("hidbarcodeprint"))
        Assert.Equal("0", site.Value("hidCess"))
        ' The GST script is queued once per run of Page_Load.
        Assert.Equal(1, Regex.Matches(site.Html, "EnableGSTfields\(\);EnableIGSTfields\(\)").Count)
        site.Open()
        Assert.Equal(1, Regex.Matches(site.Html, "EnableGSTfields\(\);EnableIGSTfields\(\)").Count)
    End Sub
End Class
