''' <summary>
''' A new GRN's item entry: item rows, the batch popup, item-wise and common charges, discounts and
''' the tax reset. Amounts follow the page's own rules: a batch is worth qty x rate - discount + tax +
''' its charges; the seed's GST taxes carry an MRP tax %, so tax = (MRP x qty - discount) x % / 100,
''' and with GST an odd last paisa is raised by one.
''' </summary>
Public Class ItemEntryTests
    Private Const Popup As String = "rptPOPUPGrnBatches"

    <Fact>
    Public Sub ItemRowsAddEditDeleteAndTotals()
        ' Two items: IT002 with B1 714.00 and B2 347.00, and IT005 with I1 1275.00; amount 600 +
        ' 290 + 1200 = 2090, tax 114 + 57 + 75 = 246.
        Dim site = NewGrnWithTwoItems()
        AssertTotals(site, "2090.00", "246.00", "2336.00")

        ' Rows ctl01 and ctl02 hold the two items, so the entry footer is ctl03; adding IT002
        ' there again is refused.
        site.Post("rptGrnItems$ctl03$imgAdd", Footer(3, "IT002", "AMOXICILLIN 500MG CAPSULE", "AMX500", "60", "95", 12), image:=True)
        ' The expected text keeps the backslash before each quote, as the page renders it.
        Assert.True(site.Html.Contains("Item \'AMOXICILLIN 500MG CAPSULE\' already added"), "Item \'AMOXICILLIN 500MG CAPSULE\' already added")

        ' Edit the first item: its second batch goes from 5 to 6.
        site.Post("rptGrnItems$ctl01$ImageButton1", image:=True)
        ' After Edit on row ctl01 the batches are worked on from the footer row ctl03, and imgAdd
        ' on that row puts the item back.
        site.Post("rptGrnItems$ctl03$BTNaddBatch", image:=True)
        ' Popup row ctl02 is B2; editing loads it into the popup footer, and adding it again
        ' replaces that row.
        site.Post(Popup & "$ctl02$ImageButton1", image:=True)
        site.Post(FooterOf(site, Popup, "txtFbatchNo") & "imgAdd", Batch(site, "B2", 6, 58, 95, 12), image:=True)
        site.Post("BTNselectBatches")
        site.Post("rptGrnItems$ctl03$imgAdd", image:=True)
        ' B2 at 6 x 58 = 348 with tax 95 x 6 x 12% = 68.40 gives 416.40; amount 600 + 348 + 1200 =
        ' 2148, tax 114 + 68.40 + 75 = 257.40.
        Assert.Equal({"714.00", "416.40", "1275.00"}, Values(site, "rptItemBatch\$ctl\d+\$hidCalculatedValue$"))
        AssertTotals(site, "2148.00", "257.40", "2405.40")

        ' Row ctl02 is IT005, so only IT002's 714.00 and 416.40 remain.
        site.Post("rptGrnItems$ctl02$imgDelete", image:=True)
        Assert.Equal({"IT002"}, Values(site, "^rptGrnItems\$ctl\d+\$hidItemCode$"))
        AssertTotals(site, "948.00", "182.40", "1130.40")
    End Sub

    <Fact>
    Public Sub BatchPopupRowsSelectShowResetAndClose()
        Dim site As New GrnSite
        site.Open()
        ' On an empty page the entry footer is row ctl01; BTNbatchReset posts the picked item with
        ' its tax fields.
        site.Post("BTNbatchReset", Footer(1, "IT002", "Amoxicillin 500mg Capsule", "AMX500", "60", "95", 12))
        site.Post("rptGrnItems$ctl01$BTNaddBatch", image:=True)
        ' Before any batch is entered, the popup footer's batch number comes prefilled.
        Assert.Equal("AMX2609", site.Value(FooterOf(site, Popup, "txtFbatchNo") & "txtFbatchNo"))
        For Each b In {("B1", 10D), ("B2", 5D), ("B3", 1D)}
            ' The footer prefix is looked up again for each batch because its row number grows
            ' with every batch listed.
            site.Post(FooterOf(site, Popup, "txtFbatchNo") & "imgAdd", Batch(site, b.Item1, b.Item2, 60, 95, 12), image:=True)
        Next
        ' Rows ctl01 to ctl03 are B1, B2 and B3; this removes B3, then row ctl02 loads B2 into the
        ' footer.
        site.Post(Popup & "$ctl03$imgDelete", image:=True)
        site.Post(Popup & "$ctl02$ImageButton1", image:=True)
        Dim p = FooterOf(site, Popup, "txtFbatchNo")
        Assert.Equal("B2", site.Value(p & "txtFbatchNo"))
        site.Post(p & "imgAdd", Batch(site, "B2", 6, 58, 95, 12), image:=True)
        Assert.Equal({"B1", "B2"}, Values(site, Popup & "\$ctl\d+\$hidBatchNo$"))
        ' ImageButton4 empties the footer even with a B9 entry posted in it.
        site.Post(p & "ImageButton4", Batch(site, "B9", 1, 60, 95, 12), image:=True)
        Assert.Equal("", site.Value(p & "txtFbatchNo").Trim())

        site.Post("BTNselectBatches")
        ' Selecting batches closes the popup, whose div is then not rendered at all, and lists the
        ' batches under rptDisplayEnteredBatch.
        Assert.False(site.Html.Contains("id=""divBatchInfo"""), "id=""divBatchInfo""")
        Assert.Equal({"714.00", "416.40"}, Values(site, "rptDisplayEnteredBatch\$ctl\d+\$hidCalculatedValue$"))
        site.Post("rptGrnItems$ctl01$imgAdd", image:=True)

        ' Posted without an item, the reset empties the entered batches; btnshowbatch with hdnslno
        ' 1 lists the first item's batches again.
        site.Post("BTNbatchReset")
        Assert.Equal(0, Values(site, "rptDisplayEnteredBatch\$ctl\d+\$hidBatchNo$").Length)
        site.Post("btnshowbatch", New Dictionary(Of String, String) From {{"hdnslno", "1"}})
        Assert.Equal({"B1", "B2"}, Values(site, "rptDisplayEnteredBatch\$ctl\d+\$hidBatchNo$"))

        site.Post("rptGrnItems$ctl02$BTNaddBatch", image:=True)
        Assert.True(site.Html.Contains("id=""divBatchInfo"""), "id=""divBatchInfo""")
        site.Post("btnBatchClose", image:=True)
        Assert.False(site.Html.Contains("id=""divBatchInfo"""), "id=""divBatchInfo""")
        ' Closing leaves the item as added: 600 + 348 = 948 and tax 114 + 68.40 = 182.40.
        AssertTotals(site, "948.00", "182.40", "1130.40")
    End Sub

    ''' <summary>The batch popup refuses a mistaken entry and keeps the rows it had.</summary>
    <Theory>
    <InlineData("B1", 60, "imgAdd", "Duplicate Batch")>
    <InlineData("B2", 0, "imgAdd", "Rate cannot be blank or zero")>
    <InlineData("", 60, "imgAdd", "Batch cannot be blank")>
    <InlineData("", 60, "BTNaddOtherCharges", "Specify Batch First")>
    Public Sub BatchPopupRefusesMistakes(batchNo As String, rate As Decimal, command As String, message As String)
        Dim site As New GrnSite
        site.Open()
        site.Post("BTNbatchReset", Footer(1, "IT002", "Amoxicillin 500mg Capsule", "AMX500", "60", "95", 12))
        site.Post("rptGrnItems$ctl01$BTNaddBatch", image:=True)
        site.Post(FooterOf(site, Popup, "txtFbatchNo") & "imgAdd", Batch(site, "B1", 10, 60, 95, 12), image:=True)
        ' BTNaddOtherCharges is a plain button, so only imgAdd is posted as an image click.
        site.Post(FooterOf(site, Popup, "txtFbatchNo") & command, Batch(site, batchNo, 5, rate, 95, 12), image:=command = "imgAdd")
        Assert.True(site.Html.Contains("'" & message), "'" & message)
        Assert.Equal({"B1"}, Values(site, Popup & "\$ctl\d+\$hidBatchNo$"))
    End Sub

    <Fact>
    Public Sub ItemWiseChargesRowsAndApply()
        Dim site As New GrnSite
        site.Open()
        site.Post("BTNbatchReset", Footer(1, "IT002", "Amoxicillin 500mg Capsule", "AMX500", "60", "95", 12))
        site.Post("rptGrnItems$ctl01$BTNaddBatch", image:=True)
        Dim p = FooterOf(site, Popup, "txtFbatchNo")
        ' The charge popup is opened with the B1 entry (10 x 60, tax 114, value 714) posted
        ' alongside.
        site.Post(p & "BTNaddOtherCharges", Batch(site, "B1", 10, 60, 95, 12))
        AddCharge(site, "Handling Charges", "CH04", "25")
        AddCharge(site, "Cold Chain Charges", "CH05", "15")
        ' CH05 is already listed, so this second Cold Chain entry is refused.
        AddCharge(site, "Cold Chain Charges", "CH05", "5")
        Assert.True(site.Html.Contains("'Selected charge already added"), "'Selected charge already added")
        ' Row ctl01 is Handling 25; editing loads it into the charge footer, and re-adding at 30
        ' replaces it before Cold Chain in row ctl02 is deleted.
        site.Post("rptOtherChargesForItem$ctl01$ImageButton1", image:=True)
        Assert.Equal("25", site.Value(FooterOf(site, "rptOtherChargesForItem", "txtFChargesName") & "txtFamount"))
        site.Post(FooterOf(site, "rptOtherChargesForItem", "txtFChargesName") & "imgAdd", New Dictionary(Of String, String) From {{FooterOf(site, "rptOtherChargesForItem", "txtFChargesName") & "txtFamount", "30"}}, image:=True)
        site.Post("rptOtherChargesForItem$ctl02$imgDelete", image:=True)
        Assert.Equal({"Handling Charges|30"}, Charges(site))
        ' ImageButton4 empties the charge footer without listing the Cold Chain entry posted in
        ' it.
        site.Post(FooterOf(site, "rptOtherChargesForItem", "txtFChargesName") & "ImageButton4", ChargeEntry(site, "Cold Chain Charges", "CH05", "9"), image:=True)
        Assert.Equal("", site.Value(FooterOf(site, "rptOtherChargesForItem", "txtFChargesName") & "txtFChargesName"))

        site.Post("BTNselectItemOtherCharges")
        Assert.False(site.Html.Contains("id=""divOtherChargesForItem"""), "id=""divOtherChargesForItem""")
        ' Applying closes the popup and adds the charges to the entry row: 714 + 30 = 744.
        Assert.Equal("744.00", site.Value(p & "txtFcalculatedValue"))
        ' Applying again replaces the entry row's charges, and clearing them takes them off: 714 + 30.
        site.Post(p & "BTNaddOtherCharges")
        site.Post("BTNselectItemOtherCharges")
        Assert.Equal("744.00", site.Value(p & "txtFcalculatedValue"))
        site.Post(p & "BTNaddOtherCharges")
        site.Post("rptOtherChargesForItem$ctl01$imgDelete", image:=True)
        site.Post("BTNselectItemOtherCharges")
        Assert.Equal("714.00", site.Value(p & "txtFcalculatedValue"))
        site.Post(p & "BTNaddOtherCharges")
        AddCharge(site, "Handling Charges", "CH04", "30")
        site.Post("BTNselectItemOtherCharges")
        ' The popup footer still holds B1's entry and its applied charge, so imgAdd posts no new
        ' values.
        site.Post(p & "imgAdd", image:=True)
        ' Each listed batch carries its own charges in a nested repeater; B1's row ctl01 holds the
        ' 30.
        Assert.Equal({"30"}, Values(site, Popup & "\$ctl01\$rptotherchargesitemwise\$ctl\d+\$hidAmount$"))
        ' B2: 3 x 58 = 174, tax 95 x 3 x 12% = 34.20, value 208.20.
        site.Post(FooterOf(site, Popup, "txtFbatchNo") & "imgAdd", Batch(site, "B2", 3, 58, 95, 12), image:=True)

        ' Charges of a listed batch replace its earlier ones in its value: 208.20 + 12.50.
        site.Post(Popup & "$ctl02$BTNaddOtherCharges")
        AddCharge(site, "Cold Chain Charges", "CH05", "12.50")
        site.Post("BTNselectItemOtherChargesItemWise")
        Assert.Equal({"744.00", "220.70"}, Values(site, Popup & "\$ctl\d+\$hidCalculatedValue$"))
        ' Reopening B1's charges shows only its own Handling 30, not B2's Cold Chain.
        site.Post(Popup & "$ctl01$BTNaddOtherCharges")
        Assert.Equal({"Handling Charges|30"}, Charges(site))
        site.Post("ImgOtherChargesClose", image:=True)
        Assert.False(site.Html.Contains("id=""divOtherChargesForItem"""), "id=""divOtherChargesForItem""")

        site.Post("BTNselectBatches")
        site.Post("rptGrnItems$ctl01$imgAdd", image:=True)
        ' Amount 600 + 174 = 774, tax 114 + 34.20 = 148.20, total 774 + 148.20 + 30 + 12.50 =
        ' 964.70, so charges enter the total but not the amount.
        AssertTotals(site, "774.00", "148.20", "964.70")
        Assert.Equal("42.50", Label(site, "LBLotherAmt"))
        ' BTNoc on the second entered batch shows B2's charges.
        site.Post("rptDisplayEnteredBatch$ctl02$BTNoc")
        Assert.Equal({"Cold Chain Charges|12.50"}, Charges(site))
    End Sub

    <Fact>
    Public Sub CommonChargesRowsAndApply()
        Dim site As New GrnSite
        site.Open()
        ' The 30 handling charge on B1 lifts the two items' total from 2336.00 to 2366.00.
        AddItem(site, 1, "IT002", "Amoxicillin 500mg Capsule", "AMX500", 95, 12, {("B1", 10D, 60D), ("B2", 5D, 58D)}, handling:="30")
        AddItem(site, 2, "IT005", "Insulin Glargine 100iu/ml Injection", "INSG100", 750, 5, {("I1", 2D, 600D)})
        AssertTotals(site, "2090.00", "246.00", "2366.00")

        site.Post("BTNforRetreiveData")
        AddCommonCharge(site, "Freight Charges", "CH01", "A", "150")
        AddCommonCharge(site, "Trade Discount", "CH03", "D", "50")
        AddCommonCharge(site, "Freight Charges", "CH01", "A", "10")
        Assert.True(site.Html.Contains("'Selected charge already added"), "'Selected charge already added")
        site.Post("BTNCommonChargeApply")
        Assert.False(site.Html.Contains("id=""divApplyCommonCharges"""), "id=""divApplyCommonCharges""")
        ' Other charges are 30 + 150 - 50 = 130, since type D deducts, and the total is 2336 + 130
        ' = 2466.
        Assert.Equal("130.00", Label(site, "LBLotherAmt"))
        Assert.Equal("2466.00", Label(site, "LBLtotal"))

        site.Post("BTNforRetreiveData")
        site.Post("rptCommonCharges$ctl01$ImageButton1", image:=True)
        ' With two charge rows the footer is ctl03; editing Freight loads it there, and re-adding
        ' at 120 gives 30 + 120 - 50 = 100 and a total of 2436.
        site.Post("rptCommonCharges$ctl03$imgAdd", New Dictionary(Of String, String) From {{"rptCommonCharges$ctl03$txtFamount", "120"}}, image:=True)
        site.Post("BTNCommonChargeApply")
        Assert.Equal("100.00", Label(site, "LBLotherAmt"))
        Assert.Equal("2436.00", Label(site, "LBLtotal"))

        site.Post("BTNforRetreiveData")
        ' Deleting Trade Discount moves the footer to ctl02, where ImageButton4 empties it without
        ' adding Loading Charges: 30 + 120 = 150 and a total of 2486.
        site.Post("rptCommonCharges$ctl02$imgDelete", image:=True)
        site.Post("rptCommonCharges$ctl02$ImageButton4", CommonChargeEntry("rptCommonCharges$ctl02$", "Loading Charges", "CH02", "A", "5"), image:=True)
        Assert.Equal("", site.Value("rptCommonCharges$ctl02$txtFCommonChargesName"))
        site.Post("BTNCommonChargeApply")
        Assert.Equal("150.00", Label(site, "LBLotherAmt"))
        Assert.Equal("2486.00", Label(site, "LBLtotal"))
        site.Post("BTNforRetreiveData")
        site.Post("btnCloseApplyCommonCharges", image:=True)
        Assert.False(site.Html.Contains("id=""divApplyCommonCharges"""), "id=""divApplyCommonCharges""")
    End Sub

    <Fact>
    Public Sub DiscountOnEveryBatchAndItsDialogs()
        Dim site = NewGrnWithTwoItems()
        site.Post("BTNforCalDiscount")
        ' Open or shut is read from the inline style of the dialog's div.
        Assert.False(DiscountDialog(site).Contains("display: none"), "display: none")
        ' 5000 is more than the 2336.00 total, so the page refuses it.
        site.Post("BTNeachDiscountApply", New Dictionary(Of String, String) From {{"txtEachDisAmt", "5000"}})
        Assert.True(site.Html.Contains("'Discount should not be greater than Total Amount"), "'Discount should not be greater than Total Amount")

        ' 4%: B1 24.00 off, tax (950 - 24) x 12% = 111.12; B2 11.60 off, 55.61 raised to 55.62;
        ' I1 48.00 off, (1500 - 48) x 5% = 72.60.
        site.Post("BTNeachDiscountApply", New Dictionary(Of String, String) From {{"txtEachDisAmt", ""}, {"txtEachDisPer", "4"}})
        Assert.Equal({"24.00", "11.60", "48.00"}, Values(site, "rptItemBatch\$ctl\d+\$hidDisAmt$"))
        ' Values are qty x rate - discount + tax: 600 - 24 + 111.12 = 687.12, 290 - 11.60 + 55.62
        ' = 334.02, 1200 - 48 + 72.60 = 1224.60.
        Assert.Equal({"687.12", "334.02", "1224.60"}, Values(site, "rptItemBatch\$ctl\d+\$hidCalculatedValue$"))
        ' The amount is net of discount, 2090 - 83.60 = 2006.40, and tax is 111.12 + 55.62 + 72.60
        ' = 239.34.
        AssertTotals(site, "2006.40", "239.34", "2245.74")
        Assert.True(DiscountDialog(site).Contains("display: none"), "display: none")

        site.Post("BTNforCalDiscount")
        site.Post("btnDiscountApplyClose", image:=True)
        Assert.True(DiscountDialog(site).Contains("display: none"), "display: none")
        site.Post("btnForOfferItems")
        Assert.True(site.Html.Contains("id=""divOfferItems"""), "id=""divOfferItems""")
        site.Post("btncloseOfferitems", image:=True)
        Assert.False(site.Html.Contains("id=""divOfferItems"""), "id=""divOfferItems""")
    End Sub

    <Fact>
    Public Sub ResetTaxRecomputesEnteredBatches()
        Dim site As New GrnSite
        site.Open()
        ' The item is picked at GST 5%, so B1 and B2 first get tax of 95 x 10 x 5% = 47.50 and 95
        ' x 6 x 5% = 28.50.
        site.Post("BTNbatchReset", Footer(1, "IT002", "Amoxicillin 500mg Capsule", "AMX500", "60", "95", 5))
        site.Post("rptGrnItems$ctl01$BTNaddBatch", image:=True)
        site.Post(FooterOf(site, Popup, "txtFbatchNo") & "imgAdd", Batch(site, "B1", 10, 60, 95, 5), image:=True)
        site.Post(FooterOf(site, Popup, "txtFbatchNo") & "imgAdd", Batch(site, "B2", 6, 58, 95, 5), image:=True)
        site.Post("BTNselectBatches")

        ' BTNresetTax posts the item row's tax fields at 12%, and the entered batches are
        ' recomputed from MRP: 95 x 10 x 12% = 114.00 and 95 x 6 x 12% = 68.40.
        site.Post("BTNresetTax", TaxFields("rptGrnItems$ctl01$", 12))
        Assert.Equal({"114.00", "68.40"}, Values(site, "rptDisplayEnteredBatch\$ctl\d+\$hidTaxAmt$"))
        Assert.Equal({"714.00", "416.40"}, Values(site, "rptDisplayEnteredBatch\$ctl\d+\$hidCalculatedValue$"))
        site.Post("rptGrnItems$ctl01$imgAdd", image:=True)
        AssertTotals(site, "948.00", "182.40", "1130.40")
    End Sub

    ' ---- shared steps ----

    ''' <summary>IT002 with batches B1 (10 x 60) and B2 (5 x 58) at MRP 95, GST 12%; IT005 with I1 (2 x 600) at MRP 750, GST 5%.</summary>
    Private Shared Function NewGrnWithTwoItems() As GrnSite
        Dim site As New GrnSite
        site.Open()
        AddItem(site, 1, "IT002", "Amoxicillin 500mg Capsule", "AMX500", 95, 12, {("B1", 10D, 60D), ("B2", 5D, 58D)})
        AddItem(site, 2, "IT005", "Insulin Glargine 100iu/ml Injection", "INSG100", 750, 5, {("I1", 2D, 600D)})
        Return site
    End Function

    ''' <summary>The user's order: pick the item (the page resets the batch entry), open the batch popup,
    ''' add each batch (the first with a handling charge when given), select the batches, add the item.</summary>
    Private Shared Sub AddItem(site As GrnSite, row As Integer, code As String, name As String, aliasCode As String, mrp As Decimal, tax As Decimal,
                               batches As (No As String, Qty As Decimal, Rate As Decimal)(), Optional handling As String = "")
        ' Rows are numbered from 1 and formatted to two digits, so row 1 gives rptGrnItems$ctl01$.
        Dim f = String.Format("rptGrnItems$ctl{0:00}$", row)
        ' The footer's rate is the first batch's rate.
        site.Post("BTNbatchReset", Footer(row, code, name, aliasCode, Num(batches(0).Rate), Num(mrp), tax))
        site.Post(f & "BTNaddBatch", image:=True)
        For Each b In batches
            ' Looked up afresh each time because the popup footer's row number moves down as
            ' batches are listed.
            Dim p = FooterOf(site, Popup, "txtFbatchNo")
            If handling <> "" AndAlso b.No = batches(0).No Then
                ' With a handling charge, the batch values go with the post that opens the charge
                ' popup; the later imgAdd posts nothing extra and relies on the fields the page
                ' rendered back.
                site.Post(p & "BTNaddOtherCharges", Batch(site, b.No, b.Qty, b.Rate, mrp, tax))
                AddCharge(site, "Handling Charges", "CH04", handling)
                site.Post("BTNselectItemOtherCharges")
                site.Post(p & "imgAdd", image:=True)
            Else
                site.Post(p & "imgAdd", Batch(site, b.No, b.Qty, b.Rate, mrp, tax), image:=True)
            End If
        Next
        site.Post("BTNselectBatches")
        site.Post(f & "imgAdd", image:=True)
    End Sub

    ''' <summary>The item footer as InsertItemWithNameBase and InsertTaxes fill it, for supplier SU01.</summary>
    Private Shared Function Footer(row As Integer, code As String, name As String, aliasCode As String, rate As String, mrp As String, tax As Decimal) As Dictionary(Of String, String)
        Dim f = String.Format("rptGrnItems$ctl{0:00}$", row)
        ' The item footer is the tax fields plus the supplier and item fields; their keys differ,
        ' so nothing is overwritten.
        Dim values = TaxFields(f, tax)
        For Each kv In New Dictionary(Of String, String) From {
                {"hidSupplierCode", "SU01"}, {"hidSupplierGSTtin", "32AABCM1234F1Z5"}, {"txtSupplierName", "Medline Distributors"},
                {"txtInvoiceNo", "MD-9921"}, {f & "txtFtypeName", "Direct"}, {f & "txtFtypeCode", "D"}, {f & "txtFitemName", name},
                {f & "hidFitemName", name}, {f & "txtFitemCode", aliasCode}, {f & "hidFitemCode", code}, {f & "hidFItemAlias", aliasCode},
                {f & "hidFPrate", rate}, {f & "hidFMRP", mrp}, {f & "hidFOrgMRP", mrp}, {f & "hidFBatchRequired", "Y"},
                {f & "hidFStripQty", "10"}, {f & "hidFPackQty", "10"}, {f & "hidFItemTax", "GST" & Num(tax)}}
            values(kv.Key) = kv.Value
        Next
        Return values
    End Function

    Private Shared Function TaxFields(f As String, tax As Decimal) As Dictionary(Of String, String)
        ' One percentage fills the purchase, sale and MRP rates, and the tax code, name and alias
        ' are built from it, so 12 gives GST12, Gst 12% and G12.
        Return New Dictionary(Of String, String) From {
            {f & "txtFtaxTypeName", "Gst " & Num(tax) & "%"}, {f & "hidFtaxTypeName", "Gst " & Num(tax) & "%"}, {f & "hidFtaxTypeCode", "GST" & Num(tax)},
            {f & "hidFPurTaxPer", Num(tax)}, {f & "hidFSaleTaxPer", Num(tax)}, {f & "hidFMrpTaxPer", Num(tax)}, {f & "hidFAlias", "G" & Num(tax)},
            {f & "hidFFreeQtyTaxRequired", "N"}}
    End Function

    ''' <summary>The batch entry row as the client fills it: tax on MRP, value = qty x rate + tax.</summary>
    Private Shared Function Batch(site As GrnSite, batchNo As String, qty As Decimal, rate As Decimal, mrp As Decimal, tax As Decimal) As Dictionary(Of String, String)
        Dim p = FooterOf(site, Popup, "txtFbatchNo")
        ' Tax is on MRP, not on rate, rounded to two places with Math.Round's default to-even
        ' midpoint: 95 x 10 x 12 / 100 = 114, so the value is 10 x 60 + 114 = 714.
        Dim taxAmt = Math.Round(mrp * qty * tax / 100, 2)
        Return New Dictionary(Of String, String) From {
            {p & "txtFbatchNo", batchNo}, {p & "hidFbatchNo", batchNo}, {p & "txtFexpDate", "31/12/2028"}, {p & "hidFBatchRequired", "Y"},
            {p & "txtFqty", Num(qty)}, {p & "hidFqtyUnit", "N"}, {p & "txtFrate", Num(rate)}, {p & "txtFmrp", Num(mrp)}, {p & "txtForgMRP", Num(mrp)},
            {p & "txtFtaxAmt", Num(taxAmt)}, {p & "txtFcalculatedValue", Num(qty * rate + taxAmt)}, {p & "txtFdisAmt", "0"}, {p & "txtFdisPer", "0"},
            {p & "hidFPurTaxPer", Num(tax)}, {p & "hidFSaleTaxPer", Num(tax)}, {p & "hidFMrpTaxPer", Num(tax)}, {p & "hidFAlias", "G" & Num(tax)},
            {p & "hidFFreeQtyTaxRequired", "N"}, {p & "hidFCGSTratio", "50"}, {p & "hidFSGSTratio", "50"}}
    End Function

    Private Shared Sub AddCharge(site As GrnSite, name As String, code As String, amount As String)
        ' The charge footer's prefix is found afresh because its row moves down as charges are
        ' listed.
        site.Post(FooterOf(site, "rptOtherChargesForItem", "txtFChargesName") & "imgAdd", ChargeEntry(site, name, code, amount), image:=True)
    End Sub

    Private Shared Function ChargeEntry(site As GrnSite, name As String, code As String, amount As String) As Dictionary(Of String, String)
        Dim c = FooterOf(site, "rptOtherChargesForItem", "txtFChargesName")
        Return New Dictionary(Of String, String) From {
            {c & "txtFChargesName", name}, {c & "hidFChargesName", name}, {c & "hidFChargesCode", code}, {c & "hidFAlias", code},
            {c & "txtFamount", amount}, {c & "hidFamount", amount}}
    End Function

    Private Shared Sub AddCommonCharge(site As GrnSite, name As String, code As String, type As String, amount As String)
        Dim c = FooterOf(site, "rptCommonCharges", "txtFCommonChargesName")
        site.Post(c & "imgAdd", CommonChargeEntry(c, name, code, type, amount), image:=True)
    End Sub

    Private Shared Function CommonChargeEntry(c As String, name As String, code As String, type As String, amount As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {c & "txtFCommonChargesName", name}, {c & "hidFChargesName", name}, {c & "hidFChargesCode", code}, {c & "hidFAlias", code},
            {c & "hidFCommonChageType", type}, {c & "txtFCommonChageType", If(type = "A", "ADD", "DEDUCT")}, {c & "hidFExcludeStkVal", "N"},
            {c & "txtFamount", amount}, {c & "hidFamount", amount}}
    End Function

    ''' <summary>The name prefix of a repeater's footer row, found by one of its fields.</summary>
    Private Shared Function FooterOf(site As GrnSite, repeater As String, field As String) As String
        ' Takes the first field name that starts with the repeater and ends with the field, such
        ' as rptPOPUPGrnBatches$ctl03$txtFbatchNo, and strips the field to leave
        ' rptPOPUPGrnBatches$ctl03$; First throws when none matches.
        Dim key = site.Fields.Keys.First(Function(k) k.StartsWith(repeater & "$") AndAlso k.EndsWith("$" & field))
        Return key.Substring(0, key.Length - field.Length)
    End Function

    ''' <summary>Values of the rendered fields whose names match, in page order.</summary>
    Private Shared Function Values(site As GrnSite, namePattern As String) As String()
        ' Patterns are regular expressions on field names; a trailing $ keeps longer names out,
        ' and a leading ^ keeps out names where the pattern appears further in.
        Return site.Fields.Where(Function(kv) Regex.IsMatch(kv.Key, namePattern)).Select(Function(kv) kv.Value).ToArray()
    End Function

    Private Shared Function Charges(site As GrnSite) As String()
        Dim names = Values(site, "^rptOtherChargesForItem\$ctl\d+\$hidChargesName$")
        ' Names and amounts are paired by position as Name|Amount, and Zip stops at the shorter
        ' list.
        Return names.Zip(Values(site, "^rptOtherChargesForItem\$ctl\d+\$hidAmount$"), Function(n, a) n & "|" & a).ToArray()
    End Function

    Private Shared Function Label(site As GrnSite, id As String) As String
        ' Returns the span's raw inner text, or an empty string when no span has that id.
        Return Regex.Match(site.Html, "<span[^>]*\bid=""" & id & """[^>]*>(.*?)</span>").Groups(1).Value
    End Function

    Private Shared Function DiscountDialog(site As GrnSite) As String
        ' Only the opening tag is returned, with its inline style; the result is empty when the
        ' div is not rendered.
        Return Regex.Match(site.Html, "<div id=""divApplyDiscount""[^>]*>").Value
    End Function

    Private Shared Sub AssertTotals(site As GrnSite, amount As String, tax As String, total As String)
        ' Compared as one array, so a failure shows all three labels.
        Assert.Equal({amount, tax, total}, {Label(site, "LBLamount"), Label(site, "LBLtax"), Label(site, "LBLtotal")})
    End Sub

    Private Shared Function Num(value As Decimal) As String
        ' Invariant culture keeps the decimal point a dot whatever the machine's culture.
        Return value.ToString(CultureInfo.InvariantCulture)
    End Function
End Class
