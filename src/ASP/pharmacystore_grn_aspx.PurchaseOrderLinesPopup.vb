Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN


    ''' <summary>
    ''' Builds the server controls for a purchase-order lines popup, then starts a second repeater
    ''' row that holds batch, barcode, quantity and price fields. Each builder function creates one
    ''' control and sets its ID and attributes. For bound fields it also attaches a DataBinding
    ''' handler, which runs for each repeater item, reads one column of the current data item, and
    ''' writes it into a hidden input's value or into a literal's slot. The item-template builder
    ''' adds these controls to the row container in a fixed order. That order is what makes the
    ''' table markup well formed, because each literal's static text closes one cell and opens the
    ''' next. The popup div wraps the repeater together with close, select and refresh buttons, and
    ''' it starts hidden.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control608() As DataBoundLiteralControl
        ' Two static strings and one bound slot render as static 0, then the bound value, then
        ' static 1. Static 0 closes the previous cell and opens the 46% cell, so the description
        ' text lands inside that cell.
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 46%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        ' The slot is filled only when DataBind reaches this control through its repeater item.
        ' Before that it holds no bound text.
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control608
        Return ctrl
    End Function

    ''' <summary>
    ''' Eval reads ITC_DESC from the item currently being bound. Convert.ToString turns a DBNull
    ''' into an empty string instead of failing.
    ''' </summary>
    Public Sub __DataBind__control608(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(Eval("ITC_DESC"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control609() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ' The type attribute is written explicitly so the rendered input carries type="hidden".
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' Every row uses the same ID. The RepeaterItem is a naming container, so the rendered
        ' client IDs still differ per item.
        ctrl.ID = "hidITCODE"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control609
        Return ctrl
    End Function

    Public Sub __DataBinding__control609(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Stores IT_CODE in a hidden input, so the item code is posted with the form alongside the
        ' visible description.
        hidden.Value = Convert.ToString(Eval("IT_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control610() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidITCDESC"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control610
        Return ctrl
    End Function

    Public Sub __DataBinding__control610(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Keeps a posted copy of ITC_DESC, the same field the description literal shows as text.
        hidden.Value = Convert.ToString(Eval("ITC_DESC"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control611() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' Static 0 closes the description cell and opens a right-aligned 20% cell, so the balance
        ' quantity sits flush right.
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & vbCrLf & "                                    <td style=""width: 20%; text-align: right; padding-right:1em;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control611
        Return ctrl
    End Function

    Public Sub __DataBind__control611(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        ' bal_QTY is formatted with the current culture. For example, 1234.5 renders as "1234,5"
        ' under a culture that uses a comma as the decimal separator.
        literal.SetDataBoundString(0, Convert.ToString(Eval("bal_QTY"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control612() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPendingQty"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control612
        Return ctrl
    End Function

    Public Sub __DataBinding__control612(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Holds the same bal_QTY value as the visible balance cell, posted back under the name
        ' hidPendingQty.
        hidden.Value = Convert.ToString(Eval("bal_QTY"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control613() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' Unlike the other literals, static 1 here also closes the 6% purchase-type cell and opens
        ' the narrow 1% cell that receives the checkbox added next.
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 6%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 1%; text-align: right; padding-right: 2px;"">" & vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control613
        Return ctrl
    End Function

    Public Sub __DataBind__control613(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        ' The raw ITC_PURTYPE code goes through GetpurTypeText and the result is shown. CStr needs
        ' a non-null column value here, unlike the Convert.ToString calls that absorb DBNull.
        literal.SetDataBoundString(0, Convert.ToString(GetpurTypeText(CStr(Eval("ITC_PURTYPE"))), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control614() As HtmlInputCheckBox
        ' No DataBinding handler is attached, so nothing in these methods sets the checkbox's
        ' checked state from the data.
        Dim ctrl As New HtmlInputCheckBox()
        ctrl.TemplateControl = Me
        ctrl.ID = "chkPOitemSelect"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkPOitem")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left; margin-top: 5px; margin-left: 5px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control615() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPOitemSelect"
        ' Each row's hidden selection flag starts at "N", and none of these methods changes it.
        ctrl.Value = "N"
        Return ctrl
    End Function

    ''' <summary>
    ''' Item template, called once per repeater item with that item's container. Controls render in
    ''' the order of the AddParsedSubObject calls, so reordering them would put a control in the
    ''' wrong cell. For example, literal611 must follow hidITCDESC so that the balance cell opens
    ''' only after the description cell closes.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control602(ByVal __ctrl As Control)
        Dim literal603 As DataBoundLiteralControl = __BuildControl__control603()
        Dim hidPendingQty As HtmlInputHidden
        Dim literal613 As DataBoundLiteralControl
        Dim chkPOitemSelect As HtmlInputCheckBox
        Dim hidPOitemSelect As HtmlInputHidden, hidden604 As HtmlInputHidden, hidden605 As HtmlInputHidden
        Dim literal606 As DataBoundLiteralControl
        Dim hidden607 As HtmlInputHidden
        Dim literal608 As DataBoundLiteralControl
        Dim hidITCODE As HtmlInputHidden, hidITCDESC As HtmlInputHidden
        Dim literal611 As DataBoundLiteralControl
        ' Adding through IParserAccessor appends each control to the container's Controls
        ' collection as if it had been parsed from markup.
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal603)
        hidden604 = __BuildControl__control604()
        parser.AddParsedSubObject(hidden604)
        ' This whitespace literal has no binding and renders unchanged between the two hidden
        ' inputs.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidden605 = __BuildControl__control605()
        parser.AddParsedSubObject(hidden605)
        literal606 = __BuildControl__control606()
        parser.AddParsedSubObject(literal606)
        hidden607 = __BuildControl__control607()
        parser.AddParsedSubObject(hidden607)
        literal608 = __BuildControl__control608()
        parser.AddParsedSubObject(literal608)
        hidITCODE = __BuildControl__control609()
        parser.AddParsedSubObject(hidITCODE)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidITCDESC = __BuildControl__control610()
        parser.AddParsedSubObject(hidITCDESC)
        literal611 = __BuildControl__control611()
        parser.AddParsedSubObject(literal611)
        hidPendingQty = __BuildControl__control612()
        parser.AddParsedSubObject(hidPendingQty)
        literal613 = __BuildControl__control613()
        parser.AddParsedSubObject(literal613)
        chkPOitemSelect = __BuildControl__control614()
        parser.AddParsedSubObject(chkPOitemSelect)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidPOitemSelect = __BuildControl__control615()
        parser.AddParsedSubObject(hidPOitemSelect)
        ' Closes the last cell and the table row for this item.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Footer template: emits the closing tbody and table tags once, after all items.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control616(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' The repeater is stored in the page's rptPOList field before it is configured, so page code
    ''' works with the same instance. Each template is wrapped as a CompiledTemplateBuilder
    ''' delegate, which the repeater calls when it creates the header, each item and the footer.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrptPOList() As Repeater
        Dim ctrl As New Repeater()
        rptPOList = ctrl
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control599))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control602))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control616))
        ctrl.ID = "rptPOList"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNloadPOList() As Button
        Dim ctrl As New Button()
        BTNloadPOList = ctrl
        ' The skin is applied before the ID, style and text are set, so these explicit values
        ' override any matching skin values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNloadPOList"
        ' Written as a raw Style attribute, so it renders as-is next to the NewButton CSS class.
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px; width: 100px; margin-bottom: 10px;")
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Select"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNRefreshPOList() As Button
        Dim ctrl As New Button()
        BTNRefreshPOList = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNRefreshPOList"
        ' Same placement and CSS class as the Select button; only the ID and text differ.
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px; width: 100px; margin-bottom: 10px;")
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Refresh"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the popup container and stores it in divPOList, then fills it with static markup, the
    ''' close button, the repeater and the two buttons, in that render order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivPOList() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divPOList = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divPOList"
        ' With Visible set to False, the div and everything inside it, including the repeater and
        ' both buttons, are not rendered at all until server code makes it visible.
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        ' The div is absolutely positioned with a negative 40% top margin and an 18% left margin,
        ' so it overlays the page instead of taking space in the normal flow.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 65%; overflow: hidden; height: auto; min-height: 200px; max-height: none; position: absolute; margin-top: -40%; margin-left: 18%;")
        Dim closeButton As ImageButton
        Dim poList As Repeater
        Dim loadButton As Button, refreshButton As Button
        Dim parser As IParserAccessor = ctrl
        ' The static markup around the child controls comes from the page's resource data rather
        ' than from inline strings.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(260563, 265, True))
        closeButton = __BuildControlbtnClosePOList()
        parser.AddParsedSubObject(closeButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(260828, 391, True))
        poList = __BuildControlrptPOList()
        parser.AddParsedSubObject(poList)
        ' This closing div tag ends a block opened in the earlier static markup, so the Select and
        ' Refresh buttons render after the list rather than inside it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    "))
        loadButton = __BuildControlBTNloadPOList()
        parser.AddParsedSubObject(loadButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        refreshButton = __BuildControlBTNRefreshPOList()
        parser.AddParsedSubObject(refreshButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnCloseBarcode() As ImageButton
        ' The image button's skin is applied first, then the explicit style gives it a 27px height
        ' and a width relative to its parent.
        Dim ctrl As New ImageButton()
        BtnCloseBarcode = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "height: 27px; width: 72%;")
        ctrl.ID = "BtnCloseBarcode"
        ctrl.ImageUrl = "../Img/whiteclose.png"
        Return ctrl
    End Function

    ''' <summary>
    ''' Template builder that adds a single block of static resource markup with no bound controls,
    ''' so its output is the same every time it is instantiated.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control617(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(261219, 1140, True))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control619() As DataBoundLiteralControl
        ' Four static strings and three bound slots interleave as s0, b0, s1, b1, s2, b2, s3. s0
        ' opens a grey row and a 2% serial-number cell. s1 and s2 wrap b1 inside the title
        ' attribute of the 45% description cell.
        Dim ctrl As New DataBoundLiteralControl(4, 3)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                    <td style=""width: 2%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                      " & vbCrLf & "                                        <td style=""width: 45%;"" title=""")
        ctrl.SetStaticString(2, """>" & vbCrLf & "                                               ")
        ctrl.SetStaticString(3, vbCrLf & "                                               ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control619
        Return ctrl
    End Function

    Public Sub __DataBind__control619(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        ' ItemIndex is zero-based, so the first item shows 1 and the tenth shows 10.
        literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' The full ITC_DESC goes into the title attribute, so hovering shows the complete
        ' description.
        literal.SetDataBoundString(1, Convert.ToString(Eval("ITC_DESC"), CultureInfo.CurrentCulture))
        ' The description is converted to proper case, for example "PARACETAMOL TABLET" becomes
        ' "Paracetamol Tablet", then passed to TrimData with 50 before display. CStr needs a
        ' non-null value here.
        literal.SetDataBoundString(2, Convert.ToString(TrimData(StrConv(CStr(Eval("ITC_DESC")), VbStrConv.ProperCase), 50), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control620() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSlno"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control620
        Return ctrl
    End Function

    Public Sub __DataBinding__control620(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Posts the row's PUC_SLNO back in a hidden input.
        hidden.Value = Convert.ToString(Eval("PUC_SLNO"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control621() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItcode"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control621
        Return ctrl
    End Function

    Public Sub __DataBinding__control621(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' This row reads the column ITCODE, a different column name from the IT_CODE that the
        ' popup's hidITCODE uses.
        hidden.Value = Convert.ToString(Eval("ITCODE"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control622() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidBatchNo"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control622
        Return ctrl
    End Function

    Public Sub __DataBinding__control622(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Keeps the row's BATCHNO value in a hidden input.
        hidden.Value = Convert.ToString(Eval("BATCHNO"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control623() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExpiryDate"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control623
        Return ctrl
    End Function

    Public Sub __DataBinding__control623(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Reads ITD_EXPDATE by indexing the bound item directly instead of through Eval, so the
        ' item must support lookup by column name. A date value is written in the current
        ' culture's format.
        hidden.Value = Convert.ToString(container.DataItem("ITD_EXPDATE"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control624() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' Static 0 closes the previous cell and opens a 15% cell for the barcode text.
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                       " & vbCrLf & "                                     <td style=""width: 15%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                            ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control624
        Return ctrl
    End Function

    Public Sub __DataBind__control624(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(Eval("PDN_BARCODE"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control625() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBarcode"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control625
        Return ctrl
    End Function

    Public Sub __DataBinding__control625(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Stores the same PDN_BARCODE value that is displayed, read by indexing DataItem, so the
        ' barcode is posted with the form.
        hidden.Value = Convert.ToString(container.DataItem("PDN_BARCODE"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control626() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' Selecting the text on focus means typing replaces the bound quantity instead of
        ' appending to it.
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        ' MaxLength 6 allows at most six characters, for example 999999. Keystrokes are also
        ' filtered by the NumbersOnly client function.
        ctrl.MaxLength = 6
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 89%; text-align: right;")
        ctrl.ID = "txtqty"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control626
        Return ctrl
    End Function

    Public Sub __DataBinding__control626(ByVal sender As Object, ByVal e As EventArgs)
        Dim textBox As HtmlInputText = CType(sender, HtmlInputText)
        Dim container As RepeaterItem = CType(textBox.BindingContainer, RepeaterItem)
        ' Prefills the box with QTY from the data item. A DBNull shows as an empty box.
        textBox.Value = Convert.ToString(Eval("QTY"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control627() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidMRP"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control627
        Return ctrl
    End Function

    Public Sub __DataBinding__control627(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Keeps MRP in a hidden input, formatted with the current culture.
        hidden.Value = Convert.ToString(Eval("MRP"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control628() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidRate"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control628
        Return ctrl
    End Function

    Public Sub __DataBinding__control628(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Keeps RATE in a hidden input, formatted with the current culture.
        hidden.Value = Convert.ToString(Eval("RATE"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control629() As HtmlInputHidden
        ' Builds the hidOrginalMRP hidden input and wires its DataBinding handler the same way as
        ' the other hidden fields in this row.
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOrginalMRP"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control629
        Return ctrl
    End Function
End Class
End Namespace
