''' <summary>Saving a GRN (BTNSave), holding it (IMGhold), and the held GRNs (list, load, save).</summary>
Public Class SaveHoldTests
    ''' <summary>
    ''' Prefixes of the first GRN item row and of its first and second batch rows. The fields under
    ''' them are reached by appending a name.
    ''' </summary>
    Private Const ItemRow As String = "rptGrnItems$ctl01$"
    Private Const SavedBatch As String = "rptGrnItems$ctl01$rptItemBatch$ctl01$"
    Private Const SecondBatch As String = "rptGrnItems$ctl01$rptItemBatch$ctl02$"

    <Fact>
    Public Sub SavesANewGrnThatOpensAsSaved()
        ' NewGrn enters one item of 140.00, so the bill amount already matches.
        Dim site = NewGrn("S13-1")
        site.Post("BTNSave", New Dictionary(Of String, String) From {{"txtDescription", "first delivery"}})
        Shows(site, "ShowError('Info','Saved')")

        ' SavedGrn finds the GRN by invoice number, because its GRN number is not shown after
        ' saving.
        Dim saved = SavedGrn("S13-1")
        Assert.NotNull(saved)
        Assert.Equal("SU01", saved.Value("hidSupplierCode"))
        ' 10 × 12.50 = 125, plus 15 tax, gives 140.00.
        Assert.Equal("140.00", saved.Value("txtBillAmount"))
        Assert.Equal("first delivery", saved.Value("txtDescription"))
        Assert.Equal("IT001", saved.Value(ItemRow & "hidItemCode"))
        Assert.Equal("PCM2612", saved.Value(SavedBatch & "hidBatchNo"))
        Assert.Equal("31/12/2028", saved.Value(SavedBatch & "hidExpDate"))
        ' Val compares the number whatever decimals the quantity is formatted with.
        Assert.Equal(10, Val(saved.Value(SavedBatch & "hidQty")))
        ' Store ST01 needs no approval for posting, so the GRN is saved approved.
        Assert.Equal("Y", saved.Value("hdnGRNapproved"))
    End Sub

    <Fact>
    Public Sub HoldsAGrnWithItsChargeThenLoadsAndSavesIt()
        ' Two batches of 140 each give 280, and the freight charge of 10 brings the hold total to
        ' 290.
        Dim site = NewGrn("H14-1", "PCM2612", "PCM2701")
        site.Post("BTNforRetreiveData")
        Const Charge As String = "rptCommonCharges$ctl01$"
        ' The common charge footer is posted with every field the client's charge pick fills, and
        ' imgAdd adds it as a row.
        site.Post(Charge & "imgAdd", New Dictionary(Of String, String) From {
            {Charge & "txtFCommonChargesName", "FREIGHT CHARGES"}, {Charge & "hidFChargesCode", "CH01"}, {Charge & "hidFAlias", "FRT"},
            {Charge & "hidFExcludeStkVal", "N"}, {Charge & "txtFCommonChageType", "Add"}, {Charge & "hidFCommonChageType", "A"},
            {Charge & "txtFamount", "10"}}, image:=True)
        site.Post("BTNCommonChargeApply")
        ' The client's totals script would set the bill amount and the total before rounding.
        site.Post("IMGhold", New Dictionary(Of String, String) From {{"txtBillAmount", "290"}, {"hidTotBeforeRound", "290"}}, image:=True)
        Shows(site, "ShowError('Info','GRN is put on hold.')")

        ' A second GrnSite has its own session, so the held GRN must come back from the data
        ' store.
        Dim user As New GrnSite
        user.Open()
        user.Post("BTNfrmHeldGRN")
        ' The held list shows the invoice number in hidbillno, and HeldSlno turns it into the GRN
        ' number needed to select the row.
        Dim slno = HeldSlno(user, "H14-1")
        Assert.NotNull(slno)
        user.Post("BTNRefreshHeldGRN")
        Assert.Equal(slno, HeldSlno(user, "H14-1"))
        user.Post("btnCloseHeldGRN", image:=True)
        ' Closing drops divHeldGRN from the page entirely. The list is reopened because HeldRow
        ' reads the rows from the current page.
        Assert.False(user.Html.Contains("divHeldGRN"))
        user.Post("BTNfrmHeldGRN")

        user.Post("BTNloadHeldGRN", New Dictionary(Of String, String) From {{HeldRow(user, slno) & "hidHeldGrnSelect", "Y"}})
        Assert.Equal("H14-1", user.Value("txtInvoiceNo"))
        Assert.Equal("SU01", user.Value("hidSupplierCode"))
        Assert.Equal("290.00", user.Value("txtBillAmount"))
        Assert.Equal("PCM2612", user.Value(SavedBatch & "hidBatchNo"))
        Assert.Equal("PCM2701", user.Value(SecondBatch & "hidBatchNo"))
        ' Both batches load under the single item row, and there is no second row.
        Assert.Null(user.Value("rptGrnItems$ctl02$hidItemCode"))
        Assert.Equal("10.00", Label(user, "LBLotherAmt"))
        Assert.Equal("290.00", Label(user, "LBLtotal"))

        user.Post("BTNSave")
        Shows(user, "ShowError('Info','Saved')")
        user.Post("BTNRefreshHeldGRN")
        ' Once saved, the GRN leaves the held list.
        Assert.Null(HeldSlno(user, "H14-1"))
        Dim saved As New GrnSite
        ' The saved GRN keeps the number it had while held, so that number opens it in view mode.
        saved.Open("?editmode=V&pucslno=" & slno)
        Assert.Equal("H14-1", saved.Value("txtInvoiceNo"))
        Assert.Equal("PCM2701", saved.Value(SecondBatch & "hidBatchNo"))
        Assert.Equal("10.00", Label(saved, "LBLotherAmt"))
    End Sub

    <Theory>
    <InlineData("txtInvoiceNo", "", "Invoice# cannot be blank")>
    <InlineData("txtSupplierName", "", "Supplier cannot be blank")>
    <InlineData("txtBillAmount", "139", "Bill amount must be equal to total amount")>
    <InlineData("txtDate", "31/02/2026", "Invalid date")>
    <InlineData("txtBillDate", "01/01/2099", "Bill date cannot be future date")>
    <InlineData("txtReceivedOn", "99/99/2026", "Invalid Received date")>
    <InlineData(SavedBatch & "hidBatchNo", "", "Batch cannot be blank for the item")>
    <InlineData(SavedBatch & "hidExpDate", "32/13/2028", "Invalid batch date")>
    <InlineData(SavedBatch & "hidCGSTrate", "8", "Sum of CGST and SGST is not equal with Tax amount")>
    Public Sub RefusesToSaveAFaultyGrn(ByVal field As String, ByVal value As String, ByVal message As String)
        ' The document number moves on only when a GRN is saved, so an unchanged number afterwards
        ' shows nothing was saved.
        Dim docNo = NextDocNo()
        ' The invoice is built from the field and value so that no case trips the
        ' duplicate-invoice check.
        Dim site = NewGrn("R-" & field & value)
        site.Post("BTNSave", New Dictionary(Of String, String) From {{field, value}})
        ' The leading quote requires the message to start a script string argument. For CGST 8 +
        ' SGST 7.5 = 15.5 against a tax amount of 15, the sum check fails.
        Shows(site, "'" & message)
        Assert.False(site.Html.Contains("'Saved'"))
        Assert.Equal(docNo, NextDocNo())
    End Sub

    <Fact>
    Public Sub RefusesAGrnWithoutItemsOrBatches()
        Dim head As New Dictionary(Of String, String) From {
            {"hidSupplierCode", "SU01"}, {"txtSupplierName", "MEDLINE DISTRIBUTORS"}, {"txtInvoiceNo", "E-1"}, {"txtBillAmount", "0"}}
        Dim site As New GrnSite
        site.Open()
        site.Post("BTNSave", head)
        Shows(site, "ShowError('Warning','Please add atleast one item')")
        site.Post("IMGhold", image:=True)
        Shows(site, "ShowError('Warning','No items added')")
        ' Adding the footer item without opening the batch popup gives an item row with no
        ' batches.
        site.Post(ItemRow & "imgAdd", ItemFooter(), image:=True)
        site.Post("BTNSave")
        Shows(site, "ShowError('Warning','No batch updated for the item")
    End Sub

    <Fact>
    Public Sub RefusesAnInvoiceAlreadySavedForTheSupplierButHoldsIt()
        Dim first = NewGrn("DUP-1")
        first.Post("BTNSave")
        Shows(first, "'Saved'")
        Dim site = NewGrn("DUP-2")
        ' "dup-1" is refused against the saved "DUP-1", so the check ignores case.
        site.Post("BTNSave", New Dictionary(Of String, String) From {{"txtInvoiceNo", "dup-1"}})
        Shows(site, "ShowError('Warning','Invoice# duplication')")
        ' A refused duplicate clears the invoice number on the page.
        Assert.Equal("", site.Value("txtInvoiceNo"))
        ' Holding accepts an invoice number that is already saved.
        site.Post("IMGhold", New Dictionary(Of String, String) From {{"txtInvoiceNo", "DUP-1"}}, image:=True)
        Shows(site, "'GRN is put on hold.'")
    End Sub

    <Fact>
    Public Sub ReportsTheSaveResults()
        ' "B": a batch row that needs a batch reaches the save without one.
        Dim site = NewGrn("RC-1")
        ' The item row's flag is set to N, while the batch row keeps the Y it was entered with and
        ' has no batch number.
        site.Post("BTNSave", New Dictionary(Of String, String) From {{ItemRow & "hidBatchRequired", "N"}, {SavedBatch & "hidBatchNo", ""}})
        Shows(site, "ShowError('Warning','Incomplete batch updation for the item<br> \'Paracetamol 500Mg Tablet\'')")

        ' Two users load the same held GRN; once one has saved it, the other can neither hold it ("I") nor save it
        ' ("F"; under another invoice number, since its own is now a duplicate).
        site.Post("IMGhold", New Dictionary(Of String, String) From {{ItemRow & "hidBatchRequired", "Y"}, {SavedBatch & "hidBatchNo", "PCM2612"}}, image:=True)
        Shows(site, "'GRN is put on hold.'")
        ' Both users load the held GRN before either saves it.
        Dim first = LoadHeld("RC-1"), second = LoadHeld("RC-1")
        first.Post("BTNSave")
        Shows(first, "ShowError('Info','Saved')")
        second.Post("IMGhold", image:=True)
        Shows(second, "ShowError('Warning','Item already moved to live stock')")
        ' RC-2 avoids the duplicate check against the saved RC-1, so the refusal comes from the
        ' GRN already being saved.
        second.Post("BTNSave", New Dictionary(Of String, String) From {{"txtInvoiceNo", "RC-2"}})
        Shows(second, "ShowError('Warning','Save Failed')")
    End Sub

    ''' <summary>A new GRN of supplier SU01 with one item entered as a user does (footer, batch popup, Select, Add):
    ''' Paracetamol IT001 in batch PCM2612 (or the batches given), each 10 packs at 12.50 with 12% GST (7.50 + 7.50), 140.00.</summary>
    Friend Shared Function NewGrn(ByVal invoice As String, ByVal ParamArray batches As String()) As GrnSite
        Dim site As New GrnSite
        site.Open()
        Dim values = ItemFooter()
        values("hidSupplierCode") = "SU01" : values("txtSupplierName") = "MEDLINE DISTRIBUTORS"
        values("hidSupplierGSTtin") = "32AABCM1234F1Z5" : values("txtInvoiceNo") = invoice : values("txtBillAmount") = "140"
        ' BTNaddBatch opens the batch popup for the first item row, posting the header and the
        ' item footer with it.
        site.Post(ItemRow & "BTNaddBatch", values, image:=True)
        For Each batchNo In If(batches.Length = 0, {"PCM2612"}, batches)
            ' The popup's entry row comes after the batch rows added so far.
            Dim row = site.Fields.Keys.First(Function(k) k.StartsWith("rptPOPUPGrnBatches$") AndAlso k.EndsWith("$txtFbatchNo")).Replace("txtFbatchNo", "")
            Dim batch As New Dictionary(Of String, String)
            ' Rate 12.5 × quantity 10 = 125, CGST 7.5 + SGST 7.5 = tax 15, and 125 + 15 gives the
            ' calculated value of 140.
            For Each pair In {"txtFbatchNo=" & batchNo, "hidFBatchRequired=Y", "txtFexpDate=31/12/2028", "hidFqtyUnit=P", "txtFqty=10",
                              "hidFfreeQtyUnit=P", "txtFfreeQty=0", "txtFrate=12.5", "txtFamount=125", "txtFCGSTrate=7.5", "txtFSGSTrate=7.5",
                              "txtFtaxAmt=15", "hidFPurTaxPer=12", "hidFSaleTaxPer=12", "hidFMrpTaxPer=0", "hidFCGSTratio=50", "hidFSGSTratio=50",
                              "hidFCGSTper=6", "hidFSGSTper=6", "hidFAlias=G12", "hidFFreeQtyTaxRequired=N", "txtForgMRP=20", "txtFmrp=20",
                              "hidFMRPqtyUnit=P", "txtFcalculatedValue=140"}
                ' Splitting on "=" keeps only the first two parts, so no value may contain "=".
                Dim parts = pair.Split("="c)
                batch(row & parts(0)) = parts(1)
            Next
            site.Post(row & "imgAdd", batch, image:=True)
        Next
        ' Select carries the popup's batches to the item row, and imgAdd then adds that row to the
        ' GRN.
        site.Post("BTNselectBatches")
        site.Post(ItemRow & "imgAdd", image:=True)
        Return site
    End Function

    ''' <summary>The item footer as the client's item pick fills it.</summary>
    Private Shared Function ItemFooter() As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)
        For Each pair In {"txtFtypeName=Direct", "txtFtypeCode=D", "txtFitemName=Paracetamol 500mg Tablet", "hidFitemName=PARACETAMOL 500MG TABLET",
                          "txtFitemCode=PCM500", "hidFitemCode=IT001", "hidFItemAlias=PCM500", "txtUnit=Tab", "hidFPrate=12.5", "hidFMRP=20",
                          "hidFOrgMRP=20", "hidFBatchRequired=Y", "hidFPurRateFor=P", "hidFMrpRateFor=P", "hidFStripQty=10", "hidFPackQty=10",
                          "txtFtaxTypeName=GST 12%", "hidFtaxTypeName=GST 12%", "hidFtaxTypeCode=GST12", "hidFPurTaxPer=12", "hidFSaleTaxPer=12",
                          "hidFMrpTaxPer=0", "hidFAlias=G12", "hidFFreeQtyTaxRequired=N", "hidFCGSTRatio=50", "hidFSGSTRatio=50", "hidFCessPer=0"}
            Dim parts = pair.Split("="c)
            ' Every footer field is keyed under the first item row's prefix.
            values(ItemRow & parts(0)) = parts(1)
        Next
        Return values
    End Function

    ''' <summary>The document number a new GRN would get; it moves on only when a GRN is saved.</summary>
    Private Shared Function NextDocNo() As String
        Dim site As New GrnSite
        site.Open()
        ' A freshly opened page shows the number the next saved GRN would get.
        Return site.Value("txtDocNo")
    End Function

    ''' <summary>The saved GRN with that invoice number, opened in view mode (GRN numbers are tried in turn).</summary>
    Private Shared Function SavedGrn(ByVal invoice As String) As GrnSite
        ' GRN numbers 1 to 200 are opened in turn. A GRN numbered above 200 is not found, and
        ' Nothing is returned.
        For slno = 1 To 200
            Dim site As New GrnSite
            site.Open("?editmode=V&pucslno=" & slno)
            If site.Value("txtInvoiceNo") = invoice Then Return site
        Next
        Return Nothing
    End Function

    ''' <summary>A new user's page with the held GRN of that invoice loaded.</summary>
    Private Shared Function LoadHeld(ByVal invoice As String) As GrnSite
        Dim site As New GrnSite
        site.Open()
        site.Post("BTNfrmHeldGRN")
        ' HeldRow throws if no held GRN has that invoice, because it uses First.
        site.Post("BTNloadHeldGRN", New Dictionary(Of String, String) From {{HeldRow(site, HeldSlno(site, invoice)) & "hidHeldGrnSelect", "Y"}})
        Return site
    End Function

    Private Shared Function HeldSlno(ByVal site As GrnSite, ByVal invoice As String) As String
        ' With no match, FirstOrDefault returns an empty pair whose Key is Nothing, which the next
        ' line turns into Nothing.
        Dim row = site.Fields.FirstOrDefault(Function(f) f.Key.StartsWith("RptHeldGrns$") AndAlso f.Key.EndsWith("$hidbillno") AndAlso f.Value = invoice).Key
        Return If(row Is Nothing, Nothing, site.Value(row.Replace("hidbillno", "hidGRNSLNO")))
    End Function

    Private Shared Function HeldRow(ByVal site As GrnSite, ByVal slno As String) As String
        ' Any field ending in "$hidGRNSLNO" is searched, not only those of RptHeldGrns.
        Dim key = site.Fields.First(Function(f) f.Key.EndsWith("$hidGRNSLNO") AndAlso f.Value = slno).Key
        ' The prefix keeps its trailing "$", so callers append a field name directly.
        Return key.Substring(0, key.Length - "hidGRNSLNO".Length)
    End Function

    Private Shared Sub Shows(ByVal site As GrnSite, ByVal text As String)
        ' The failure message names the text that was not found.
        Assert.True(site.Html.Contains(text), "The page does not show " & text)
    End Sub

    Private Shared Function Label(ByVal site As GrnSite, ByVal id As String) As String
        ' This captures the text between the element with that id and the next "<". An id that is
        ' not found gives "".
        Return Text.RegularExpressions.Regex.Match(site.Html, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value
    End Function
End Class
