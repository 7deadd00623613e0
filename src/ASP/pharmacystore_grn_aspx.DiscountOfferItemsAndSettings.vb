Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN


    ''' <summary>
    ''' Builds the close icon for the discount popup. The control is stored in btnDiscountApplyClose
    ''' first, so the page field and the child later added to divApplyDiscount are the same
    ''' instance. ApplyStyleSheetSkin(Me) runs before ID and ImageUrl are set, so values assigned
    ''' afterwards take precedence over anything the theme skin supplies. The empty Style attribute
    ''' is written out as an empty style on the image.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnDiscountApplyClose() As ImageButton
        Dim ctrl As New ImageButton()
        btnDiscountApplyClose = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "")
        ctrl.ID = "btnDiscountApplyClose"
        ctrl.ImageUrl = "../Img/whiteclose.png"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the per-item discount percentage box. Both handlers run in the browser. Because
    ''' onkeypress returns the result of numOnly, that function can cancel a keystroke by returning
    ''' false. onkeyup passes the element itself to CheckPercentage after each key is released. Text
    ''' is right-aligned so that numbers line up.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtEachDisPer() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtEachDisPer = ctrl
        ctrl.ID = "txtEachDisPer"
        ' The leading "return" is what makes the keypress cancellable; without it, numOnly's
        ' result would be ignored and every key would reach the box.
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; width: 50%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "CheckPercentage(this);")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the per-item discount amount box. Key filtering works the same way as in the
    ''' percentage box, but CheckDiscAmt is called with no argument, so it gets no reference to the
    ''' element that fired the event.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtEachDisAmt() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtEachDisAmt = ctrl
        ctrl.ID = "txtEachDisAmt"
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; width: 50%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "CheckDiscAmt();")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the apply button for the discount popup. The type is button rather than submit, so a
    ''' click never posts the form; any effect has to come from client script attached to it. Value
    ''' is the caption shown on the button.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNeachDiscountApply() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        BTNeachDiscountApply = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Name = "BTNeachDiscountApply"
        ctrl.Value = "Select[Alt+D]"
        ctrl.ID = "BTNeachDiscountApply"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 10px; float: right; margin-right: 90px; width: 100px; margin-bottom: 10px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the discount popup container. It is always rendered, because Visible is left at its
    ''' default, but display: none hides it until client script changes the style. top/left 50%
    ''' combined with translate(-50%,-50%) centres it on its positioned ancestor. Children are
    ''' appended in document order: the title markup, the close icon, a resource fragment, the
    ''' percentage box, a fragment, the amount box, a fragment, the apply button, and the closing
    ''' markup. That order must be kept, because the literal fragments open tags that later
    ''' fragments close.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivApplyDiscount() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divApplyDiscount = ctrl
        ' TemplateControl ties the div to this page, which resolves its template-relative
        ' behaviour such as URL resolution.
        ctrl.TemplateControl = Me
        ctrl.ID = "divApplyDiscount"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; width: 30%; overflow: hidden; height: auto; position: absolute; top: 50%; left: 50%; transform: translate(-50%,-50%);")
        Dim closeButton As ImageButton
        Dim percentText As HtmlInputText, amountText As HtmlInputText
        Dim applyButton As HtmlInputButton
        Dim parser As IParserAccessor = ctrl
        ' The title bar and DivCloseApplyDiscount are plain markup inside a literal, not server
        ' controls, so server code cannot find them by ID. Only client script can reach them.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    <div class=""TitleDisplay"" style=""position: absolute; width: 100%; margin-top: 0%; box-sizing: border-box; height: 2.5em;"">" & vbCrLf & "                        <div id=""DivCloseApplyDiscount"" style="""">" & vbCrLf & "                            "))
        closeButton = __BuildControlbtnDiscountApplyClose()
        parser.AddParsedSubObject(closeButton)
        ' Static markup that sits between the close icon and the percentage box is read from the
        ' page's resource block. The two numbers select the fragment's offset and length, and True
        ' marks it as ASCII-only. Its open tags have to match the closing literal at the end of
        ' this method.
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(253433, 692, True))
        percentText = __BuildControltxtEachDisPer()
        parser.AddParsedSubObject(percentText)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(254125, 530, True))
        amountText = __BuildControltxtEachDisAmt()
        parser.AddParsedSubObject(amountText)
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(254655, 368, True))
        applyButton = __BuildControlBTNeachDiscountApply()
        parser.AddParsedSubObject(applyButton)
        ' Closes the table cell, row, table and title div that the resource fragments opened. If a
        ' fragment gains or loses a tag, this string must change with it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    </div>" & vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the close icon for the offer-items panel. The skin is applied first, so the ID and
    ''' image set afterwards take precedence. Unlike btnDiscountApplyClose, it has no Style
    ''' attribute.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtncloseOfferitems() As ImageButton
        Dim ctrl As New ImageButton()
        btncloseOfferitems = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btncloseOfferitems"
        ctrl.ImageUrl = "../Img/whiteclose.png"
        Return ctrl
    End Function

    ''' <summary>
    ''' Header template for rptofferitems. The whole header is a single resource literal. It has to
    ''' open the table and tbody that the footer template closes, because the header, each item and
    ''' the footer are built as separate controls and only meet in the rendered output.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control560(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(255023, 1802, True))
    End Sub

    ''' <summary>
    ''' Builds one offer-item row. DataBoundLiteralControl(11, 10) holds 11 static strings and 10
    ''' bound strings and renders them interleaved as static0, bound0, static1, bound1, and so on up
    ''' to static10. That makes ten cells, each filled with bound string n between static strings n
    ''' and n+1. To add a column you must raise both counts and add a static string for the new cell
    ''' boundary.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control562() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(11, 10)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                    <td style=""width: 2%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 10%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(2, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 18%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(3, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 10%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(4, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 10%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(5, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(6, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(7, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(8, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(9, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(10, vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            ")
        ' Without this handler the ten bound strings stay empty and every cell renders blank. It
        ' runs when the enclosing RepeaterItem data-binds.
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control562
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the ten cells of an offer row. Eval reads from the data item currently being bound,
    ''' which is this row. The cast of BindingContainer means the literal must sit directly inside a
    ''' RepeaterItem. The decimal places for numeric columns come from the hidden fields
    ''' hidTotalDecimal and hidAmtDecimal. CInt is applied to their Value, so both must hold integer
    ''' text before rptofferitems is bound.
    ''' </summary>
    Public Sub __DataBind__control562(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        item = CType(literal.BindingContainer, RepeaterItem)
        ' ItemIndex starts at zero, so adding 1 gives a serial number that starts at one: the
        ' third row (ItemIndex 2) shows 3.
        literal.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
        literal.SetDataBoundString(1, Convert.ToString(Eval("ITC_ALIAS"), CultureInfo.CurrentCulture))
        ' StrConv with ProperCase capitalises the first letter of each word and lowercases the
        ' rest, so "PAIN RELIEF GEL" becomes "Pain Relief Gel". Unlike the columns below, ITC_DESC
        ' is not checked for DBNull, so every row is expected to carry a description.
        literal.SetDataBoundString(2, Convert.ToString(StrConv(CStr(Eval("ITC_DESC")), VbStrConv.ProperCase), CultureInfo.CurrentCulture))
        ' IIf evaluates both branches before it picks one. A DBNull batch number shows as an empty
        ' cell.
        literal.SetDataBoundString(3, Convert.ToString(IIf(Not IsDBNull(Eval("ITC_BATCHNO")), Eval("ITC_BATCHNO"), ""), CultureInfo.CurrentCulture))
        ' If short-circuits, so GetDateString is called only when ITD_EXPDATE is not DBNull. The
        ' date is passed with the pattern dd/MM/yyyy. A missing expiry leaves the cell blank.
        literal.SetDataBoundString(4, Convert.ToString(If(Not IsDBNull(Eval("ITD_EXPDATE")), CObj(New GenFunction().GetDateString(CDate(Eval("ITD_EXPDATE")), "dd/MM/yyyy")), ""), CultureInfo.CurrentCulture))
        ' Free quantity is formatted to the number of decimals in hidTotalDecimal. With
        ' hidTotalDecimal "2", 5 becomes "5.00". The last TriState.False turns off digit grouping,
        ' so 1234.5 becomes "1234.50" with no thousands separator. A DBNull value shows the fixed
        ' text "0.00" whatever the configured decimal count is.
        literal.SetDataBoundString(5, Convert.ToString(If(Not IsDBNull(Eval("PDN_FREE")), FormatNumber(Eval("PDN_FREE"), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), "0.00"), CultureInfo.CurrentCulture))
        ' Rate uses hidAmtDecimal, not hidTotalDecimal. With hidAmtDecimal "4", 12.5 becomes
        ' "12.5000". The DBNull fallback is always "0.0000".
        literal.SetDataBoundString(6, Convert.ToString(If(Not IsDBNull(Eval("PDN_RATE")), FormatNumber(Eval("PDN_RATE"), CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), "0.0000"), CultureInfo.CurrentCulture))
        ' Tax amount follows the same rules as the free quantity: hidTotalDecimal places, no
        ' grouping, and "0.00" for DBNull.
        literal.SetDataBoundString(7, Convert.ToString(If(Not IsDBNull(Eval("PDN_TAXAMT")), FormatNumber(Eval("PDN_TAXAMT"), CInt(hidTotalDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), "0.00"), CultureInfo.CurrentCulture))
        ' Both MRP columns follow the same rules as the rate: hidAmtDecimal places, and "0.0000"
        ' for DBNull.
        literal.SetDataBoundString(8, Convert.ToString(If(Not IsDBNull(Eval("ITN_ORIGINALMRP")), FormatNumber(Eval("ITN_ORIGINALMRP"), CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), "0.0000"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(9, Convert.ToString(If(Not IsDBNull(Eval("ITN_MRP")), FormatNumber(Eval("ITN_MRP"), CInt(hidAmtDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), "0.0000"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Item template for rptofferitems. It runs once for each RepeaterItem, so every row gets its
    ''' own literal and its own DataBinding subscription.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control561(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control562()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    ''' <summary>
    ''' Closes the tbody and table that the header resource literal opened.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control563(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Builds rptofferitems and stores it in its page field. The three templates are delegates. The
    ''' header and footer are instantiated once each, and the item template once per data row, when
    ''' the repeater builds its items. No DataSource is set here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrptofferitems() As Repeater
        Dim ctrl As New Repeater()
        rptofferitems = ctrl
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control560))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control561))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control563))
        ctrl.ID = "rptofferitems"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the scrolling wrapper for the offer list. The fixed 150px height with overflow: auto
    ''' makes long lists scroll inside the panel instead of stretching it. margin-top: 4em leaves
    ''' room below the absolutely positioned 2.5em title bar.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivrepeater() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divrepeater = ctrl
        ctrl.ID = "divrepeater"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 150px; color: black; overflow: auto; margin-top: 4em;")
        Dim repeater As Repeater
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        repeater = __BuildControlrptofferitems()
        parser.AddParsedSubObject(repeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the offer-items popup. Visible = False keeps it out of the rendered page entirely
    ''' until server code sets Visible to True. This differs from divApplyDiscount, which is always
    ''' rendered and only hidden with CSS. Showing this panel therefore needs a server round trip.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivOfferItems() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divOfferItems = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divOfferItems"
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; overflow: hidden; position: absolute; top: 50%; left: 50%; transform: translate(-50%,-50%);")
        Dim closeButton As ImageButton
        Dim repeaterDiv As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""TitleDisplay"" style=""position: absolute; width: 100%; margin-top: 0%; box-sizing: border-box; height: 2.5em;"">" & vbCrLf & "                        <div id=""DivClosedivOfferItems"" style="""">" & vbCrLf & "                            "))
        closeButton = __BuildControlbtncloseOfferitems()
        parser.AddParsedSubObject(closeButton)
        ' Markup between the close icon and the scrolling list comes from the page resource block,
        ' selected by offset and length.
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(256825, 293, True))
        repeaterDiv = __BuildControldivrepeater()
        parser.AddParsedSubObject(repeaterDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden fields like this one carry values both ways: their Value is written to the page and
    ''' read back from the posted form, and client script can read or set them through the rendered
    ''' element.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidLBLtotalFirst() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidLBLtotalFirst = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidLBLtotalFirst"
        Return ctrl
    End Function

    ''' <summary>
    ''' Holds the number of decimals used for the rate and MRP columns in __DataBind__control562. It
    ''' must contain integer text before the offer list binds.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidAmtDecimal() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidAmtDecimal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAmtDecimal"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidItemDecimal() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidItemDecimal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemDecimal"
        Return ctrl
    End Function

    ''' <summary>
    ''' Holds the number of decimals used for the free quantity and tax columns in
    ''' __DataBind__control562. It must contain integer text before the offer list binds.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidTotalDecimal() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidTotalDecimal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTotalDecimal"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidItemExpiry() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidItemExpiry = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemExpiry"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidExpiryGrace() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidExpiryGrace = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExpiryGrace"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidItemListing() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidItemListing = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemListing"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidexpbatch() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidexpbatch = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidexpbatch"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidPOValidation() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidPOValidation = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPOValidation"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidActiveItem() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidActiveItem = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidActiveItem"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidCess() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidCess = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCess"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidGST() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidGST = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidGST"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidGrnQtyDecimal() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidGrnQtyDecimal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidGrnQtyDecimal"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidbarcodeprint() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidbarcodeprint = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidbarcodeprint"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidbarcodeqty() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidbarcodeqty = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidbarcodeqty"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a hidden server Button. display: none only hides it visually. It is still rendered
    ''' inside the form, so client script can click it to post back and raise its server Click
    ''' event. The skin is applied before the ID, style and empty text are set, so those values take
    ''' precedence.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNforRetreiveData() As Button
        Dim ctrl As New Button()
        BTNforRetreiveData = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNforRetreiveData"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none;")
        ctrl.Text = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Built the same way as BTNforRetreiveData: a CSS-hidden postback button with no caption.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnForOfferItems() As Button
        Dim ctrl As New Button()
        btnForOfferItems = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnForOfferItems"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none;")
        ctrl.Text = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Built the same way as BTNforRetreiveData: a CSS-hidden postback button with no caption.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNforCalDiscount() As Button
        Dim ctrl As New Button()
        BTNforCalDiscount = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNforCalDiscount"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none;")
        ctrl.Text = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Built the same way as BTNforRetreiveData: a CSS-hidden postback button with no caption.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNbatchReset() As Button
        Dim ctrl As New Button()
        BTNbatchReset = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNbatchReset"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none;")
        ctrl.Text = ""
        Return ctrl
    End Function
End Class
End Namespace
