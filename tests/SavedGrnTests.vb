''' <summary>GRNs saved through the page: open one (edit, view), cancel it, convert it into a store issue,
''' print its barcodes.</summary>
Public Class SavedGrnTests
    ''' <summary>
    ''' Form field names inside the first row of the rptGrnItems repeater start with this prefix.
    ''' The constants below append the nested rptItemBatch row prefix to it, so Batch1 and Batch2
    ''' are the first and second batch rows of that item.
    ''' </summary>
    Private Const ItemRow As String = "rptGrnItems$ctl01$"
    Private Const Batch1 As String = ItemRow & "rptItemBatch$ctl01$"
    Private Const Batch2 As String = ItemRow & "rptItemBatch$ctl02$"

    <Fact>
    Public Sub OpensASavedGrnForEditAndSavesItAgain()
        ' Two batches of 10 strips at 12.50 give an amount of 250.00. 12% tax on that is 30.00,
        ' and freight adds 10.00, for a total of 290.00. SaveGrn posts the same 290 as the bill
        ' amount (2 × 140 + 10).
        Dim slno = SaveGrn("E15-1", {"PCM2612", "PCM2701"}, withFreight:=True)
        Dim site = Open("Y", slno)
        ' The document number is kept so that, after saving again, the test can show the number
        ' was not reassigned.
        Dim docNo = site.Value("txtDocNo")
        Assert.Equal("E15-1", site.Value("txtInvoiceNo"))
        Assert.Equal("SU01", site.Value("hidSupplierCode"))
        Assert.Equal("IT001", site.Value(ItemRow & "hidItemCode"))
        Assert.Equal("PCM2612", site.Value(Batch1 & "hidBatchNo"))
        Assert.Equal("PCM2701", site.Value(Batch2 & "hidBatchNo"))
        Assert.Equal("250.00", Label(site, "LBLamount"))
        Assert.Equal("30.00", Label(site, "LBLtax"))
        Assert.Equal("10.00", Label(site, "LBLotherAmt"))
        Assert.Equal("290.00", Label(site, "LBLtotal"))
        Assert.Equal(slno, site.Value("hdnPucSlNo"))
        ' Approved (store ST01 needs no approval) and nothing issued: it may be cancelled and converted.
        Assert.False(Disabled(site, "btnDelete"))
        Assert.False(Disabled(site, "BTNConvert"))
        ' The common charges repeater is only filled after this post, so the CH01 freight row can
        ' be read only from here on.
        site.Post("BTNforRetreiveData")
        Assert.Equal("CH01", site.Value("rptCommonCharges$ctl01$hidChargesCode"))

        ' Only the description changes, so anything else that differs after reopening came from
        ' the save itself.
        site.Post("BTNSave", New Dictionary(Of String, String) From {{"txtDescription", "recounted"}})
        Shows(site, "ShowError('Info','Saved')")
        ' A fresh GrnSite in view mode reads the stored GRN, not the state left on the edit page.
        Dim saved = Open("V", slno)
        Assert.Equal("recounted", saved.Value("txtDescription"))
        Assert.Equal(docNo, saved.Value("txtDocNo"))
        Assert.Equal("PCM2701", saved.Value(Batch2 & "hidBatchNo"))
        Assert.Equal("290.00", Label(saved, "LBLtotal"))
    End Sub

    <Theory>
    <InlineData("V")>
    <InlineData("R")>
    Public Sub OpensASavedGrnReadOnly(ByVal mode As String)
        ' The invoice includes the mode so that each theory case saves its own GRN, and SaveGrn's
        ' search finds that one.
        Dim slno = SaveGrn("E15-" & mode)
        Dim site = Open(mode, slno)
        Assert.Equal("E15-" & mode, site.Value("txtInvoiceNo"))
        Assert.Equal("PCM2612", site.Value(Batch1 & "hidBatchNo"))
        ' Both V and R render with hdnEditMode set to V, so they are told apart only by what the
        ' page keeps.
        Assert.Equal("V", site.Value("hdnEditMode"))
        Assert.True(Disabled(site, "BTNSave"))
        Assert.True(Disabled(site, "txtInvoiceNo"))
        Assert.False(site.Html.Contains("id=""btnDelete"""))
        ' Only V keeps the GRN number (which the conversion reads) and the offer items.
        Assert.Equal(If(mode = "V", slno, ""), site.Value("hdnPucSlNo"))
        Assert.Equal(mode = "V", site.Html.Contains("id=""DivOfferItem"""))
    End Sub

    <Theory>
    <InlineData("btnDelete", "Cannot cancel the GRN")>
    <InlineData("BTNSave", "Cannot edit the GRN")>
    Public Sub RefusesToChangeAGrnOfAMonthWhoseStockProcessIsDone(ByVal button As String, ByVal message As String)
        ' The seed marks April 2026 as processed for store ST01.
        Dim slno = SaveGrn("MP-" & button, grnDate:="20/04/2026")
        Dim site = Open("Y", slno)
        ' The changed description travels with either button, so a save that slipped past the
        ' check would show up when reopened.
        site.Post(button, New Dictionary(Of String, String) From {{"txtDescription", "changed"}})
        Shows(site, "ShowError('Warning','Stock process already done. " & message & "')")
        ' The confirm script is never emitted, so the cancel cannot go on to ask for a reason.
        Assert.False(site.Html.Contains("confirmdelete();"))
        ' Reopening proves the refusal stored nothing.
        Assert.NotEqual("changed", Open("V", slno).Value("txtDescription"))
    End Sub

    <Fact>
    Public Sub CancelsASavedGrnWithAReason()
        Dim slno = SaveGrn("C16-1")
        Dim site = Open("Y", slno)
        ' btnDelete only asks for confirmation; the cancel happens on btnOkCancel.
        site.Post("btnDelete")
        Shows(site, "confirmdelete();")
        ' An empty reason is refused before anything is cancelled.
        site.Post("btnOkCancel", New Dictionary(Of String, String) From {{"txtCancelReason", ""}})
        Shows(site, "ShowError('Warning','Enter cancel reason')")
        site.Post("btnOkCancel", New Dictionary(Of String, String) From {{"txtCancelReason", "Wrong supplier"}})
        Shows(site, "ShowError('Info','Data Cancelled Successfully')")
        Assert.Equal("Cancelled", Label(site, "lblCancel"))
        Assert.True(Disabled(site, "btnDelete"))

        ' Reopening shows the cancel was stored; a second cancel is then refused by its own
        ' message.
        Dim again = Open("Y", slno)
        Assert.Equal("Cancelled", Label(again, "lblCancel"))
        again.Post("btnOkCancel", New Dictionary(Of String, String) From {{"txtCancelReason", "Twice"}})
        Shows(again, "ShowError('Warning','GRN already cancelled')")
    End Sub

    <Fact>
    Public Sub ConvertsAnApprovedGrnIntoAnOutletIssueOnce()
        Dim slno = SaveGrn("I17-1")
        Dim site = Open("Y", slno)
        ' Converting first opens an overlay; nothing is issued until BtsSaveDirectStoreIssue is
        ' posted.
        site.Post("BTNConvert")
        Shows(site, "showOverLayDiv('BtnConvert');")
        ' Singleline lets the match span lines, and the lazy .*? stops at the first closing
        ' select, so only the hospital list is checked.
        Dim hospitals = Regex.Match(site.Html, "<select[^>]*id=""ddlHospital"".*?</select>", RegexOptions.Singleline).Value
        Assert.Contains("<option selected=""selected"" value=""MH01"">", hospitals)
        Assert.Contains("value=""MH02""", hospitals)
        Assert.Equal("Store User", site.Value("txtIssuedBy"))
        ' Closing the overlay converts nothing, so BTNConvert can be pressed again below.
        site.Post("BtnCloseConv")
        Assert.False(site.Html.Contains("id=""DivDIrectIssue"""))
        Shows(site, "hideOverLayDiv('BtnDirectStoreIssueClose');")

        site.Post("BTNConvert")
        ' The outlet name, code and type are posted as the outlet picker would fill them.
        site.Post("BtsSaveDirectStoreIssue", New Dictionary(Of String, String) From {
            {"txtOutLet", "Main Pharmacy"}, {"hidOuCode", "OU01"}, {"hidOucType", "Y"}, {"txtReceivedBy", "Nurse Asha"}})
        Shows(site, "ShowError('Info','GRN converted successfully ')")
        Assert.False(site.Html.Contains("id=""DivDIrectIssue"""))
        Assert.True(Disabled(site, "BTNConvert"))

        ' On a fresh open, the refusal comes when the overlay would be shown, not only when
        ' saving.
        Dim again = Open("Y", slno)
        again.Post("BTNConvert")
        Shows(again, "ShowError('Warning','Stock already issued cannot edit ')")
        Assert.False(again.Html.Contains("id=""DivDIrectIssue"""))
    End Sub

    <Fact>
    Public Sub ConvertsIntoAStoreIssueForOneOfTwoUsers()
        Dim slno = SaveGrn("I17-2")
        ' Both sessions load the GRN before either converts, so both see it as still convertible.
        Dim first = Open("Y", slno), second = Open("Y", slno)
        first.Post("BTNConvert")
        second.Post("BTNConvert")
        ' Choosing S switches the overlay to a store issue: the store row is shown and the outlet
        ' row removed.
        first.Post("ddltype", New Dictionary(Of String, String) From {{"ddltype", "S"}})
        Assert.Contains("id=""trStore""", first.Html)
        Assert.DoesNotContain("id=""troutlet""", first.Html)
        ' Without hidStore the issue is refused, even though a receiver is given.
        first.Post("BtsSaveDirectStoreIssue", New Dictionary(Of String, String) From {{"txtReceivedBy", "Ward keeper"}})
        Shows(first, "ShowError('Warning','Store not found ')")
        first.Post("BtsSaveDirectStoreIssue", New Dictionary(Of String, String) From {
            {"txtStore", "Ward Pharmacy Store"}, {"hidStore", "ST02"}, {"txtReceivedBy", "Ward keeper"}})
        Shows(first, "ShowError('Info','GRN converted successfully ')")

        ' The second session's overlay has been open since its BTNConvert, yet the save is refused
        ' because the first session already converted the GRN.
        second.Post("BtsSaveDirectStoreIssue", New Dictionary(Of String, String) From {
            {"txtOutLet", "Main Pharmacy"}, {"hidOuCode", "OU01"}, {"hidOucType", "Y"}, {"txtReceivedBy", "Nurse Asha"}})
        Shows(second, "ShowError('Warning','GRN already converted')")
        Assert.True(Disabled(second, "BTNConvert"))
    End Sub

    <Fact>
    Public Sub LocksAGrnWhoseStockWasIssuedButKeepsItsPrinting()
        Dim slno = SaveGrn("L16-1")
        Dim site = Open("Y", slno)
        site.Post("BTNConvert")
        site.Post("BtsSaveDirectStoreIssue", New Dictionary(Of String, String) From {
            {"txtOutLet", "Main Pharmacy"}, {"hidOuCode", "OU01"}, {"hidOucType", "Y"}, {"txtReceivedBy", "Nurse Asha"}})
        Shows(site, "'GRN converted successfully '")

        Dim issued = Open("Y", slno)
        Assert.True(Disabled(issued, "btnDelete"))
        Assert.True(Disabled(issued, "BTNConvert"))
        Assert.False(Disabled(issued, "btnBarPrint"))
        ' The issued item row is marked by its background colour in the row's opening tag.
        Assert.Contains("background:#fdcfb4", Tag(issued, "rptGrnItems_ctl01_lstrow_0"))
        Assert.False(issued.Html.Contains("name=""" & ItemRow & "imgDelete"""))
        ' Cancelling an issued GRN is refused at the reason step; the empty lblCancel checked at
        ' the end shows nothing was stored.
        issued.Post("btnOkCancel", New Dictionary(Of String, String) From {{"txtCancelReason", "Damaged"}})
        Shows(issued, "ShowError('Warning','Item already issued')")
        issued.Post("BTNSave")
        Shows(issued, "ShowError('Warning','GRN Already converted')")
        issued.Post("btnprintbarcode")
        Assert.Equal("PCM2612", issued.Value("RptBarcode$ctl01$HidBatchNo"))
        Assert.Equal("", Label(Open("V", slno), "lblCancel"))
    End Sub

    <Fact>
    Public Sub ReservesTheBarcodeLabelsOfASavedGrn()
        Dim slno = SaveGrn("B18-1", {"PCM2612", "PCM2701"})
        Dim site = Open("Y", slno)
        ' The barcode panel lists one row per batch of the GRN, in order.
        site.Post("btnprintbarcode")
        Assert.Equal("PCM2612", site.Value("RptBarcode$ctl01$HidBatchNo"))
        Assert.Equal("PCM2701", site.Value("RptBarcode$ctl02$HidBatchNo"))
        Assert.Equal("IT001", site.Value("RptBarcode$ctl02$hidItcode"))
        ' Each row's quantity starts at the 10 strips received.
        Assert.Equal("10", site.Value("RptBarcode$ctl01$txtqty"))
        Assert.Equal("31/12/2028", site.Value("RptBarcode$ctl01$hidExpiryDate"))

        ' The button name is passed among the fields and the post target is left empty. With every
        ' quantity at 0, nothing is selected to print.
        Dim print As New Dictionary(Of String, String) From {{"btnBarCodePrint", "Print"}, {"RptBarcode$ctl01$txtqty", "0"}, {"RptBarcode$ctl02$txtqty", "0"}}
        site.Post("", print)
        Shows(site, "ShowError('Info','No data selected to print ')")
        ' The same dictionary is changed in place, so the second row stays at 0 and only the first
        ' is printed.
        print("RptBarcode$ctl01$txtqty") = "2"
        site.Post("", print)
        ' The number handed to ActivateBarcodePrint identifies the reserved printing list.
        Dim reserved = Regex.Match(site.Html, "ActivateBarcodePrint\('(\d+)'\);")
        Assert.True(reserved.Success, "No printing list was given to the page's script")
        Shows(site, "ShowError('Info','Successfully Printed ')")
        site.Post("", print)
        ' Printing again reserves a new list rather than reusing the first.
        Assert.NotEqual(reserved.Groups(1).Value, Regex.Match(site.Html, "ActivateBarcodePrint\('(\d+)'\);").Groups(1).Value)

        site.Post("BtnCloseBarcode", image:=True)
        Assert.False(site.Html.Contains("id=""DivBarcodePrint"""))
    End Sub

    ''' <summary>Saves a new GRN of supplier SU01 entered as a user does (steps of SaveHoldTests): Paracetamol IT001 in the
    ''' batches given (PCM2612 if none), each 10 strips at 12.50 with 12% GST, 140.00 (SaveHoldTests.NewGrn); with a freight
    ''' charge of 10 when asked.
    ''' Returns the GRN's number (pucslno), found by opening saved GRNs in view mode until one shows the invoice.</summary>
    Private Shared Function SaveGrn(ByVal invoice As String, Optional ByVal batches As String() = Nothing,
                                    Optional ByVal withFreight As Boolean = False, Optional ByVal grnDate As String = Nothing) As String
        ' With no batches given, one batch PCM2612 is saved.
        batches = If(batches, {"PCM2612"})
        Dim site = SaveHoldTests.NewGrn(invoice, batches)
        ' Each batch is 10 × 12.50 = 125.00 plus 12% tax, which gives 140.00. For example, two
        ' batches with freight give 2 × 140 + 10 = 290.
        Dim total = 140 * batches.Length + If(withFreight, 10, 0)
        If withFreight Then
            ' The first row of the charges repeater is its entry row, whose fields carry the F
            ' prefix.
            Const Charge As String = "rptCommonCharges$ctl01$"
            ' Charges must be retrieved before a row can be added, and applied afterwards.
            site.Post("BTNforRetreiveData")
            site.Post(Charge & "imgAdd", New Dictionary(Of String, String) From {
                {Charge & "txtFCommonChargesName", "FREIGHT CHARGES"}, {Charge & "hidFChargesCode", "CH01"}, {Charge & "hidFAlias", "FRT"},
                {Charge & "hidFExcludeStkVal", "N"}, {Charge & "txtFCommonChageType", "Add"}, {Charge & "hidFCommonChageType", "A"},
                {Charge & "txtFamount", "10"}}, image:=True)
            site.Post("BTNCommonChargeApply")
        End If
        ' The bill amount and the total before rounding are posted as the computed total, as a
        ' user would enter them.
        Dim save As New Dictionary(Of String, String) From {{"txtBillAmount", CStr(total)}, {"hidTotBeforeRound", CStr(total)}}
        ' The date is overridden only when given; otherwise the date set by NewGrn stays.
        If grnDate IsNot Nothing Then save("txtDate") = grnDate
        site.Post("BTNSave", save)
        Shows(site, "ShowError('Info','Saved')")

        ' Each number is opened in a new view-mode page until one shows the invoice. The first
        ' match is returned, so a repeated invoice yields the lowest number.
        For slno = 1 To 500
            If Open("V", CStr(slno)).Value("txtInvoiceNo") = invoice Then Return CStr(slno)
        Next
        Throw New Exception("The saved GRN " & invoice & " was not found")
    End Function

    Private Shared Function Open(ByVal mode As String, ByVal slno As String) As GrnSite
        Dim site As New GrnSite
        ' The edit mode and GRN number reach the page only through the query string.
        site.Open("?editmode=" & mode & "&pucslno=" & slno)
        Return site
    End Function

    Private Shared Sub Shows(ByVal site As GrnSite, ByVal text As String)
        ' This is a plain substring check on the rendered HTML, so a script call matches wherever
        ' it appears.
        Assert.True(site.Html.Contains(text), "The page does not show " & text)
    End Sub

    ''' <summary>The opening tag of the element with that id.</summary>
    Private Shared Function Tag(ByVal site As GrnSite, ByVal id As String) As String
        ' The result is an empty string when no element has that id, so Disabled reports False for
        ' a missing element. Tests check absence with Html.Contains instead.
        Return Regex.Match(site.Html, "<[^>]*\bid=""" & id & """[^>]*>").Value
    End Function

    Private Shared Function Disabled(ByVal site As GrnSite, ByVal id As String) As Boolean
        Return Tag(site, id).Contains("disabled=""disabled""")
    End Function

    Private Shared Function Label(ByVal site As GrnSite, ByVal id As String) As String
        ' This captures the text up to the first "<" after the element's opening tag, trimmed. It
        ' is an empty string both when the label is blank and when the id is not found.
        Return Regex.Match(site.Html, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value.Trim()
    End Function
End Class
