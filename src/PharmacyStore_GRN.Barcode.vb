Imports System.Data
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Reflection
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Gathers the serial numbers of the held GRN rows whose hidden select flag is "Y" into a
    ''' comma-separated list. If any were picked, it resets the entry grids and popups, binds the
    ''' held GRNs and closes the overlay; otherwise it shows a warning. For example, selected rows
    ''' with serials 12 and 15 produce "12,15,".
    ''' </summary>
    Protected Sub BTNloadHeldGRN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNloadHeldGRN.Click
        Dim SelectSlnos As String = ""
        Dim i As Int32
        Try

            With RptHeldGrns
                For i = 0 To .Items.Count - 1
                    If CType(.Items(i).FindControl("hidHeldGrnSelect"), HtmlInputHidden).Value = "Y" Then
                        SelectSlnos = SelectSlnos & Trim(CType(.Items(i).FindControl("hidGRNSLNO"), HtmlInputHidden).Value) & ","
                    End If
                Next
            End With
            ' Drops the trailing separator, so "12,15," becomes "12,15". An empty selection stays
            ' empty and falls through to the warning branch.
            SelectSlnos = Trim(SelectSlnos).TrimEnd(","c)

            If Len(SelectSlnos) > 0 Then
                ' The repeaters are initialized before BindHeldGRN receives the joined serial
                ' list. The batch popup repeater is set up twice, once with "N" and once with "Y".
                InitializeRepeater()
                InitializeBatchPopupRepeater("N")
                InitializeBatchPopupRepeater("Y")
                InitializeOtherChargesPopupRepeater()
                InitializeOtherChargesCommonRepeater()
                InitializeTemporaryGRNrepeater()
                BindHeldGRN(SelectSlnos)
                ' Closes the selection overlay only after the held GRNs are bound, so the overlay
                ' stays open when nothing was chosen.
                _genFun.RunScript(Me, "hideOverLayDiv('BtnDirectStoreIssueClose');", True)
            Else
                _genFun.RunScript(Me, "ShowError('Warning','No selection found');", True)
            End If


        Catch ex As Exception
            ' The exception is logged with the method name, its message and the raw request URL,
            ' and is then absorbed. The user sees only the generic warning and the page keeps
            ' running.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Unable to load selected held GRNs');", True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the label list for the GRN whose serial arrives in the "pucslno" request value. It
    ''' shows the print panel, orders the saved detail rows by barcode and copies each row into a
    ''' flat table, with nulls replaced by "" or 0. It also works out the label quantity per row,
    ''' then binds RptBarcode, whose fields btnBarCodePrint_Click reads back.
    ''' </summary>
    Protected Sub btnprintbarcode_ServerClick(sender As Object, e As EventArgs) Handles btnprintbarcode.ServerClick
        Dim dtSavedData As New DataTable
        Dim dtBarcodeData As New DataTable
        Dim drBarcode As DataRow
        Dim objgrn As PharmacyStoreBLL


        ' The panel is made visible before the data check, so it also opens when the GRN has no
        ' rows and the repeater is bound empty.
        DivBarcodePrint.Visible = True
        objgrn = New PharmacyStoreBLL
        dtSavedData = objgrn.GetSavedGRNdetailInfo(Request("pucslno"))

        If dtSavedData.Rows.Count > 0 Then

            ' An empty filter with sort "PDN_BARCODE" returns every row ordered by barcode.
            ' CopyToDataTable throws on an empty row set, which the row-count check above rules
            ' out.
            dtSavedData = dtSavedData.Select("", "PDN_BARCODE").CopyToDataTable

            ' These columns are added without a type, so they default to String and every value,
            ' numbers included, is stored as text.
            dtBarcodeData.Columns.Add("PUC_SLNO")
            dtBarcodeData.Columns.Add("ITCODE")
            dtBarcodeData.Columns.Add("ITC_DESC")
            dtBarcodeData.Columns.Add("BATCHNO")
            dtBarcodeData.Columns.Add("PDN_BARCODE")
            dtBarcodeData.Columns.Add("QTY")
            dtBarcodeData.Columns.Add("RATE")
            dtBarcodeData.Columns.Add("MRP")
            dtBarcodeData.Columns.Add("ITN_ORIGINALMRP")
            dtBarcodeData.Columns.Add("SU_CODE")
            dtBarcodeData.Columns.Add("ITC_DOCTYPE")
            dtBarcodeData.Columns.Add("ITD_DOCDT")
            dtBarcodeData.Columns.Add("ITD_EXPDATE")


            For i As Int32 = 0 To dtSavedData.Rows.Count - 1


                Dim Qty As Integer = 0
                Dim Free As Integer = 0
                Dim PurTotalQty As Integer = 0
                Dim purType As String = "N"
                Dim freType As String = "N"

                ' Pack and strip default to 1, so a missing factor leaves the quantity unchanged
                ' in the multiplications below.
                Dim purPack As Integer = 1
                Dim purStrip As Integer = 1

                drBarcode = dtBarcodeData.NewRow


                drBarcode("PUC_SLNO") = dtSavedData.Rows(i)("PUC_SLNO")


                If Not IsDBNull(dtSavedData.Rows(i)("IT_CODE")) Then
                    drBarcode("ITCODE") = dtSavedData.Rows(i)("IT_CODE")
                Else
                    drBarcode("ITCODE") = ""
                End If

                If Not IsDBNull(dtSavedData.Rows(i)("ITC_DESC")) Then
                    drBarcode("ITC_DESC") = dtSavedData.Rows(i)("ITC_DESC")
                Else
                    drBarcode("ITC_DESC") = ""
                End If

                If Not IsDBNull(dtSavedData.Rows(i)("ITC_BATCHNO")) Then
                    drBarcode("BATCHNO") = dtSavedData.Rows(i)("ITC_BATCHNO")
                Else
                    drBarcode("BATCHNO") = ""
                End If


                If Not IsDBNull(dtSavedData.Rows(i)("PDN_BARCODE")) Then
                    drBarcode("PDN_BARCODE") = dtSavedData.Rows(i)("PDN_BARCODE")
                Else
                    drBarcode("PDN_BARCODE") = ""
                End If


                ' When the hidden flag is "Y", saved and free quantities are converted to base
                ' units according to their own purchase types. "B" multiplies by pack and strip,
                ' "P" by strip only, and any other type leaves the value as is. For example,
                ' quantity 2 of type "B" with pack 10 and strip 5 gives 100, and free 1 of type
                ' "P" gives 5, for a total of 105.
                If hidbarcodeqty.Value = "Y" Then  ''alawys qty should be calculated as base value


                    If Not IsDBNull(dtSavedData.Rows(i)("ITC_PURTYPE")) Then
                        purType = Trim(dtSavedData.Rows(i)("ITC_PURTYPE"))
                    End If
                    If Not IsDBNull(dtSavedData.Rows(i)("ITC_FRETYPE")) Then
                        freType = Trim(dtSavedData.Rows(i)("ITC_FRETYPE"))
                    End If

                    If Not IsDBNull(dtSavedData.Rows(i)("ITN_PACK")) Then
                        purPack = dtSavedData.Rows(i)("ITN_PACK")
                        ' A zero factor is treated as 1 so a bad item master value cannot zero out
                        ' the label count.
                        If purPack = 0 Then purPack = 1
                    End If
                    If Not IsDBNull(dtSavedData.Rows(i)("ITN_STRIP")) Then
                        purStrip = dtSavedData.Rows(i)("ITN_STRIP")
                        If purStrip = 0 Then purStrip = 1
                    End If

                    ' Saved values are read as Double, but the products are stored in the Integer
                    ' Qty and Free, so each label count is a whole number.
                    Dim savedQty As Double = If(IsDBNull(dtSavedData.Rows(i)("PDN_QTY")), 0, dtSavedData.Rows(i)("PDN_QTY"))
                    Dim savedFree As Double = If(IsDBNull(dtSavedData.Rows(i)("PDN_FREE")), 0, dtSavedData.Rows(i)("PDN_FREE"))
                    If purType = "B" Then
                        Qty = savedQty * purPack * purStrip
                    ElseIf purType = "P" Then
                        Qty = savedQty * purStrip
                    Else
                        Qty = savedQty
                    End If

                    If freType = "B" Then
                        Free = savedFree * purPack * purStrip
                    ElseIf freType = "P" Then
                        Free = savedFree * purStrip
                    Else
                        Free = savedFree
                    End If
                    PurTotalQty = Qty + Free

                Else

                    ' Without the flag, the saved quantity and free quantity are added as entered,
                    ' with no pack or strip conversion.
                    If Not IsDBNull(dtSavedData.Rows(i)("PDN_QTY")) Then
                        Qty = dtSavedData.Rows(i)("PDN_QTY")
                    Else
                        Qty = 0
                    End If
                    If Not IsDBNull(dtSavedData.Rows(i)("PDN_FREE")) Then
                        Free = dtSavedData.Rows(i)("PDN_FREE")
                    Else
                        Free = 0
                    End If
                    PurTotalQty = Qty + Free
                End If


                drBarcode("QTY") = PurTotalQty


                If Not IsDBNull(dtSavedData.Rows(i)("PDN_RATE")) Then
                    drBarcode("RATE") = dtSavedData.Rows(i)("PDN_RATE")
                Else
                    drBarcode("RATE") = 0
                End If

                If Not IsDBNull(dtSavedData.Rows(i)("ITN_MRP")) Then
                    drBarcode("MRP") = dtSavedData.Rows(i)("ITN_MRP")
                Else
                    drBarcode("MRP") = 0
                End If


                If Not IsDBNull(dtSavedData.Rows(i)("ITN_ORIGINALMRP")) Then
                    drBarcode("ITN_ORIGINALMRP") = dtSavedData.Rows(i)("ITN_ORIGINALMRP")
                Else
                    drBarcode("ITN_ORIGINALMRP") = 0
                End If


                If Not IsDBNull(dtSavedData.Rows(i)("SU_CODE")) Then
                    drBarcode("SU_CODE") = dtSavedData.Rows(i)("SU_CODE")
                Else
                    ' Supplier code and document type fall back to 0 rather than an empty string
                    ' when null.
                    drBarcode("SU_CODE") = 0
                End If


                If Not IsDBNull(dtSavedData.Rows(i)("pdc_doctype")) Then
                    drBarcode("ITC_DOCTYPE") = dtSavedData.Rows(i)("pdc_doctype")
                Else
                    drBarcode("ITC_DOCTYPE") = 0
                End If


                If Not IsDBNull(dtSavedData.Rows(i)("PUD_DATE")) Then
                    ' Dates are written as dd/MM/yyyy text. btnBarCodePrint_Click parses the
                    ' hidden fields back with the same pattern, so the two formats must stay in
                    ' step.
                    drBarcode("ITD_DOCDT") = New GenFunction().GetDateString(CType(dtSavedData.Rows(i)("PUD_DATE"), Date), "dd/MM/yyyy")
                Else
                    drBarcode("ITD_DOCDT") = ""
                End If


                If Not IsDBNull(dtSavedData.Rows(i)("ITD_EXPDATE")) Then
                    drBarcode("ITD_EXPDATE") = New GenFunction().GetDateString(CType(dtSavedData.Rows(i)("ITD_EXPDATE"), Date), "dd/MM/yyyy")
                Else
                    drBarcode("ITD_EXPDATE") = ""
                End If

                dtBarcodeData.Rows.Add(drBarcode)

            Next

            RptBarcode.DataSource = dtBarcodeData
            RptBarcode.DataBind()

        Else
            ' Binding an empty table clears any labels left from an earlier GRN.
            RptBarcode.DataSource = New DataTable
            RptBarcode.DataBind()
        End If


    End Sub

    Protected Sub BtnCloseBarcode_Click(sender As Object, e As ImageClickEventArgs) Handles BtnCloseBarcode.Click
        DivBarcodePrint.Visible = False
    End Sub

    ''' <summary>
    ''' Expands each barcode row into one print item per label. A quantity box holding "3" adds
    ''' three identical BarcodePrintingItems, each with NoOfCopies 1. The list is then reserved
    ''' through PharmacyStoreBLL under the session user code, and the returned id is passed to the
    ''' client-side print routine.
    ''' </summary>
    Protected Sub btnBarCodePrint_Click(sender As Object, e As EventArgs) Handles btnBarCodePrint.Click

        Try


            Dim objbarcode As PharmacyStoreBLL
            Dim _lstBarcode As List(Of BarcodePrintingItems)
            Dim _barcode As BarcodePrintingItems
            Dim atleastoneitemselected As Boolean = False

            _lstBarcode = New List(Of BarcodePrintingItems)

            With RptBarcode

                For i As Int32 = 0 To .Items.Count - 1

                    ' The flag turns on at the first row whose quantity is at least 1. Only this
                    ' flag decides whether anything is printed, so rows with 0, blank or
                    ' fractional values below 1 alone produce the "No data selected" message.
                    If atleastoneitemselected = False AndAlso Val(Trim(CType(.Items(i).FindControl("txtqty"), HtmlInputText).Value)) >= 1 Then
                        atleastoneitemselected = True
                    End If

                    ' Val of blank or non-numeric text is 0, so the loop runs zero times. A value
                    ' such as "2.5" steps p through 1 and 2, which adds two labels.
                    For p As Double = 1 To Val(Trim(CType(.Items(i).FindControl("txtqty"), HtmlInputText).Value))

                        _barcode = New BarcodePrintingItems

                        _barcode.Barcode = Trim(CType(.Items(i).FindControl("hidBarcode"), HtmlInputHidden).Value)
                        _barcode.Batch = Trim(CType(.Items(i).FindControl("HidBatchNo"), HtmlInputHidden).Value)
                        _barcode.DocType = Trim(CType(.Items(i).FindControl("hidDocType"), HtmlInputHidden).Value)

                        ' ConvertToDate is given the item's date field as a target and reports
                        ' whether the dd/MM/yyyy text parsed. On False the field is reset to
                        ' Nothing, so an empty expiry or received date prints without a date.
                        If _genFun.ConvertToDate(Trim(CType(.Items(i).FindControl("hidExpiryDate"), HtmlInputHidden).Value), _barcode.ExpiryDate, "dd/MM/yyyy") = False Then _barcode.ExpiryDate = Nothing
                        If _genFun.ConvertToDate(Trim(CType(.Items(i).FindControl("hidReceivedDate"), HtmlInputHidden).Value), _barcode.ReceivedDate, "dd/MM/yyyy") = False Then _barcode.ReceivedDate = Nothing

                        ' Each item is stamped at the moment it is built, so labels from one click
                        ' can carry slightly different times.
                        _barcode.GeneratedTime = DateTime.Now
                        _barcode.ItemCode = Trim(CType(.Items(i).FindControl("hidItcode"), HtmlInputHidden).Value)
                        _barcode.MRP = Val(Trim(CType(.Items(i).FindControl("HidMRP"), HtmlInputHidden).Value))
                        _barcode.OrgMRP = Val(Trim(CType(.Items(i).FindControl("hidOrginalMRP"), HtmlInputHidden).Value))
                        _barcode.PurchaseRate = Val(Trim(CType(.Items(i).FindControl("HidRate"), HtmlInputHidden).Value))
                        _barcode.NoOfCopies = 1
                        _barcode.SupplierCode = Trim(CType(.Items(i).FindControl("hidSupplierCode"), HtmlInputHidden).Value)

                        _lstBarcode.Add(_barcode)

                    Next

                Next

            End With


            If atleastoneitemselected = False Then
                _genFun.RunScript(Me, "ShowError('Info','No data selected to print ');", True)
            Else

                objbarcode = New PharmacyStoreBLL

                Dim printid As String

                ' An empty or whitespace id is treated as failure to build the print list.
                printid = objbarcode.ReservePrintingItems(_lstBarcode, Trim(Session("UserCode")))

                If Len(Trim(printid)) > 0 Then

                    ' The print activation script is registered before the success message, so the
                    ' browser receives them in that order.
                    _genFun.RunScript(Me, "ActivateBarcodePrint('" & Trim(printid) & "');", True)
                    _genFun.RunScript(Me, "ShowError('Info','Successfully Printed ');", True)
                Else
                    _genFun.RunScript(Me, "ShowError('Info','Unable to generate printing list ');", True)
                End If

            End If

        Catch ex As Exception
            ' Any failure while reading the rows or reserving the print list is logged and
            ' reported as "Printing failed", and nothing is rethrown.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Info','Printing failed ');", True)
        End Try

    End Sub

    ''' <summary>
    ''' Shortens text longer than Trimlength and appends "..". For example, "Paracetamol 500" with a
    ''' length of 8 returns "Paraceta..", while shorter text is returned unchanged.
    ''' </summary>
    Public Function TrimData(Val As String, Trimlength As Integer) As String
        If IsDBNull(Val) Then Return ""
        If Val.ToString.Trim.Length > Trimlength Then
            Return Val.ToString.Substring(0, Trimlength) + ".."
        Else
            Return Val
        End If

    End Function

    ''' <summary>
    ''' Reads the store parameters for the session store counter and head office code, and mirrors
    ''' the stock-after-approval setting into a hidden field, defaulting to "N". The result is False
    ''' only when that setting is "Y" and hdnGRNapproved is "Y". It is True in every other case,
    ''' including when no parameters are found.
    ''' </summary>
    Public Function SkipStockChecking() As Boolean
        Dim pass As Boolean = True
        Dim stockafterappvl As String = "N"
        Dim objSettingsBLL As PharmacyStoreBLL = New PharmacyStoreBLL()
        Dim objParameterDto As StoreParameterDto = objSettingsBLL.LoadCommonParameters(CType(Session("StoreCounter"), String), CType(Session("HoCode"), String))


        hdnStockApprovalParam.Value = "N"

        If Not IsNothing(objParameterDto) Then
            stockafterappvl = If(IsDBNull(objParameterDto.PSC_STOCKAFTERAPPROVAL), "N", CType(objParameterDto.PSC_STOCKAFTERAPPROVAL, String))
            hdnStockApprovalParam.Value = stockafterappvl
        End If

        If (stockafterappvl = "Y" AndAlso hdnGRNapproved.Value = "Y") Then
            pass = False
        End If

        Return pass
    End Function
    ''' <summary>
    ''' Compares per-unit cost with per-unit MRP and returns "Y" when MRP plus tax is below cost.
    ''' The purchase value is divided by quantity and by strip and pack as its type requires. MRP is
    ''' divided by strip and pack only, then sales tax is added along with cess, which is taken on
    ''' that tax. For example, Pvalue 500, Qty 10, type "P" and strip 10 give 5. Mvalue 40 of type
    ''' "P" gives 4, plus 12% tax (0.48) plus 10% cess on that tax (0.048), which is 4.528. Since
    ''' 4.528 is below 5, the result is "Y".
    ''' </summary>
    Public Function IsMrpLesserPurchaseAmt(_Item As String, _Qty As Double, _Pvalue As Double, _Mvalue As Double, _PurType As String, _MRPType As String, _SaleTax As Double, _Cess As Double) As String

        Dim dt As DataTable
        Dim objGRNBLL As PharmacyStoreBLL
        Dim Pack As Integer
        Dim Strip As Integer
        Dim sactax As Double
        Dim cesstax As Double

        objGRNBLL = New PharmacyStoreBLL
        dt = objGRNBLL.GetPackStripQty(_Item)

        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then

            If Not IsDBNull(dt.Rows(0)("itn_pack")) Then
                ' The value goes through CDbl before CInt so decimal column values convert. A
                ' missing or zero factor becomes 1 so the divisions below never divide by zero.
                Pack = CInt(CDbl(dt.Rows(0)("itn_pack")))
                If Pack = 0 Then Pack = 1
            Else
                Pack = 1
            End If
            If Not IsDBNull(dt.Rows(0)("itn_strip")) Then
                Strip = CInt(CDbl(dt.Rows(0)("itn_strip")))
                If Strip = 0 Then Strip = 1
            Else
                Strip = 1
            End If
        Else
            Pack = 1
            Strip = 1
        End If


        ' A zero quantity returns "N" before the per-unit division is attempted.
        If _Qty = 0 Then Return "N"

        Select Case _PurType
            Case "B"
                _Pvalue = _Pvalue / _Qty / Strip / Pack
            Case "P"
                _Pvalue = _Pvalue / _Qty / Strip
            Case Else
                _Pvalue = _Pvalue / _Qty
        End Select

        ' Any other MRP type leaves the value as entered. Unlike the purchase value, MRP is never
        ' divided by quantity.
        Select Case _MRPType
            Case "B"
                _Mvalue = _Mvalue / Strip / Pack
            Case "P"
                _Mvalue = _Mvalue / Strip
        End Select


        If _SaleTax > 0 Then
            cesstax = 0
            ' Tax and cess are each rounded to 4 decimals before being added, and cess is a
            ' percentage of the tax amount, not of MRP.
            sactax = Math.Round((_Mvalue * _SaleTax) / 100, 4)

            If _Cess > 0 Then
                cesstax = Math.Round((sactax * _Cess) / 100, 4)
            End If
            _Mvalue = _Mvalue + sactax + cesstax

        End If
        If _Mvalue < _Pvalue Then
            Return "Y"

        Else
            Return "N"
        End If


    End Function
    ''' <summary>
    ''' Maps a purchase type code to its display word. Any code other than "N", "P" or "B" returns
    ''' an empty string.
    ''' </summary>
    Public Function GetpurTypeText(purtype As String) As String
        Dim _retval As String = ""
        Select Case purtype
            Case "N"
                _retval = "No."
            Case "P"
                _retval = "Pack"
            Case "B"
                _retval = "Box"
        End Select
        Return _retval
    End Function

End Class
