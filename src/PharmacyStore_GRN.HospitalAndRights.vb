' Code-behind for a pharmacy store goods receipt (GRN) page. It fills the hospital drop-down and
' selects the hospital held in Session("HoCode"). It reads the user's menu rights and the editmode
' query value to decide whether btnDelete is shown. When the show-batch button is clicked, it
' rebuilds the batch rows of one GRN item, each with its nested other-charge rows, from hidden
' inputs and binds them to a display repeater. Quantities, amounts and rates are formatted with
' the decimal counts posted in hidTotalDecimal and hidAmtDecimal. Both values must parse as
' integers for the batch rebuild to succeed.
Imports System.Data.SqlClient
Imports System.Web.UI

Imports System.IO
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Imports System.Data.SqlTypes


Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Binds ddlHospital to the table that MultiHospitalBLL returns for a default Criteria, showing
    ''' MultiHospitalName and storing MH_Code, then preselects the session's hospital code.
    ''' </summary>
    Public Sub LoadHospital()
        Try
            Dim _HoBll As New MultiHospitalBLL
            Dim _hoCriteria As New Criteria
            ddlHospital.DataSource = _HoBll.RetrieveAsDt(_hoCriteria)
            ddlHospital.DataTextField = "MultiHospitalName"
            ddlHospital.DataValueField = "MH_Code"
            ddlHospital.DataBind()
            ' The session value must match an MH_Code in the bound list. If it does not,
            ' DropDownList raises an exception, which the Catch below logs, and the list stays
            ' bound without that selection.
            ddlHospital.SelectedValue = Session("HoCode")
        Catch ex As Exception
            ' The exception is logged with the method name and raw URL and then swallowed, so the
            ' page keeps loading with whatever state the drop-down reached.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the user's menu rights for hospital, user code and user name with the fixed arguments
    ''' "PS" and "S", and keeps the table in ViewState so it persists across postbacks. It then sets
    ''' btnDelete visibility from that table and the editmode query value.
    ''' </summary>
    Private Sub LoadRights()
        Dim _mnuBobj As New MenuBLL
        Dim _mnuDt As New DataTable
        ' Each Session value is passed as stored; the query runs on every call, so a fresh table
        ' replaces any earlier ViewState copy.
        _mnuDt = _mnuBobj.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "PS", "S", "")

        ViewState("Rights") = _mnuDt
        ' btnDelete is shown only when a row with CMENU_UNIQUEID 'ALLOW_CANCEL_GRN' exists and
        ' editmode is present. For example, right present with editmode "Y" shows it; right
        ' present with "V" hides it; right absent, or editmode blank or missing, hides it.
        If ((CType(ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_CANCEL_GRN'").Count > 0)) AndAlso (Len(Trim(Request("editmode"))) > 0) Then
            If (Trim(Request("editmode")) = "Y") Then
                btnDelete.Visible = True
            Else
                btnDelete.Visible = False
            End If
        Else

            btnDelete.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Finds the GRN item row whose hidSlno equals hdnslno, converts each of its nested batch rows
    ''' into a BatchListWithOtherCharges (including its other-charge list), and binds the result to
    ''' rptDisplayEnteredBatch. If no row matches, nothing is rebound.
    ''' </summary>
    Protected Sub btnshowbatch_Click(sender As Object, e As EventArgs) Handles btnshowbatch.Click

        Dim _totalTempQty As Integer = 0
        Dim _slno As Int32 = 0
        Dim CheckOfferItem As Boolean = False

        Dim BListItems As New List(Of GrnItems)
        Dim blist As New List(Of BatchListWithOtherCharges)
        Dim oclist As New List(Of ItemWiseOtherCharges)
        Dim _totalQty As Integer = 0
        Dim ItemSlNo As Integer = 0
        blist = New List(Of BatchListWithOtherCharges)


        ' Every item row is checked; if more than one matched, each match rebuilds and rebinds the
        ' list, so the last one is what stays displayed.
        For i As Integer = 0 To rptGrnItems.Items.Count - 1 'Loop Item

            ' Plain string comparison, so "1" and "01" do not match.
            If hdnslno.Value = (CType(rptGrnItems.Items(i).FindControl("hidSlno"), HtmlInputHidden)).Value Then
                Dim rptT As Repeater = CType(rptGrnItems.Items(i).FindControl("rptItemBatch"), Repeater)
                ' A fresh list per matched item keeps batches from different items from mixing.
                blist = New List(Of BatchListWithOtherCharges)
                Dim rBInfo As BatchListWithOtherCharges
                With rptT
                    For ii As Integer = 0 To .Items.Count - 1 'Loop Batch
                        rBInfo = New BatchListWithOtherCharges

                        ' Slno is the 1-based position of the batch in the repeater, not a value
                        ' read from the page.
                        rBInfo.Slno = ii + 1
                        ' CType from String to Boolean accepts values such as "True" or "False";
                        ' an empty or other value throws, and this handler has no Try, so the
                        ' exception leaves the method.
                        rBInfo.IsBSaved = CType(CType(.Items(ii).FindControl("hidBSaved"), HtmlInputHidden).Value, Boolean)
                        rBInfo.QtyEdit = CType(CType(.Items(ii).FindControl("hidQtyEdit"), HtmlInputHidden).Value, Boolean)
                        rBInfo.BatchNo = CType(.Items(ii).FindControl("hidBatchNo"), HtmlInputHidden).Value

                        rBInfo.PoQtyUnit = CType(.Items(ii).FindControl("HidTempPoQtyUnit"), HtmlInputHidden).Value

                        ' The quantity fields share one pattern: a blank or whitespace-only hidden
                        ' value becomes 0. Otherwise the value is formatted to hidTotalDecimal
                        ' places with digit grouping off. For example, "1234.5" with
                        ' hidTotalDecimal "2" gives "1234.50", not "1,234.50".
                        If CType(.Items(ii).FindControl("hidTempPOQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.PoQty = FormatNumber(CType(.Items(ii).FindControl("hidTempPOQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.PoQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If


                        rBInfo.PoFreeQtyUnit = CType(.Items(ii).FindControl("HidTempPoFreeQtyUnit"), HtmlInputHidden).Value

                        If CType(.Items(ii).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.PoFreeQty = FormatNumber(CType(.Items(ii).FindControl("HidTempPoFreeQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.PoFreeQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If

                        If CType(.Items(ii).FindControl("HidActualQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.ActualQty = FormatNumber(CType(.Items(ii).FindControl("HidActualQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.ActualQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If

                        If CType(.Items(ii).FindControl("HidActualFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.ActualFreeQty = FormatNumber(CType(.Items(ii).FindControl("HidActualFreeQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.ActualFreeQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If

                        ' A checked offer item gets a zero tax amount whatever hidTaxAmt holds;
                        ' only non-offer rows read hidTaxAmt.
                        If CType(.Items(ii).FindControl("chkofferitem"), CheckBox).Checked = True Then
                            rBInfo.offeritem = True
                            rBInfo.TaxAmt = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.offeritem = False
                            If CType(.Items(ii).FindControl("hidTaxAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                                rBInfo.TaxAmt = FormatNumber(CType(.Items(ii).FindControl("hidTaxAmt"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            Else
                                rBInfo.TaxAmt = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                        End If

                        ' These fields are copied as raw strings with no blank check or
                        ' formatting.
                        rBInfo.BatchRequired = CType(.Items(ii).FindControl("hidBatchRequired"), HtmlInputHidden).Value
                        rBInfo.ExpDate = CType(.Items(ii).FindControl("hidExpDate"), HtmlInputHidden).Value
                        rBInfo.QtyUnit = CType(.Items(ii).FindControl("hidQtyUnit"), HtmlInputHidden).Value

                        If CType(.Items(ii).FindControl("hidQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.Qty = FormatNumber(CType(.Items(ii).FindControl("hidQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.Qty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If

                        rBInfo.FreeQtyUnit = CType(.Items(ii).FindControl("hidFreeQtyUnit"), HtmlInputHidden).Value

                        If CType(.Items(ii).FindControl("hidFreeQty"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.FreeQty = FormatNumber(CType(.Items(ii).FindControl("hidFreeQty"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.FreeQty = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If

                        ' Rate, OrgMRP and MRP are formatted with hidAmtDecimal rather than
                        ' hidTotalDecimal, so amounts and quantities can carry different
                        ' precisions.
                        If CType(.Items(ii).FindControl("hidRate"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.Rate = FormatNumber(CType(.Items(ii).FindControl("hidRate"), HtmlInputHidden).Value, CType(hidAmtDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.Rate = FormatNumber(0, CType(hidAmtDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If

                        rBInfo.PurTaxPer = CType(.Items(ii).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                        rBInfo.SaleTaxPer = CType(.Items(ii).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value

                        rBInfo.MrpTaxPer = CType(.Items(ii).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                        rBInfo.TAlias = CType(.Items(ii).FindControl("hidAlias"), HtmlInputHidden).Value

                        rBInfo.TaxRequired = CType(.Items(ii).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value

                        rBInfo.AmtSaleTax = CType(.Items(ii).FindControl("hidAmtSaleTax"), HtmlInputHidden).Value

                        ' The discount percentage always uses 2 decimal places, independent of
                        ' both hidden decimal settings; the discount amount below uses
                        ' hidTotalDecimal.
                        If CType(.Items(ii).FindControl("hidDisPer"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.DisPer = FormatNumber(CType(.Items(ii).FindControl("hidDisPer"), HtmlInputHidden).Value, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.DisPer = FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If


                        If CType(.Items(ii).FindControl("hidDisAmt"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.DisAmt = FormatNumber(CType(.Items(ii).FindControl("hidDisAmt"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.DisAmt = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If

                        If CType(.Items(ii).FindControl("hidOrgMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.OrgMRP = FormatNumber(CType(.Items(ii).FindControl("hidOrgMRP"), HtmlInputHidden).Value, CType(hidAmtDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.OrgMRP = FormatNumber(0, CType(hidAmtDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If


                        If CType(.Items(ii).FindControl("hidMRP"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.MRP = FormatNumber(CType(.Items(ii).FindControl("hidMRP"), HtmlInputHidden).Value, CType(hidAmtDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.MRP = FormatNumber(0, CType(hidAmtDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If

                        rBInfo.MRPqtyUnit = CType(.Items(ii).FindControl("hidUnitMRP"), HtmlInputHidden).Value

                        If CType(.Items(ii).FindControl("hidCalculatedValue"), HtmlInputHidden).Value.Trim.Length > 0 Then
                            rBInfo.CalculatedValue = FormatNumber(CType(.Items(ii).FindControl("hidCalculatedValue"), HtmlInputHidden).Value, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        Else
                            rBInfo.CalculatedValue = FormatNumber(0, CType(hidTotalDecimal.Value, Integer), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If


                        rBInfo.OtherChargesCalculated = CType(.Items(ii).FindControl("hidOtherChargesCalculated"), HtmlInputHidden).Value

                        rBInfo.CGSTratio = CType(.Items(ii).FindControl("hidCGSTratio"), HtmlInputHidden).Value
                        rBInfo.SGSTratio = CType(.Items(ii).FindControl("hidSGSTratio"), HtmlInputHidden).Value
                        rBInfo.CGSTper = CType(.Items(ii).FindControl("hidCGSTper"), HtmlInputHidden).Value
                        rBInfo.SGSTper = CType(.Items(ii).FindControl("hidSGSTper"), HtmlInputHidden).Value
                        rBInfo.CGSTrate = CType(.Items(ii).FindControl("hidCGSTrate"), HtmlInputHidden).Value
                        rBInfo.SGSTrate = CType(.Items(ii).FindControl("hidSGSTrate"), HtmlInputHidden).Value

                        ' Val reads the leading numeric part of the text and returns 0 for blank
                        ' input, so this field never fails on an empty value, unlike the CType
                        ' conversions above.
                        rBInfo.MCN_CESSPER = Val(CType(.Items(ii).FindControl("hiItemCessPer"), HtmlInputHidden).Value)

                        rBInfo.MedstockQty = CType(.Items(ii).FindControl("hdnmedstock"), HtmlInputHidden).Value

                        ' Each batch gets its own new other-charges list, and ItemSlNo restarts at
                        ' 0, so charge numbering begins at 1 within every batch.
                        Dim rptOC As Repeater = CType(.Items(ii).FindControl("rptItemOtherCharges"), Repeater)
                        oclist = New List(Of ItemWiseOtherCharges)
                        Dim rOCinfo As ItemWiseOtherCharges
                        ItemSlNo = 0
                        For Each item2 As RepeaterItem In rptOC.Items
                            ItemSlNo += 1
                            rOCinfo = New ItemWiseOtherCharges


                            With rOCinfo
                                .Slno = ItemSlNo
                                .ChargesCode = CType(item2.FindControl("hidChargesCode"), HtmlInputHidden).Value
                                .ChargesName = CType(item2.FindControl("hidChargesName"), HtmlInputHidden).Value
                                .ChargesAlias = CType(item2.FindControl("hidAlias"), HtmlInputHidden).Value
                                ' Charge code, name, alias and amount are taken as raw
                                ' hidden-input strings.
                                .Amount = CType(item2.FindControl("hidAmount"), HtmlInputHidden).Value
                            End With
                            oclist.Add(rOCinfo)

                        Next
                        rBInfo.OtherChargesList = oclist

                        ' After the loop, _slno equals the batch count of the last matched item (0
                        ' if it had no batches).
                        _slno = rBInfo.Slno
                        blist.Add(rBInfo)
                    Next 'End Loop Batch
                End With

                ' Binding happens once per matched item, after all its batches are read, so the
                ' display shows the complete set in repeater order.
                rptDisplayEnteredBatch.DataSource = blist
                rptDisplayEnteredBatch.DataBind()

                ' Puts focus on that item's txtForFocus input, returning the user to the row whose
                ' batches were just shown.
                CType(rptGrnItems.Items(i).FindControl("txtForFocus"), HtmlInputText).Focus()


            End If
        Next
        ' Only editmode "V" calls enabledisable, and it runs after the display repeater has been
        ' rebound.
        If Len(Trim(Request("editmode"))) > 0 Then
            If Trim(Request("editmode")) = "V" Then
                enabledisable()
            End If
        End If


        ' Queues the client script call highlightGRN(false); for the page response on every click,
        ' whether or not an item matched.
        _genFun.RunScript(Me, "highlightGRN(" & "false" & ");", True)
    End Sub

End Class
