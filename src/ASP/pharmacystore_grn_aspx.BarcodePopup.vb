Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Runs when the row holding this hidden field is data-bound, and copies that row's
    ''' ITN_ORIGINALMRP into the field. The cast of BindingContainer to RepeaterItem works only
    ''' because the field sits inside a repeater item template. DataItem is the record the repeater
    ''' is enumerating for this row. Convert.ToString turns Nothing or DBNull into an empty string.
    ''' CurrentCulture makes a decimal use the server culture's separator, so 12.50 can render as
    ''' 12,50 under some cultures.
    ''' </summary>
    Public Sub __DataBinding__control629(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(item.DataItem("ITN_ORIGINALMRP"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden field that carries SU_CODE. DebuggerNonUserCode makes the debugger
    ''' step over this builder. Every row creates a field with the same ID, but each RepeaterItem is
    ''' a naming container, so the rendered client IDs stay distinct per row. The value is filled
    ''' only when the repeater binds; on a postback without rebinding, the field keeps the value it
    ''' loaded from the posted form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control630() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidSupplierCode"
        AddHandler control.DataBinding, AddressOf __DataBinding__control630
        Return control
    End Function

    ''' <summary>
    ''' Same pattern as the MRP handler, reading SU_CODE from this row's DataItem. An empty or
    ''' DBNull code leaves an empty value.
    ''' </summary>
    Public Sub __DataBinding__control630(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(item.DataItem("SU_CODE"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden field for the document type and wires its binding handler, so the
    ''' value is set only during data binding.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control631() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidDocType"
        AddHandler control.DataBinding, AddressOf __DataBinding__control631
        Return control
    End Function

    ''' <summary>
    ''' Copies ITC_DOCTYPE from the row record. A missing value renders as an empty string, not as
    ''' the text "Nothing".
    ''' </summary>
    Public Sub __DataBinding__control631(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(item.DataItem("ITC_DOCTYPE"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden field for the received date. It is filled from ITD_DOCDT when the
    ''' row binds.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control632() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidReceivedDate"
        AddHandler control.DataBinding, AddressOf __DataBinding__control632
        Return control
    End Function

    ''' <summary>
    ''' ITD_DOCDT is converted with CurrentCulture, so a date value renders in the server culture's
    ''' default format. It is day-first under en-GB and month-first under en-US. Any code that
    ''' parses this field back must assume the same culture.
    ''' </summary>
    Public Sub __DataBinding__control632(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(item.DataItem("ITD_DOCDT"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds one barcode row. The repeater calls this each time it instantiates its item template
    ''' and passes the new RepeaterItem as __ctrl. Children are added through IParserAccessor in the
    ''' exact order they render. The raw &lt;/td&gt;, &lt;td&gt; and &lt;/tr&gt; fragments must
    ''' therefore stay between the same controls. Moving a hidden field past the literal at the cell
    ''' break moves it into the other table cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control618(ByVal __ctrl As Control)
        Dim rowLiteral As DataBoundLiteralControl = __BuildControl__control619()
        ' The declarations only hold references while the builders run. The controls are owned by
        ' the RepeaterItem once they are added.
        Dim hidden620, hidden621, hidden622, hidden623 As HtmlInputHidden
        Dim hidden628, hidden629, hidden630, hidden631, hidden632 As HtmlInputHidden
        Dim literal624 As DataBoundLiteralControl
        Dim hidden625 As HtmlInputHidden
        Dim text626 As HtmlInputText
        Dim hidden627 As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowLiteral)
        hidden620 = __BuildControl__control620()
        parser.AddParsedSubObject(hidden620)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                               "))
        hidden621 = __BuildControl__control621()
        parser.AddParsedSubObject(hidden621)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        hidden622 = __BuildControl__control622()
        parser.AddParsedSubObject(hidden622)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                             "))
        hidden623 = __BuildControl__control623()
        parser.AddParsedSubObject(hidden623)
        literal624 = __BuildControl__control624()
        parser.AddParsedSubObject(literal624)
        hidden625 = __BuildControl__control625()
        parser.AddParsedSubObject(hidden625)
        ' This literal closes the first cell and opens a right-aligned 10% cell. That cell holds
        ' the text input and the six hidden fields that follow, hidden627 through hidden632.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                       " & vbCrLf & "                                        <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                            "))
        text626 = __BuildControl__control626()
        parser.AddParsedSubObject(text626)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                               "))
        hidden627 = __BuildControl__control627()
        parser.AddParsedSubObject(hidden627)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                               "))
        hidden628 = __BuildControl__control628()
        parser.AddParsedSubObject(hidden628)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                 "))
        hidden629 = __BuildControl__control629()
        parser.AddParsedSubObject(hidden629)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                 "))
        hidden630 = __BuildControl__control630()
        parser.AddParsedSubObject(hidden630)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                              "))
        hidden631 = __BuildControl__control631()
        parser.AddParsedSubObject(hidden631)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        hidden632 = __BuildControl__control632()
        parser.AddParsedSubObject(hidden632)
        ' Closes the last cell and the table row. The footer template then closes the table body
        ' and the table itself.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                    </td>" & vbCrLf & "                                       " & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Footer template. It emits only the closing tbody and table tags, so the rows before it must
    ''' leave exactly one table and one tbody open.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control633(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Creates the barcode repeater and stores it in RptBarcode before the templates are attached,
    ''' so page code works with the same instance that goes into the tree. Each
    ''' CompiledTemplateBuilder calls its build method on every instantiation: the item builder runs
    ''' once per data row, and the header and footer once per bind. On a postback the repeater
    ''' rebuilds its items from view state, so the row count follows the last bound data source.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRptBarcode() As Repeater
        Dim control As New Repeater()
        RptBarcode = control
        control.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control617))
        control.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control618))
        control.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control633))
        control.ID = "RptBarcode"
        Return control
    End Function

    ''' <summary>
    ''' Wraps the repeater in a div of fixed 160px height with overflow auto, so a long barcode list
    ''' scrolls inside the popup instead of stretching it. The whitespace literals around the
    ''' repeater affect only the rendered source.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv2() As HtmlGenericControl
        Dim control As New HtmlGenericControl("div")
        div2 = control
        control.ID = "div2"
        CType(control, IAttributeAccessor).SetAttribute("style", "height: 160px; color: black; overflow: auto;")
        Dim repeater As Repeater
        Dim parser As IParserAccessor = control
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              "))
        repeater = __BuildControlRptBarcode()
        parser.AddParsedSubObject(repeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return control
    End Function

    ''' <summary>
    ''' ApplyStyleSheetSkin runs before the other properties are assigned, so the explicit CssClass,
    ''' Text and style set here win over any values from the page's style sheet theme. The style
    ''' attribute goes through IAttributeAccessor and is rendered exactly as written.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnBarCodePrint() As Button
        Dim control As New Button()
        btnBarCodePrint = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "btnBarCodePrint"
        CType(control, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px; width: 100px; margin-bottom: 10px;")
        control.CssClass = "NewButton"
        control.Text = "Print"
        Return control
    End Function

    ''' <summary>
    ''' Builds the barcode popup panel and keeps it in DivBarcodePrint. Visible is False, so nothing
    ''' in it renders, including the repeater and the Print button, until server code sets Visible
    ''' to True. Its child controls are still created and remain in the tree. Absolute positioning,
    ''' 40% width, a 30% left margin and a negative top margin lift the panel over the page content.
    ''' The two resource-based literals insert static markup blocks stored with the page, one before
    ''' and one after the close button.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDivBarcodePrint() As HtmlGenericControl
        Dim control As New HtmlGenericControl("div")
        DivBarcodePrint = control
        control.TemplateControl = Me
        control.ID = "DivBarcodePrint"
        control.Visible = False
        CType(control, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        CType(control, IAttributeAccessor).SetAttribute("style", "width: 40%; overflow: hidden; height: auto; min-height: 100px; max-height: none; position: absolute; margin-top: -29%; margin-left: 30%;")
        Dim closeButton As ImageButton
        Dim innerDiv As HtmlGenericControl
        Dim printButton As Button
        Dim parser As IParserAccessor = control
        ' The arguments select a stored block of static markup and its length. The literal text is
        ' not held in this code.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(262359, 273, True))
        closeButton = __BuildControlBtnCloseBarcode()
        parser.AddParsedSubObject(closeButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(262632, 324, True))
        innerDiv = __BuildControldiv2()
        parser.AddParsedSubObject(innerDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       "))
        printButton = __BuildControlbtnBarCodePrint()
        parser.AddParsedSubObject(printButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return control
    End Function

    ''' <summary>
    ''' Hidden field with no initial value and no binding. Its content comes only from the posted
    ''' form or from server code that sets it. Storing it in hdnYesNo lets page handlers read it
    ''' after a postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnYesNo() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hdnYesNo = control
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hdnYesNo"
        Return control
    End Function

    ''' <summary>
    ''' Like hdnYesNo: empty at build time, with its value arriving only through postback or server
    ''' code, held in hdnMarkedPOs.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnMarkedPOs() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hdnMarkedPOs = control
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hdnMarkedPOs"
        Return control
    End Function

    ''' <summary>
    ''' Another unbound hidden flag, kept in hidFromPO. A fresh page request renders it empty.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidFromPO() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hidFromPO = control
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidFromPO"
        Return control
    End Function

    ''' <summary>
    ''' An input of type button does not submit the form on its own. Display none keeps it off
    ''' screen, so a user cannot click it directly. The Value "YesNo" is only its caption.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNactivateYesNo() As HtmlInputButton
        Dim control As New HtmlInputButton()
        BTNactivateYesNo = control
        control.TemplateControl = Me
        control.ID = "BTNactivateYesNo"
        CType(control, IAttributeAccessor).SetAttribute("type", "button")
        CType(control, IAttributeAccessor).SetAttribute("style", "display: none;")
        control.Value = "YesNo"
        Return control
    End Function

    ''' <summary>
    ''' Same construction as BTNactivateYesNo: a non-submitting, undisplayed button whose Value
    ''' "barcode" is its caption.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnprintbarcode() As HtmlInputButton
        Dim control As New HtmlInputButton()
        btnprintbarcode = control
        control.TemplateControl = Me
        control.ID = "btnprintbarcode"
        CType(control, IAttributeAccessor).SetAttribute("type", "button")
        CType(control, IAttributeAccessor).SetAttribute("style", "display: none;")
        control.Value = "barcode"
        Return control
    End Function

    ''' <summary>
    ''' Unbound hidden field held in hdnEditMode. It starts empty on each fresh request and keeps
    ''' its posted value on postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnEditMode() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hdnEditMode = control
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hdnEditMode"
        Return control
    End Function

    ''' <summary>
    ''' Unbound hidden field held in hidEditBatchCliked. It follows the same empty-until-posted rule
    ''' as the other page-level hidden fields.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidEditBatchCliked() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hidEditBatchCliked = control
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidEditBatchCliked"
        Return control
    End Function

    ''' <summary>
    ''' Close button for the held GRN list. An ImageButton submits the form, and its Click event is
    ''' raised on the server. The theme skin is applied first, so the inline border style and image
    ''' set afterwards take precedence.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnCloseHeldGRN() As ImageButton
        Dim control As New ImageButton()
        btnCloseHeldGRN = control
        control.ApplyStyleSheetSkin(Me)
        CType(control, IAttributeAccessor).SetAttribute("Style", "border: none")
        control.ID = "btnCloseHeldGRN"
        control.ImageUrl = "../Img/whiteclose.png"
        Return control
    End Function

    ''' <summary>
    ''' Select-all checkbox for the held GRN header. It is rendered with display:none, so it is
    ''' present in the page but not shown. The style value contains a line break and indentation,
    ''' which browsers treat as ordinary whitespace inside the attribute.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control635() As HtmlInputCheckBox
        Dim control As New HtmlInputCheckBox()
        control.TemplateControl = Me
        control.ID = "chkAllGrnSelect"
        CType(control, IAttributeAccessor).SetAttribute("class", "chkAllHeldGRN")
        CType(control, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;" & vbCrLf & "                                                    float: left; margin-top: 5px; margin-left: 5px;display:none;")
        CType(control, IAttributeAccessor).SetAttribute("type", "checkbox")
        Return control
    End Function

    ''' <summary>
    ''' Companion flag for the select-all box. It starts at "N" every time the header is built, and
    ''' a posted value replaces it on postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control636() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidAllHeldGrnSelect"
        control.Value = "N"
        Return control
    End Function

    ''' <summary>
    ''' Header template of the held GRN list. It emits a stored static block, then the hidden
    ''' select-all checkbox and its flag. The final literal closes the header cell, row and thead
    ''' and opens tbody, which the item rows fill and the list's closing markup must end.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control634(ByVal __ctrl As Control)
        Dim selectAllBox As HtmlInputCheckBox
        Dim selectAllHidden As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(262956, 1096, True))
        selectAllBox = __BuildControl__control635()
        parser.AddParsedSubObject(selectAllBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        selectAllHidden = __BuildControl__control636()
        parser.AddParsedSubObject(selectAllHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </th>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    </thead>" & vbCrLf & "                                    <tbody>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Row literal with three static parts and two bound parts. It renders static0, bound0,
    ''' static1, bound1, static2. For the third row, ItemIndex is 2, so the 6% cell shows 3 and the
    ''' 15% cell shows that row's PUC_BILLNO. The last static part leaves the cell open for the
    ''' hidden fields added after it. The id lstrow is plain text, so every row repeats it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control638() As DataBoundLiteralControl
        Dim control As New DataBoundLiteralControl(3, 2)
        control.TemplateControl = Me
        control.SetStaticString(0, vbCrLf & "                                <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                    <td style=""width: 6%"">" & vbCrLf & "                                        ")
        control.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 15%;"">" & vbCrLf & "                                        ")
        control.SetStaticString(2, vbCrLf & "                                        ")
        AddHandler control.DataBinding, AddressOf __DataBind__control638
        Return control
    End Function

    ''' <summary>
    ''' ItemIndex is zero-based, hence the +1 for display numbering. Me.Eval reads from the data
    ''' item currently being bound, which during repeater item binding is this row's record.
    ''' </summary>
    Public Sub __DataBind__control638(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
        literal.SetDataBoundString(1, Convert.ToString(Me.Eval("PUC_BILLNO"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Per-row hidden field for PU_NO. Rows stay distinct because each RepeaterItem scopes the
    ''' hidGRNNUM ID.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control639() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidGRNNUM"
        AddHandler control.DataBinding, AddressOf __DataBinding__control639
        Return control
    End Function

    ''' <summary>
    ''' Stores PU_NO for this row, in the same way as the other handlers. DBNull becomes an empty
    ''' value.
    ''' </summary>
    Public Sub __DataBinding__control639(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(Me.Eval("PU_NO"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Per-row hidden field for the line serial number, filled during binding.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control640() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidGRNSLNO"
        AddHandler control.DataBinding, AddressOf __DataBinding__control640
        Return control
    End Function

    ''' <summary>
    ''' Copies PUC_SLNO. Together with hidGRNNUM, this lets the posted row be matched back to its
    ''' record.
    ''' </summary>
    Public Sub __DataBinding__control640(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(Me.Eval("PUC_SLNO"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Per-row hidden copy of the bill number, which is also shown as text in the same cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control641() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidbillno"
        AddHandler control.DataBinding, AddressOf __DataBinding__control641
        Return control
    End Function

    ''' <summary>
    ''' Reads PUC_BILLNO, the same field as the visible cell text. The hidden value therefore
    ''' matches what the row displays.
    ''' </summary>
    Public Sub __DataBinding__control641(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(Me.Eval("PUC_BILLNO"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Two static parts around one bound part. static0 closes the bill-number cell and opens a 20%
    ''' date cell. The bound date follows, and static1 leaves that cell open for hidGRDDate.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control642() As DataBoundLiteralControl
        Dim control As New DataBoundLiteralControl(2, 1)
        control.TemplateControl = Me
        control.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 20%;"">" & vbCrLf & "                                        ")
        control.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler control.DataBinding, AddressOf __DataBind__control642
        Return control
    End Function

    ''' <summary>
    ''' CDate converts PUD_DATE before formatting. A DBNull or non-date value throws there and stops
    ''' the bind, so every row must carry a date. A new GenFunction is created per row, and the
    ''' pattern dd/MM/yyyy is passed to GetDateString.
    ''' </summary>
    Public Sub __DataBind__control642(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(New GenFunction().GetDateString(CDate(Me.Eval("PUD_DATE")), "dd/MM/yyyy"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Per-row hidden field holding the raw GRN date next to its formatted text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control643() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidGRDDate"
        AddHandler control.DataBinding, AddressOf __DataBinding__control643
        Return control
    End Function

    ''' <summary>
    ''' The raw PUD_DATE is converted with CurrentCulture, unlike the visible cell, which uses the
    ''' fixed pattern passed above. Under en-US the hidden value is therefore month-first, while the
    ''' cell text follows dd/MM/yyyy.
    ''' </summary>
    Public Sub __DataBinding__control643(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(Me.Eval("PUD_DATE"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' static0 closes the date cell and opens a 58% cell for the supplier name. static1 leaves that
    ''' cell open for the supplier hidden fields.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control644() As DataBoundLiteralControl
        Dim control As New DataBoundLiteralControl(2, 1)
        control.TemplateControl = Me
        control.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 58%;"">" & vbCrLf & "                                        ")
        control.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler control.DataBinding, AddressOf __DataBind__control644
        Return control
    End Function

    ''' <summary>
    ''' Shows SUC_NAME as text. A missing name yields an empty cell rather than an error.
    ''' </summary>
    Public Sub __DataBind__control644(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("SUC_NAME"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Per-row hidden field for the supplier code, filled during binding.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control645() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidSUCODE"
        AddHandler control.DataBinding, AddressOf __DataBinding__control645
        Return control
    End Function

    ''' <summary>
    ''' Copies SU_CODE from the current data item into hidSUCODE for this row.
    ''' </summary>
    Public Sub __DataBinding__control645(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(Me.Eval("SU_CODE"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Per-row hidden field for the supplier name. Its DataBinding handler is attached here, so its
    ''' value is set only when the row binds.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control646() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        control.TemplateControl = Me
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidSUNAME"
        AddHandler control.DataBinding, AddressOf __DataBinding__control646
        Return control
    End Function
End Class
End Namespace
