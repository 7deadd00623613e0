' Handles the postbacks that close this page's batch and item-charge popups and that apply a set
' of other charges to a batch row. The charge popup's repeater holds one hidden amount per charge.
' Its positive amounts are summed and added to a row's calculated value, and a hidden field on
' that row keeps the amount last added so a later apply or clear can subtract it first. One
' handler targets the batch repeater's entry row; the other targets the saved row whose serial is
' in hdnslnoforOC, which must be set before that handler runs and is cleared after it. Each change
' queues client script that reruns the tax calculation and refreshes the batch info.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Closing the charge popup throws away its pending rows by binding the repeater to an empty
    ''' table and clearing the target serial, so a later apply cannot pick up stale charges.
    ''' </summary>
    Protected Sub ImgOtherChargesClose_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles ImgOtherChargesClose.Click
        divOtherChargesForItem.Visible = False
        hdnslnoforOC.Value = ""
        rptOtherChargesForItem.DataSource = New DataTable
        rptOtherChargesForItem.DataBind()
        _genFun.RunScript(Me, "hideOverLayDiv('ImgOtherChargesClose');", True)
    End Sub

    Protected Sub btnBatchClose_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnBatchClose.Click

        divBatchInfo.Visible = False
        hidEditBatchCliked.Value = ""
        ' The mode is tested before it is reset below, so in mode "E" the client click on the
        ' named image button is queued first.
        If hdnMode.Value = "E" Then
            _genFun.RunScript(Me, "$('#rptGrnItems_ImageButton4').click();", False)
        End If
        hdnMode.Value = ""
        _genFun.RunScript(Me, "BatchinformationVisibility();", True)

        ' Val reads empty or non-numeric text as 0. For example, amount 100, tax 5, cess 1, other
        ' 2 and discount 3 give 105, rounded here to 3 places.
        Dim Dbltotal As Double = FormatNumber(Val(Trim(LBLamount.Text)) + Val(Trim(LBLtax.Text)) + Val(Trim(LBLcess.Text)) _
                      + Val(Trim(LBLotherAmt.Text)) - Val(Trim(txtCashDicountAmount.Value)), 3, , , TriState.False)
        ' The result is shown with hidTotalDecimal places, where empty text gives 0 places, so 105
        ' with "2" shows 105.00. The last argument turns off digit grouping, so Val can read the
        ' text back; Val would stop at a comma in "1,234".
        LBLtotal.Text = FormatNumber(Dbltotal, Val(hidTotalDecimal.Value), , , TriState.False)
        hdnpopupbatchmode.Value = ""
        _genFun.RunScript(Me, "hideOverLayDiv('btnBatchClose');", True)
    End Sub

    ''' <summary>
    ''' Applies the summed charges to the batch repeater's entry row, which is reached as the first
    ''' child of the repeater's last control.
    ''' </summary>
    Protected Sub BTNselectItemOtherCharges_Click(sender As Object, e As EventArgs) Handles BTNselectItemOtherCharges.Click
        Dim otdAmount As Double = 0
        If rptOtherChargesForItem.Items.Count > 0 Then
            For i As Integer = 0 To rptOtherChargesForItem.Items.Count - 1
                Dim hidAmount As HtmlInputHidden = rptOtherChargesForItem.Items(i).FindControl("hidAmount")
                Dim amout As Double = Val(Trim(hidAmount.Value))

                ' Zero, negative and non-numeric amounts are skipped, so 10, -4 and "" add up to
                ' 10.
                If amout > 0 Then
                    otdAmount = otdAmount + Val(Trim(hidAmount.Value))
                End If

            Next
            ' This assumes the batch repeater has at least one control, and that the first child
            ' of its last control holds the txtF-prefixed fields.
            Dim theCtrlItem As Control = rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0)

            Dim txtFcalculatedValue As HtmlInputText = theCtrlItem.FindControl("txtFcalculatedValue")

            Dim hidFOtherChargesCalculated As HtmlInputHidden = theCtrlItem.FindControl("hidFOtherChargesCalculated")
            ' hidTotalDecimal must hold a number here, because CInt fails on empty text. In
            ' btnBatchClose_Click, Val turns empty text into 0 decimals instead.
            ' The charges applied last time are taken off first, so applying again replaces them.
            txtFcalculatedValue.Value = FormatNumber(Val(txtFcalculatedValue.Value) - Val(hidFOtherChargesCalculated.Value) + otdAmount, CInt(hidTotalDecimal.Value), , , TriState.False)
            ' With a value of 200, 10 stored from last time and 15 now, the value becomes 205 and
            ' 15 is stored for the next apply or clear.
            hidFOtherChargesCalculated.Value = otdAmount
            Dim txtFmrp As HtmlInputText = theCtrlItem.FindControl("txtFmrp")
            Dim txtFmrpid As String = txtFmrp.ClientID

            ' The txtFmrp box is passed to the script by client id, so the tax is worked out again
            ' from the new value.
            _genFun.RunScript(Me, "callTaxProcess($('#" + txtFmrpid + "'));callBatchInfo();", True)
        Else
            ' With no charge rows, any stored charges come off the value and the stored amount is
            ' reset to 0.
            otdAmount = 0
            Dim theCtrlItem As Control = rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0)
            Dim hidFOtherChargesCalculated As HtmlInputHidden = theCtrlItem.FindControl("hidFOtherChargesCalculated")
            ' The earlier charges are taken off the entry row's value.
            If Val(hidFOtherChargesCalculated.Value) <> 0 Then
                Dim txtFcalculatedValue As HtmlInputText = theCtrlItem.FindControl("txtFcalculatedValue")
                txtFcalculatedValue.Value = FormatNumber(Val(txtFcalculatedValue.Value) - Val(hidFOtherChargesCalculated.Value), CInt(hidTotalDecimal.Value), , , TriState.False)
            End If
            hidFOtherChargesCalculated.Value = otdAmount
            Dim txtFmrp As HtmlInputText = theCtrlItem.FindControl("txtFmrp")
            Dim txtFmrpid As String = txtFmrp.ClientID
            _genFun.RunScript(Me, "callTaxProcess($('#" + txtFmrpid + "'));callBatchInfo();", True)
        End If
        divOtherChargesForItem.Visible = False
        rptPOPUPGrnBatches.Controls(rptPOPUPGrnBatches.Controls.Count - 1).Controls(0).FindControl("imgAdd").Focus()
    End Sub

    ''' <summary>
    ''' Same flow for saved batch rows. Each row whose hidSlno text equals hdnslnoforOC gets the new
    ''' charges and its own copy of the charge list.
    ''' </summary>
    Protected Sub BTNselectItemOtherChargesItemWise_Click(sender As Object, e As EventArgs) Handles BTNselectItemOtherChargesItemWise.Click
        Dim otdAmount As Double = 0
        Dim slnoforOC As Double = 0
        If rptOtherChargesForItem.Items.Count > 0 Then
            For i As Integer = 0 To rptOtherChargesForItem.Items.Count - 1
                Dim hidAmount As HtmlInputHidden = rptOtherChargesForItem.Items(i).FindControl("hidAmount")
                Dim amout As Double = Val(Trim(hidAmount.Value))
                If amout > 0 Then
                    otdAmount = otdAmount + Val(Trim(hidAmount.Value))
                End If

            Next

            For i As Integer = 0 To rptPOPUPGrnBatches.Items.Count - 1
                Dim hidSlno As HtmlInputHidden = rptPOPUPGrnBatches.Items(i).FindControl("hidSlno")
                Dim slno As String = hidSlno.Value
                ' This is a plain string comparison, so an empty hdnslnoforOC only matches rows
                ' with an empty hidSlno.
                If slno = hdnslnoforOC.Value Then
                    Dim theCtrlItem As Control = rptPOPUPGrnBatches.Items(i)
                    Dim hidOtherChargesCalculated As HtmlInputHidden = theCtrlItem.FindControl("hidOtherChargesCalculated")
                    ' This finds the row's base value without the earlier charges. For example,
                    ' 120 with 20 stored gives a base of 100, and new charges of 30 then show 130.
                    If Val(hidOtherChargesCalculated.Value) <> 0 Then
                        slnoforOC = Val(CType(theCtrlItem.FindControl("txtcalvalue"), HtmlInputText).Value) - Val(CType(theCtrlItem.FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value)
                    Else
                        slnoforOC = Val(CType(theCtrlItem.FindControl("txtcalvalue"), HtmlInputText).Value)
                    End If
                    Dim txtcalvalue As HtmlInputText = theCtrlItem.FindControl("txtcalvalue")
                    txtcalvalue.Value = FormatNumber(Val(slnoforOC) + otdAmount, CInt(hidTotalDecimal.Value), , , TriState.False)
                    hidOtherChargesCalculated.Value = otdAmount
                    Dim hidCalculatedValue As HtmlInputHidden = theCtrlItem.FindControl("hidCalculatedValue")
                    ' hidCalculatedValue is kept the same as the displayed value.
                    hidCalculatedValue.Value = txtcalvalue.Value

                    'OtherCharges

                    Dim rptotherchargesitemwiseCode As Repeater = rptOtherChargesForItem
                    ' Every charge row is copied, zero amounts included (unlike the sum above),
                    ' and numbered from 1. The list is bound to the row's nested repeater, so the
                    ' row keeps its own charge breakdown.
                    Dim OtherChargesItemwise As New List(Of ItemWiseOtherCharges)
                    Dim chargeSlno As Integer = 0
                    For Each ritem As RepeaterItem In CType(rptotherchargesitemwiseCode, Repeater).Items
                        Dim hidChargesName As HtmlInputHidden = ritem.FindControl("hidChargesName")
                        Dim hidChargesCode As HtmlInputHidden = ritem.FindControl("hidChargesCode")
                        Dim hidAlias As HtmlInputHidden = ritem.FindControl("hidAlias")
                        Dim hidAmount As HtmlInputHidden = ritem.FindControl("hidAmount")
                        Dim otherchrgclass As New ItemWiseOtherCharges
                        chargeSlno = chargeSlno + 1
                        otherchrgclass.Slno = chargeSlno
                        otherchrgclass.ChargesName = hidChargesName.Value
                        otherchrgclass.ChargesCode = hidChargesCode.Value
                        otherchrgclass.ChargesAlias = hidAlias.Value
                        otherchrgclass.Amount = hidAmount.Value
                        OtherChargesItemwise.Add(otherchrgclass)
                    Next
                    Dim otherchargesitemwiseRpt As Repeater = theCtrlItem.FindControl("rptotherchargesitemwise")
                    otherchargesitemwiseRpt.DataSource = OtherChargesItemwise
                    otherchargesitemwiseRpt.DataBind()

                    Dim txtmrp As HtmlInputText = theCtrlItem.FindControl("txtmrp")
                    Dim txtmrpid As String = txtmrp.ClientID
                    _genFun.RunScript(Me, "callTaxProcessitemwise($('#" + txtmrpid + "'));callBatchInfo();", True)
                End If
                ' disableofferitem is called for every batch row index, matched or not.
                disableofferitem(i)
            Next
        Else
            otdAmount = 0
            For i As Integer = 0 To rptPOPUPGrnBatches.Items.Count - 1
                Dim hidSlno As HtmlInputHidden = rptPOPUPGrnBatches.Items(i).FindControl("hidSlno")
                Dim slno As String = hidSlno.Value
                If slno = hdnslnoforOC.Value Then
                    Dim theCtrlItem As Control = rptPOPUPGrnBatches.Items(i)
                    Dim hidOtherChargesCalculated As HtmlInputHidden = theCtrlItem.FindControl("hidOtherChargesCalculated")
                    If Val(hidOtherChargesCalculated.Value) <> 0 Then
                        slnoforOC = Val(CType(theCtrlItem.FindControl("txtcalvalue"), HtmlInputText).Value) - Val(CType(theCtrlItem.FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value)
                    Else
                        slnoforOC = Val(CType(theCtrlItem.FindControl("txtcalvalue"), HtmlInputText).Value)
                    End If
                    Dim txtcalvalue As HtmlInputText = theCtrlItem.FindControl("txtcalvalue")

                    txtcalvalue.Value = FormatNumber(Val(slnoforOC) + otdAmount, CInt(hidTotalDecimal.Value), , , TriState.False)

                    hidOtherChargesCalculated.Value = otdAmount
                    Dim otherchargesitemwise As Repeater = theCtrlItem.FindControl("rptotherchargesitemwise")
                    ' Clearing the charges also empties the row's nested charge list by binding it
                    ' to an empty table.
                    otherchargesitemwise.DataSource = New DataTable
                    otherchargesitemwise.DataBind()

                    Dim txtmrp As HtmlInputText = theCtrlItem.FindControl("txtmrp")
                    Dim txtmrpid As String = txtmrp.ClientID
                    _genFun.RunScript(Me, "callTaxProcessitemwise($('#" + txtmrpid + "'));callBatchInfo();", True)
                End If
                disableofferitem(i)

            Next
        End If
        ' Afterwards the popup is hidden and its target serial and charge rows are cleared, as the
        ' close handler does.
        divOtherChargesForItem.Visible = False
        hdnslnoforOC.Value = ""
        rptOtherChargesForItem.DataSource = New DataTable
        rptOtherChargesForItem.DataBind()
    End Sub

End Class
