''' <summary>Purchase orders and temporary GRNs of supplier SU01 loaded into a new GRN.</summary>
Public Class PurchaseOrderTests

    <Fact>
    Public Sub LoadsTwoPurchaseOrdersWithBalancesTaxesAndCharges()
        ' OpenList leaves the purchase order list of SU01 open, and Pick ticks the rows whose
        ' hidPOSLNO is 105 or 106.
        Dim site = OpenList("BTNfrmPO")
        Assert.True(Shown(site, "divPurchaseOrder"))
        site.Post("BTNloadPurchaseOrder", Pick(site, "rptPurchaseOrder", "hidPOSLNO", "hidpoSelect", "105", "106"))
        ' The loaded POs are kept comma-joined in hdnMarkedPOs, and the list closes.
        Assert.Equal("105,106", site.Value("hdnMarkedPOs"))
        Assert.False(Shown(site, "divPurchaseOrder"))
        ' After loading, the page asks a yes/no question. "N" brings in every line of the marked
        ' POs, while "Y" (next test) adds no lines and leaves them to be picked from the PO list.
        site.Post("BTNactivateYesNo", New Dictionary(Of String, String) From {{"hdnYesNo", "N"}})
        ' Lines reads "PO item" for each GRN row in row order, so PO 105 gives two lines and PO
        ' 106 gives one.
        Assert.Equal("105 IT001, 105 IT005, 106 IT002", Lines(site))
        Assert.Equal("30", site.Value("rptGrnItems$ctl01$rptItemBatch$ctl01$hidQty"))
        Assert.Equal("43.20", site.Value("rptGrnItems$ctl01$rptItemBatch$ctl01$hidTaxAmt"))
        ' The item-wise charge CH05 sits under the second line's first batch, not on the line
        ' itself.
        Assert.Equal("CH05", site.Value("rptGrnItems$ctl02$rptItemBatch$ctl01$rptItemOtherCharges$ctl01$hidChargesCode"))
        ' 2160 of goods, 175.20 tax, charges 20 item-wise + 90 freight (two POs merged) + 30 loading.
        Assert.Equal("140.00", Label(site, "LBLotherAmt"))
        ' 2160 + 175.20 + 140 = 2475.20, where the 140 other amount is 20 + 90 + 30.
        Assert.Equal("2475.20", Label(site, "LBLtotal"))
    End Sub

    <Fact>
    Public Sub PicksLinesOfThePurchaseOrdersFromThePOList()
        Dim site = OpenList("BTNfrmPO")
        site.Post("BTNloadPurchaseOrder", Pick(site, "rptPurchaseOrder", "hidPOSLNO", "hidpoSelect", "105", "106", "108"))
        site.Post("BTNactivateYesNo", New Dictionary(Of String, String) From {{"hdnYesNo", "Y"}})
        Assert.Equal("", Lines(site))
        ' Refreshing fills rptPOList with the lines of the marked POs 105, 106 and 108.
        site.Post("BTNRefreshPOList")
        ' Row returns only the first row whose key matches, so Pick ticks one IT005 line (PO
        ' 105's). The IT005 line of PO 108 is then ticked through its own hidPOCSLNO key.
        Dim picked = Pick(site, "rptPOList", "hidITCODE", "hidPOitemSelect", "IT005")
        picked(Row(site, "rptPOList", "hidPOCSLNO", "108") & "$hidPOitemSelect") = "Y"
        site.Post("BTNloadPOList", picked)
        Assert.Equal("105 IT005, 108 IT005", Lines(site))
        ' Each line's total is its own PO line's value.
        Assert.Equal("630.00", Label(site, "rptGrnItems_ctl02_lblTotalAmount_1"))
        ' Once loaded, the PO list div is no longer rendered at all. Shown would fail its
        ' assertion here, so the test checks that the id is absent instead.
        Assert.False(site.Html.Contains("id=""divPOList"""), "PO list still shown")
    End Sub

    <Fact>
    Public Sub ReopenedPurchaseOrderListKeepsItsTicksAndCloses()
        Dim site = OpenList("BTNfrmPO")
        ' Closing with the image button hides the list without loading anything.
        site.Post("btnClosePurchaseOrder", image:=True)
        Assert.False(Shown(site, "divPurchaseOrder"))
        ' Reopening posts the tick on row 106 back, and the list renders again with that tick
        ' kept.
        site.Post("BTNfrmPO", Pick(site, "rptPurchaseOrder", "hidPOSLNO", "hidpoSelect", "106"))
        Assert.True(Shown(site, "divPurchaseOrder"))
        ' This collects the row prefix of each checked chkpoSelect input. Joined, they must equal
        ' row 106's prefix alone.
        Dim ticked = Regex.Matches(site.Html, "<input name=""(rptPurchaseOrder\$ctl\d+)\$chkpoSelect""[^>]*checked").Cast(Of Match).Select(Function(m) m.Groups(1).Value)
        Assert.Equal(Row(site, "rptPurchaseOrder", "hidPOSLNO", "106"), String.Join(", ", ticked))
    End Sub

    <Theory>
    <InlineData("102", "Purchase Order No. PO/26/0102 is waiting for Approval")>
    <InlineData("102,107", "Purchase Order Nos. PO/26/0102,PO/26/0107 are waiting for Approval")>
    Public Sub RefusesPurchaseOrdersWaitingForApproval(ByVal pos As String, ByVal message As String)
        ' POs 102 and 107 await approval. One PO gives the singular message and two give the
        ' plural one with the numbers comma-joined.
        Dim site = OpenList("BTNfrmPO")
        site.Post("BTNloadPurchaseOrder", Pick(site, "rptPurchaseOrder", "hidPOSLNO", "hidpoSelect", pos.Split(","c)))
        Assert.True(site.Html.Contains("ShowError('Warning','" & message & "');"), message)
        ' A refused load marks nothing and keeps the list open.
        Assert.Equal("", site.Value("hdnMarkedPOs"))
        Assert.True(Shown(site, "divPurchaseOrder"))
    End Sub

    ''' <summary>
    ''' SU03 has neither POs nor temporary GRNs. A blank name with code SU01 is still refused, so
    ''' the name is checked as well as the code. The last two cases post no ticks and no yes/no
    ''' answer.
    ''' </summary>
    <Theory>
    <InlineData("BTNfrmPO", "LOCAL SURGICALS", "SU03", "No purchase order available")>
    <InlineData("BTNfrmPO", "", "SU01", "Supplier not found")>
    <InlineData("BTNfrmTmpGRN", "LOCAL SURGICALS", "SU03", "No GRN available")>
    <InlineData("BTNloadTemporaryGRN", "MEDLINE DISTRIBUTORS", "SU01", "No selection found")>
    <InlineData("BTNactivateYesNo", "MEDLINE DISTRIBUTORS", "SU01", "Option not specific")>
    Public Sub WarnsWhenThereIsNothingToLoad(ByVal button As String, ByVal supplier As String, ByVal code As String, ByVal message As String)
        Dim site As New GrnSite
        site.Open()
        ' Supplier name and code are posted as the client fills them after a supplier pick.
        site.Post(button, New Dictionary(Of String, String) From {{"txtSupplierName", supplier}, {"hidSupplierCode", code}})
        Assert.True(site.Html.Contains("ShowError('Warning','" & message & "');"), message)
        Assert.Equal("", Lines(site))
    End Sub

    <Fact>
    Public Sub LoadsTwoTemporaryGrnsWithTheirBatches()
        Dim site = OpenList("BTNfrmTmpGRN")
        Assert.True(Shown(site, "divTemporaryGRN"))
        site.Post("BTNloadTemporaryGRN", Pick(site, "rptTemporaryGRN", "hidGRNSLNO", "hidGrnSelect", "202", "203"))
        Assert.False(Shown(site, "divTemporaryGRN"))
        Assert.Equal("202 IT005, 203 IT003", Lines(site))
        ' The prefix ends in "ctl0", so appending 1 or 2 gives the first and second batch rows.
        ' This only works while there are fewer than ten batches.
        Dim batches = "rptGrnItems$ctl01$rptItemBatch$ctl0"
        ' Each batch is read as "batch expiry quantity", and both batches of IT005 sit under the
        ' first GRN line.
        Assert.Equal("INS2612 30/06/2028 2, INS2701 31/01/2029 3",
                     String.Join(", ", {1, 2}.Select(Function(b) String.Join(" ", {"hidBatchNo", "hidExpDate", "hidQty"}.Select(Function(f) site.Value(batches & b & "$" & f))))))
        ' 3480 of goods and 174 tax.
        Assert.Equal("3654.00", Label(site, "LBLtotal"))
        ' IT005's own total holds both of its batches (1260 + 1890).
        Assert.Equal("3150.00", Label(site, "rptGrnItems_ctl01_lblTotalAmount_0"))
    End Sub

    ''' <summary>A new GRN for SU01 with the list of the button (purchase orders or temporary GRNs) opened.</summary>
    Private Shared Function OpenList(ByVal button As String) As GrnSite
        Dim site As New GrnSite
        site.Open()
        ' The PO and temporary GRN buttons read the supplier from these two fields.
        site.Post(button, New Dictionary(Of String, String) From {{"txtSupplierName", "MEDLINE DISTRIBUTORS"}, {"hidSupplierCode", "SU01"}})
        Return site
    End Function

    ''' <summary>The name prefix of the repeater row whose key field holds the value (Nothing when none does).</summary>
    Private Shared Function Row(ByVal site As GrnSite, ByVal repeater As String, ByVal keyField As String, ByVal value As String) As String
        ' Keys look like "repeater$ctlNN$field". Cutting "$field" off the matching key leaves
        ' "repeater$ctlNN", e.g. "rptPurchaseOrder$ctl02".
        Return site.Fields.Where(Function(f) f.Key.StartsWith(repeater & "$") AndAlso f.Key.EndsWith("$" & keyField) AndAlso f.Value = value) _
                          .Select(Function(f) f.Key.Substring(0, f.Key.Length - keyField.Length - 1)).FirstOrDefault()
    End Function

    ''' <summary>What the client script sets when the user ticks the rows with these keys.</summary>
    Private Shared Function Pick(ByVal site As GrnSite, ByVal repeater As String, ByVal keyField As String, ByVal selectField As String,
                                 ParamArray keys As String()) As Dictionary(Of String, String)
        ' Every key must match a row and keys must be distinct, since ToDictionary throws on a
        ' duplicate key.
        Return keys.ToDictionary(Function(k) Row(site, repeater, keyField, k) & "$" & selectField, Function(k) "Y")
    End Function

    ''' <summary>"document item" of each GRN line, comma-separated.</summary>
    Private Shared Function Lines(ByVal site As GrnSite) As String
        ' Ordering by the key as a string puts rows in page order while their ctl numbers have the
        ' same width. Each line's document number is read from hidDocNo in the same row.
        Return String.Join(", ", site.Fields.Where(Function(f) Regex.IsMatch(f.Key, "^rptGrnItems\$ctl\d+\$hidItemCode$")).OrderBy(Function(f) f.Key) _
                                     .Select(Function(f) site.Value(f.Key.Replace("$hidItemCode", "$hidDocNo")) & " " & f.Value))
    End Function

    Private Shared Function Label(ByVal site As GrnSite, ByVal id As String) As String
        ' This captures the text between the element with that id and the next "<". An id that is
        ' not found gives "".
        Return Regex.Match(site.Html, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value
    End Function

    Private Shared Function Shown(ByVal site As GrnSite, ByVal id As String) As Boolean
        ' Only the opening tag is examined.
        Dim tag = Regex.Match(site.Html, "<div id=""" & id & """[^>]*>").Value
        ' A missing div fails the test here rather than counting as hidden.
        Assert.NotEqual("", tag)
        ' The div counts as shown unless its own tag carries a display:none style.
        Return Not Regex.IsMatch(tag, "display:\s*none")
    End Function
End Class
