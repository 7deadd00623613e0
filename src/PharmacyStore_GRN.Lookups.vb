' Builds the HTML for the goods-receipt page's lookup dropdowns. A single session-enabled page
' method, LoadAjax, receives a dictionary of string parameters, and its "Type" key selects the
' lookup: supplier, manufacturer, item by name or by code, taxes, item or common charges, outlet,
' or store. It fetches a DataTable through a business-layer class and renders the rows as an
' unordered list whose links call client-side Insert or Select functions. Values placed inside
' onclick arguments go through JsArg, and most visible text goes through HighlightText or
' HtmlEncode. Any exception is logged and answered with a plain error string instead of a list.
Imports Cylaza.Mediware.CAS.Domain
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web
Imports System.Text.RegularExpressions

Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' EnableSession is what lets this Shared page method read HttpContext.Current.Session for
    ''' UserCode and StoreCounter.
    ''' </summary>
    <System.Web.Services.WebMethod(EnableSession:=True)> _
    Public Shared Function LoadAjax(ByVal paramData As System.Collections.Generic.Dictionary(Of String, String)) As String
        Dim obj As New LabResultBLL
        Dim dt As New DataTable
        Dim strMessage As String

        Dim sResults As New System.Text.StringBuilder

        sResults.Append("")
        strMessage = ""
        Try
            ' Len of Nothing is 0, so a missing or blank UserCode counts as expired. The reply is
            ' still a list so the client can show it in the same dropdown.
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                sResults.AppendLine("<Ul>")
                sResults.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                sResults.AppendLine("</Ul>")
                Return sResults.ToString()
            End If
            With paramData

                If .Item("Type") = "Supplier" Then
                    dt = New PharmacyStoreBLL().GetSupplier(Trim(HttpContext.Current.Session("StoreCounter")), .Item("sFilter"), "")
                    If dt.Rows.Count > 0 Then
                        sResults.AppendLine("<Ul style='white-space: nowrap;'>")
                        Dim intCount As Integer = 0
                        For Each rdr As DataRow In dt.Rows

                            ' The check runs before each append and the counter starts at 0, so
                            ' rows 0 through 50 are written: at most 51 entries.
                            If intCount > 50 Then
                                Exit For
                            End If
                            ' This branch HTML-encodes both the name and the filter and then calls
                            ' GenFunction.HighlightWord, unlike the other branches, which use
                            ' HighlightText.
                            sResults.AppendLine("<li><a href='javascript:void(0)' onclick=""javascript:InsertSupplier('" & JsArg(StrConv(rdr.Item("SUC_NAME"), VbStrConv.ProperCase)) & "','" & JsArg(rdr.Item("SU_CODE")) & "','" & JsArg(rdr.Item("SUC_IGST")) & "','" & JsArg(rdr.Item("SUC_GSTIN")) & "');"">" & GenFunction.HighlightWord(HttpUtility.HtmlEncode(StrConv(rdr.Item("SUC_NAME"), VbStrConv.ProperCase)), HttpUtility.HtmlEncode(.Item("sFilter")), "") & "</a></li>")
                            intCount = intCount + 1
                        Next
                        sResults.AppendLine("</Ul>")
                    Else
                        sResults.AppendLine("<Ul>")
                        sResults.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sResults.AppendLine("</Ul>")
                    End If
                ElseIf .Item("Type") = "Manufacturer" Then
                    ' No row cap here; every manufacturer returned is rendered.
                    dt = New PharmacyStoreBLL().GetManufacturer(.Item("sFilter"))
                    If dt.Rows.Count > 0 Then
                        sResults.AppendLine("<Ul style='white-space: nowrap;'>")
                        For Each rdr As DataRow In dt.Rows
                            ' The filter is passed both as the pattern and as the shown text, so
                            ' the red part shows the user's typing. For example, "Cipla Ltd"
                            ' filtered by "cip" displays as "cip" in red followed by "la Ltd".
                            sResults.AppendLine("<li><a href='javascript:void(0)' onclick=""javascript:InsertManufacturer('" & JsArg(StrConv(rdr.Item("MFC_DESC"), VbStrConv.ProperCase)) & "','" & JsArg(rdr.Item("MF_CODE")) & "');"">" & HighlightText(StrConv(rdr.Item("MFC_DESC"), VbStrConv.ProperCase), .Item("sFilter"), .Item("sFilter")) & "</a></li>")
                        Next
                        sResults.AppendLine("</Ul>")
                    Else
                        sResults.AppendLine("<Ul>")
                        sResults.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sResults.AppendLine("</Ul>")
                    End If
                ElseIf .Item("Type") = "ItemName" Then
                    Dim strItemName As String
                    Dim strItemNameTitle As String

                    Dim ItemQOH As String
                    ' Searches by name for the session's store counter and passes the chosen
                    ' supplier from sSupplier.
                    dt = New PharmacyStoreBLL().GetItemisedDetailsForGRN(Trim(HttpContext.Current.Session("StoreCounter")), .Item("sFilter"), "Name", True, .Item("sSupplier"))
                    Dim intCount As Integer = 0
                    If dt.Rows.Count > 0 Then
                        sResults.AppendLine("<Ul style='white-space: nowrap;'>")
                        For Each rdr As DataRow In dt.Rows
                            ' The cap is tested before appending, so at most 26 items are listed,
                            ' a tighter limit than the supplier list.
                            If (intCount > 25) Then
                                Exit For
                            End If
                            ItemQOH = ""
                            Dim objItemQOH As Object = rdr.Item("ITN_QOH")
                            strItemNameTitle = ""
                            strItemName = ""
                            ' A null or empty quantity on hand becomes "0", so Val and
                            ' FormatNumber below always get a number.
                            ItemQOH = IIf(IsDBNull(objItemQOH) OrElse String.IsNullOrEmpty(objItemQOH), "0", objItemQOH)

                            ' Names longer than 30 characters are cut to 27 plus "...", which is
                            ' exactly 30. A 35-character name shows its first 27 characters and
                            ' the dots, while the full name is kept for the tooltip and passed as
                            ' a later script argument.
                            If Len(StrConv(rdr.Item("ITC_DESC"), VbStrConv.ProperCase)) > 30 Then
                                strItemNameTitle = StrConv(rdr.Item("ITC_DESC"), VbStrConv.ProperCase)
                                strItemName = Left(StrConv(rdr.Item("ITC_DESC"), VbStrConv.ProperCase), 27) + "..."
                            Else
                                strItemNameTitle = StrConv(rdr.Item("ITC_DESC"), VbStrConv.ProperCase)
                                strItemName = StrConv(rdr.Item("ITC_DESC"), VbStrConv.ProperCase)
                            End If
                            ' IT_CODE is URL-encoded rather than passed through JsArg, so the
                            ' client receives it in that form; a space, for example, arrives as
                            ' "+". The quantity uses ItemDecimal digits with grouping off, so
                            ' "1234.5" with ItemDecimal "2" shows as 1234.50. Because the spans
                            ' float right in order, the quantity ends up rightmost.
                            sResults.AppendLine("<li title='" & HttpUtility.HtmlAttributeEncode(strItemNameTitle) & "'><a style='width:90%;float:left;' href='javascript:void(0)' onclick=""javascript:InsertItemWithNameBase('" & JsArg(strItemName) & "','" & HttpContext.Current.Server.UrlEncode(rdr.Item("IT_CODE")) & "','" & JsArg(paramData.Item("CtrlId")) & "','" & JsArg(StrConv(rdr.Item("UNC_ALIAS"), VbStrConv.ProperCase)) & "','" & JsArg(rdr.Item("ITN_LPRATE")) & "','" & JsArg(rdr.Item("ITN_MRP")) & "','" & JsArg(rdr.Item("ITN_ORIGINALMRP")) & "','" & JsArg(rdr.Item("ITC_ALIAS")) & "','" & JsArg(rdr.Item("MCC_BATCHRQD")) & "','" & JsArg(rdr.Item("ITC_MARGINREQUIRED")) & "','" & JsArg(rdr.Item("ITN_MARGIN")) & "','" & JsArg(rdr.Item("RANGEMARGIN")) & "','" & JsArg(rdr.Item("ITC_PURTYPE")) & "','" & JsArg(rdr.Item("ITC_MRPTYPE")) & "','" & JsArg(rdr.Item("ITN_STRIP")) & "','" & JsArg(rdr.Item("ITN_PACK")) & "','" & JsArg(rdr.Item("TX_CODE")) & "','" & JsArg(strItemNameTitle) & "','" & JsArg(rdr.Item("ITN_CGSTPER")) & "','" & JsArg(rdr.Item("ITN_SGSTPER")) & "','" & JsArg(rdr.Item("MCN_CESSPER")) & "');"">" & HighlightText(strItemName, .Item("sFilter"), .Item("sFilter")) & "<span style='width:85px;text-align:right;  float:right;    font-style: italic;'>" & FormatNumber(Val(ItemQOH), Val(paramData.Item("ItemDecimal")), , , TriState.False) & "</span><span style='width:85px;text-align:right;float:right;    font-style: italic;'>" & HttpUtility.HtmlEncode(UCase(Trim(rdr.Item("MCC_ALIAS")))) & "</span><span class='disphsn' style='width:85px;text-align:left;float:right;    font-style: italic;color:maroon;'>" & HttpUtility.HtmlEncode(UCase(Trim(rdr.Item("ITC_HSNCODE")))) & "</span></a></li>")
                            intCount = intCount + 1
                        Next
                        sResults.AppendLine("</Ul>")
                    Else
                        sResults.AppendLine("<Ul>")
                        ' For sItemListing "Y" or "S", the empty message hints that item mapping
                        ' may be filtering the results out.
                        If .Item("sItemListing") = "Y" Or .Item("sItemListing") = "S" Then
                            sResults.AppendLine("<li><a><span style='color:red'>No Data Found, Check whether Item mapped based on Item Listing parameter</span></a><li>")
                        Else
                            sResults.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        End If
                        sResults.AppendLine("</Ul>")
                    End If
                ElseIf .Item("Type") = "ItemCode" Then
                    Dim strItem As String
                    ' Same source as the name search but in "Code" mode, and this branch has no
                    ' row cap.
                    dt = New PharmacyStoreBLL().GetItemisedDetailsForGRN(Trim(HttpContext.Current.Session("StoreCounter")), .Item("sFilter"), "Code", True, .Item("sSupplier"))
                    If dt.Rows.Count > 0 Then
                        sResults.AppendLine("<Ul style='white-space: nowrap;'>")
                        For Each rdr As DataRow In dt.Rows
                            strItem = ""
                            ' The visible highlight runs on the upper-cased alias. The description
                            ' is cut to 17 characters plus "..." when its untrimmed length exceeds
                            ' 20, and the full trimmed description goes into the span title.
                            sResults.AppendLine("<li><a style='width:100%;white-space: normal; word-break: break-all;' href='javascript:void(0)' onclick=""javascript:InsertItemWithCodeBase('" & JsArg(StrConv(rdr.Item("ITC_DESC"), VbStrConv.ProperCase)) & "','" & HttpContext.Current.Server.UrlEncode(rdr.Item("IT_CODE")) & "','" & JsArg(paramData.Item("CtrlId")) & "','" & JsArg(StrConv(rdr.Item("UNC_ALIAS"), VbStrConv.ProperCase)) & "','" & JsArg(rdr.Item("ITN_LPRATE")) & "','" & JsArg(rdr.Item("ITN_MRP")) & "','" & JsArg(rdr.Item("ITN_ORIGINALMRP")) & "','" & JsArg(rdr.Item("ITC_ALIAS")) & "','" & JsArg(rdr.Item("MCC_BATCHRQD")) & "','" & JsArg(rdr.Item("ITC_MARGINREQUIRED")) & "','" & JsArg(rdr.Item("ITN_MARGIN")) & "','" & JsArg(rdr.Item("RANGEMARGIN")) & "','" & JsArg(rdr.Item("ITC_PURTYPE")) & "','" & JsArg(rdr.Item("ITC_MRPTYPE")) & "','" & JsArg(rdr.Item("ITN_STRIP")) & "','" & JsArg(rdr.Item("ITN_PACK")) & "','" & JsArg(rdr.Item("TX_CODE")) & "','" & JsArg(rdr.Item("ITN_CGSTPER")) & "','" & JsArg(rdr.Item("ITN_SGSTPER")) & "','" & JsArg(rdr.Item("MCN_CESSPER")) & "');"">" & HighlightText(StrConv(rdr.Item("ITC_ALIAS"), VbStrConv.Uppercase), .Item("sFilter"), .Item("sFilter")) & "<span title='" & HttpUtility.HtmlAttributeEncode(StrConv(Trim(rdr.Item("ITC_DESC")), VbStrConv.ProperCase)) & "' style='width:200px;text-align:left;float:right;white-space: normal; word-break: break-all;'>" & HttpUtility.HtmlEncode(CStr(IIf(Len(rdr.Item("ITC_DESC")) > 20, Left(StrConv(Trim(rdr.Item("ITC_DESC")), VbStrConv.ProperCase), 17) + "...", StrConv(Trim(rdr.Item("ITC_DESC")), VbStrConv.ProperCase)))) & "</span><span class='disphsn' style='width:115px;text-align:left;float:right;    font-style: italic;color:maroon;'>" & HttpUtility.HtmlEncode(UCase(Trim(rdr.Item("ITC_HSNCODE")))) & "</span></a> </li>")
                        Next
                        sResults.AppendLine("</Ul>")
                    Else
                        sResults.AppendLine("<Ul>")
                        If .Item("sItemListing") = "Y" Or .Item("sItemListing") = "S" Then
                            sResults.AppendLine("<li><a><span style='color:red'>No Data Found, Check whether Item mapped based on Item Listing parameter</span></a><li>")
                        Else
                            sResults.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        End If
                        sResults.AppendLine("</Ul>")
                    End If
                ElseIf .Item("Type") = "Taxes" Then
                    ' The tax list is filtered only by sFilter; it takes no store or supplier.
                    dt = New PharmacyStoreBLL().GetTaxes(.Item("sFilter"))
                    If dt.Rows.Count > 0 Then
                        sResults.AppendLine("<Ul style='white-space: nowrap;'>")
                        For Each rdr As DataRow In dt.Rows
                            ' Highlighting runs on the shortened text, which is cut to 12
                            ' characters plus "..." above 15. A filter that matches only past the
                            ' twelfth character is therefore not highlighted, though the li title
                            ' keeps the full description.
                            sResults.AppendLine("<li title='" & HttpUtility.HtmlAttributeEncode(StrConv(rdr.Item("TXC_DESC"), VbStrConv.ProperCase)) & "'><a href='javascript:void(0)' onclick=""javascript:InsertTaxes('" & JsArg(StrConv(rdr.Item("TXC_DESC"), VbStrConv.ProperCase)) & "','" & JsArg(rdr.Item("TX_CODE")) & "','" & JsArg(paramData.Item("CtrlId")) & "','" & JsArg(rdr.Item("TXN_PURPER")) & "','" & JsArg(rdr.Item("TXN_SALPER")) & "','" & JsArg(rdr.Item("TXN_MRPPER")) & "','" & JsArg(rdr.Item("TXC_ALIAS")) & "','" & JsArg(rdr.Item("TXC_FREEQTYTAX")) & "');"">" & HighlightText(CStr(IIf(Len(rdr.Item("TXC_DESC")) > 15, Left(StrConv(Trim(rdr.Item("TXC_DESC")), VbStrConv.ProperCase), 12) + "...", StrConv(Trim(rdr.Item("TXC_DESC")), VbStrConv.ProperCase))), .Item("sFilter"), .Item("sFilter")) & "</a></li>")
                        Next
                        sResults.AppendLine("</Ul>")
                    Else
                        sResults.AppendLine("<Ul>")
                        sResults.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sResults.AppendLine("</Ul>")
                    End If
                ElseIf .Item("Type") = "ItemCharges" Then
                    ' Item charges pass "A" as the second argument, while common charges below
                    ' pass an empty string. The rendering is otherwise the same except for the
                    ' extra type name.
                    dt = New PharmacyStoreBLL().GetCharges(.Item("sFilter"), "A")
                    If dt.Rows.Count > 0 Then
                        sResults.AppendLine("<Ul style='white-space: nowrap;'>")
                        For Each rdr As DataRow In dt.Rows
                            ' Descriptions over 50 characters are shown as 47 plus "...", and the
                            ' full text stays in the li title.
                            sResults.AppendLine("<li title='" & HttpUtility.HtmlAttributeEncode(StrConv(rdr.Item("CHC_DESC"), VbStrConv.ProperCase)) & "'><a href='javascript:void(0)' onclick=""javascript:InsertCharges('" & JsArg(StrConv(rdr.Item("CHC_DESC"), VbStrConv.ProperCase)) & "','" & JsArg(rdr.Item("CH_CODE")) & "','" & JsArg(paramData.Item("CtrlId")) & "','" & JsArg(rdr.Item("CHC_ALIAS")) & "','" & JsArg(rdr.Item("EXCLUDESTOCKVAL")) & "');"">" & HighlightText(CStr(IIf(Len(rdr.Item("CHC_DESC")) > 50, Left(StrConv(Trim(rdr.Item("CHC_DESC")), VbStrConv.ProperCase), 47) + "...", StrConv(Trim(rdr.Item("CHC_DESC")), VbStrConv.ProperCase))), .Item("sFilter"), .Item("sFilter")) & "</a></li>")
                        Next
                        sResults.AppendLine("</Ul>")
                    Else
                        sResults.AppendLine("<Ul>")
                        sResults.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sResults.AppendLine("</Ul>")
                    End If
                ElseIf .Item("Type") = "ItemCommonCharges" Then
                    dt = New PharmacyStoreBLL().GetCharges(.Item("sFilter"), "")
                    If dt.Rows.Count > 0 Then
                        sResults.AppendLine("<Ul style='white-space: nowrap;'>")
                        For Each rdr As DataRow In dt.Rows
                            ' Adds the trimmed, proper-cased TYPENAME as an extra argument to
                            ' InsertCommonCharges.
                            sResults.AppendLine("<li title='" & HttpUtility.HtmlAttributeEncode(StrConv(rdr.Item("CHC_DESC"), VbStrConv.ProperCase)) & "'><a href='javascript:void(0)' onclick=""javascript:InsertCommonCharges('" & JsArg(StrConv(rdr.Item("CHC_DESC"), VbStrConv.ProperCase)) & "','" & JsArg(rdr.Item("CH_CODE")) & "','" & JsArg(paramData.Item("CtrlId")) & "','" & JsArg(rdr.Item("CHC_ALIAS")) & "','" & JsArg(StrConv(Trim(rdr.Item("TYPENAME")), VbStrConv.ProperCase)) & "','" & JsArg(rdr.Item("EXCLUDESTOCKVAL")) & "');"">" & HighlightText(CStr(IIf(Len(rdr.Item("CHC_DESC")) > 50, Left(StrConv(Trim(rdr.Item("CHC_DESC")), VbStrConv.ProperCase), 47) + "...", StrConv(Trim(rdr.Item("CHC_DESC")), VbStrConv.ProperCase))), .Item("sFilter"), .Item("sFilter")) & "</a></li>")
                        Next
                        sResults.AppendLine("</Ul>")
                    Else
                        sResults.AppendLine("<Ul>")
                        sResults.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sResults.AppendLine("</Ul>")
                    End If
                ElseIf .Item("Type") = "Outlet" Then
                    ' The filter becomes SQL text, with single quotes doubled so a name like
                    ' O'Neil matches literally. ROWNUM <= 50 caps the outlet rows on the database
                    ' side.
                    Dim detailWherecond As String = " OUC_DESC like '%" & paramData.Item("sFilter").ToUpper().Replace("'", "''") & "%' AND OUTLET.OUC_MHCODE = '" & paramData.Item("mhcode").ToUpper().Replace("'", "''") & "' and rownum <=50 "
                    dt = New IndentPreparationBLL().GetOutlets(detailWherecond)
                    ' On no rows the message is written under the opening tag. The loop then adds
                    ' nothing, and one closing tag serves both paths.
                    If (dt.Rows.Count > 0 And Not IsNothing(dt)) Then
                        sResults.AppendLine("<Ul>")
                    Else
                        sResults.AppendLine("<Ul>")
                        sResults.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                    End If
                    ' This loop sits outside the If, so it runs on both paths and adds nothing
                    ' when the table is empty.
                    For Each row As DataRow In dt.Rows
                        sResults.AppendLine("<li><a href='javascript:void(0)' onclick=""javascript:SelectOutlet('" & JsArg(row("OUC_DESC").ToString()) & "','" & JsArg(row("OU_CODE")) & "','" & JsArg(row("OUC_STOCK").ToString().Trim()) & "');"">" & HighlightText(row("OUC_DESC").ToString(), .Item("sFilter"), .Item("sFilter")) & "</a></li>")
                    Next
                    sResults.AppendLine("</Ul>")
                ElseIf .Item("Type") = "Store" Then
                    Dim objPharmacyStoreBLL As New PharmacyStoreBLL
                    Dim dtStore As New DataTable
                    Dim strCondition As String = ""
                    ' The filter is matched against upper-cased PSC_DESC with quotes doubled. The
                    ' session's own StoreCounter is excluded, so only other stores are offered.
                    strCondition = " UPPER(PSC_DESC) like '%" & .Item("sFilter").ToUpper().Replace("'", "''") & "%' AND PSTPARAM.ST_CODE NOT IN('" & Trim(HttpContext.Current.Session("StoreCounter")) & "') "
                    dtStore = objPharmacyStoreBLL.GetStore(.Item("mhcode").ToUpper(), "", strCondition, "")
                    If (dtStore.Rows.Count > 0 And Not IsNothing(dtStore)) Then
                        sResults.AppendLine("<Ul>")
                        For Each row As DataRow In dtStore.Rows
                            ' The upper-cased filter is passed as the shown text, so the matched
                            ' part appears in capitals.
                            sResults.AppendLine("<li><a href='javascript:void(0)' onclick=""javascript:SelectStore('" & JsArg(row("PSC_DESC").ToString()) & "','" & JsArg(row("ST_CODE")) & "');"">" & HighlightText(row("PSC_DESC").ToString(), .Item("sFilter"), .Item("sFilter").ToUpper()) & "</a></li>")
                        Next
                    Else
                        sResults.AppendLine("<Ul>")
                        sResults.AppendLine("<li><span style='color:red'>No Data Found</span></li>")
                    End If
                    sResults.AppendLine("</Ul>")

                End If
            End With
            Return sResults.ToString()

        Catch ex As Exception
            ' Logs the method name, message and raw URL. The client then receives plain text
            ' rather than a list.
            Dim f As New GenFunction
            f.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Initializing Error"

        End Try
    End Function

    ''' <summary>
    ''' Wraps every value placed in a single-quoted JavaScript string inside a double-quoted onclick
    ''' attribute. Nothing and DBNull become empty strings, so null columns do not fail in CStr.
    ''' </summary>
    Private Shared Function JsArg(ByVal value As Object) As String
        Dim s As String = If(value Is Nothing OrElse IsDBNull(value), "", CStr(value))
        ' The order matters. The browser HTML-decodes the attribute before the script runs, so
        ' JavaScript escaping must be the inner step. For example, 5" tube becomes 5\" tube, then
        ' 5\&quot; tube, and the browser decodes it back to 5\" tube inside the script.
        Return HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(s))
    End Function

    ''' <summary>
    ''' Finds each case-insensitive literal occurrence of filter and HTML-encodes the text around
    ''' it. Each match is replaced by the encoded shown value inside a red span. For example, "Para
    ''' 500" with filter and shown both "a" becomes P, red a, r, red a, " 500". An empty or null
    ''' filter returns the whole text, encoded.
    ''' </summary>
    Private Shared Function HighlightText(ByVal text As String, ByVal filter As String, ByVal shown As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim pos As Integer = 0
        If Not String.IsNullOrEmpty(filter) Then
            ' Regex.Escape makes characters such as "." or "(" in user input match literally.
            ' Matches come left to right without overlap, so pos only grows and each Substring
            ' length stays non-negative.
            For Each m As Match In Regex.Matches(text, Regex.Escape(filter), RegexOptions.IgnoreCase)
                sb.Append(HttpUtility.HtmlEncode(text.Substring(pos, m.Index - pos)))
                sb.Append("<span style='color:red'>").Append(HttpUtility.HtmlEncode(shown)).Append("</span>")
                pos = m.Index + m.Length
            Next
        End If
        ' Writes whatever follows the last match, or all of the text when nothing matched.
        sb.Append(HttpUtility.HtmlEncode(text.Substring(pos)))
        Return sb.ToString()
    End Function

End Class
