Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN


    ''' <summary>
    ''' Builds the item grid of this page: the updPanel1 update panel, its bordered divGrnItems
    ''' container, and the rptGrnItems repeater, plus the handlers that fill each repeated row.
    ''' Control passes top-down: __BuildControlupdPanel1 registers __BuildControl__control13 as its
    ''' content template, which builds divGrnItems, which adds eight hidden inputs, btnshowbatch and
    ''' then the repeater. The repeater keeps builder delegates for its header, item and footer and
    ''' runs them only when it creates those parts. During binding, each row handler reads one named
    ''' column with Me.Eval and writes it into a literal slot or a hidden input. The order of the
    ''' AddParsedSubObject calls is the render order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control222() As ImageButton
        Dim result As ImageButton
        Dim button As New ImageButton()
        ' Applying the stylesheet skin before the explicit assignments lets the ImageUrl, CssClass
        ' and ToolTip below take precedence over any skin value for the same property.
        button.ApplyStyleSheetSkin(Me)
        button.ImageUrl = "../Img/Clear.png"
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 1px")
        ' Inside the repeater footer, a click raises the button's command and bubbles it to
        ' rptGrnItems' ItemCommand event with this CommandName. Any handler must compare against
        ' the exact string ClearTxt.
        button.CommandName = "ClearTxt"
        button.CssClass = "NewButton"
        ' Each call returns a new button, and the repeater builds the footer once per creation.
        ' The ID ImageButton4 is unique only inside the footer's RepeaterItem naming container.
        button.ID = "ImageButton4"
        button.ToolTip = "Clear"
        result = button
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control221() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        ' Sets the class attribute to an empty string, so the td renders an empty class attribute
        ' rather than none.
        CType(cell, IAttributeAccessor).SetAttribute("class", "")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 1%; text-align: center;")
        Dim button As ImageButton
        Dim parser As IParserAccessor = cell
        ' The two literals only reproduce source indentation around the button and add no visible
        ' content.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        button = __BuildControl__control222()
        parser.AddParsedSubObject(button)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        result = cell
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control223() As HtmlTableCell
        Dim result As HtmlTableCell
        ' An empty td with no ID or children. It is the last column of the footer row.
        Dim cell As New HtmlTableCell("td")
        result = cell
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control168(ByVal cells As HtmlTableCellCollection)
        Dim cell1 As HtmlTableCell = __BuildControl__control169()
        cells.Add(cell1)
        ' Cells ten to fifteen are declared together and assigned further down. This changes
        ' nothing about the order in which cells are added.
        Dim cell10, cell11, cell12, cell13, cell14, cell15 As HtmlTableCell
        Dim cell2 As HtmlTableCell = __BuildControl__control170()
        cells.Add(cell2)
        Dim cell3 As HtmlTableCell = __BuildControl__control171()
        cells.Add(cell3)
        Dim cell4 As HtmlTableCell = __BuildControl__control174()
        cells.Add(cell4)
        Dim cell5 As HtmlTableCell = __BuildControl__control178()
        cells.Add(cell5)
        Dim cell6 As HtmlTableCell = __BuildControl__control180()
        cells.Add(cell6)
        Dim cell7 As HtmlTableCell = __BuildControl__control196()
        cells.Add(cell7)
        Dim cell8 As HtmlTableCell = __BuildControl__control200()
        cells.Add(cell8)
        Dim cell9 As HtmlTableCell = __BuildControl__control202()
        cells.Add(cell9)
        cell10 = __BuildControl__control214()
        cells.Add(cell10)
        cell11 = __BuildControl__control215()
        cells.Add(cell11)
        cell12 = __BuildControl__control216()
        cells.Add(cell12)
        cell13 = __BuildControl__control218()
        cells.Add(cell13)
        ' Cell fourteen holds the ClearTxt image button, and cell fifteen is the empty closing
        ' cell. Both builders appear in this file.
        cell14 = __BuildControl__control221()
        cells.Add(cell14)
        cell15 = __BuildControl__control223()
        cells.Add(cell15)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control167() As HtmlTableRow
        Dim result As HtmlTableRow
        Dim row As New HtmlTableRow()
        ' Ties the row to this page as its template control, like the other server controls built
        ' here.
        row.TemplateControl = Me
        row.BgColor = "#f0efef"
        ' The item markup also prints id="lstrow" as plain text. This server-side row sits inside
        ' the footer's RepeaterItem, so its rendered client id carries the repeater prefix.
        row.ID = "lstrow"
        CType(row, IAttributeAccessor).SetAttribute("class", "lstrowgrndetl")
        ' The cells go straight into row.Cells instead of through a parser, so the row contains
        ' exactly the cells added by __BuildControl__control168 and no whitespace literals.
        __BuildControl__control168(row.Cells)
        result = row
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control166(ByVal parentControl As Control)
        Dim row As HtmlTableRow
        Dim parser As IParserAccessor = parentControl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
        row = __BuildControl__control167()
        parser.AddParsedSubObject(row)
        ' These closing tbody and table tags end the grid table in the output. The repeater's
        ' earlier output therefore has to open a table and tbody for the HTML to nest.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    </tbody> </table>" & vbCrLf & "                                                "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlrptGrnItems() As Repeater
        Dim result As Repeater
        Dim repeater As New Repeater()
        ' Assigns the page field first, so the repeater is reachable through rptGrnItems as soon
        ' as this builder has run.
        rptGrnItems = repeater
        ' Each CompiledTemplateBuilder only wraps a delegate. The repeater calls the header
        ' builder once, the item builder once per data row, and the footer builder once, each into
        ' a new RepeaterItem. For example, binding three rows creates one header, three items and
        ' one footer.
        repeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control14))
        repeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control15))
        repeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control166))
        ' The ID is set after the templates. It is the prefix for the client ids of every control
        ' created inside those templates.
        repeater.ID = "rptGrnItems"
        result = repeater
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivGrnItems() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        ' This field is assigned only when updPanel1's content template runs, because
        ' __BuildControl__control13 is the only caller of this builder.
        divGrnItems = div
        div.TemplateControl = Me
        div.ID = "divGrnItems"
        CType(div, IAttributeAccessor).SetAttribute("class", "LGBorder")
        ' The inline style fixes the container at 150px high and floats it left, with 2px padding
        ' inside the LGBorder class.
        CType(div, IAttributeAccessor).SetAttribute("style", "width: 99.5%; float: left; height: 150px; padding: 2px;")
        Dim modeHidden As HtmlInputHidden
        Dim repeater As Repeater
        Dim lastEditHidden, savedBatchesHidden, savedItemsHidden, popupBatchModeHidden, itemCodeHidden, itemNameHidden As HtmlInputHidden
        Dim showBatchButton As Button
        Dim slnoHidden As HtmlInputHidden
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl("                                           " & vbCrLf & "                                            "))
        ' The hidden inputs render before the repeater rows. Their values post back with the form,
        ' and a partial refresh of updPanel1 re-renders them with whatever values server code has
        ' set.
        modeHidden = __BuildControlhdnMode()
        parser.AddParsedSubObject(modeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        lastEditHidden = __BuildControlhdnLastEditItem()
        parser.AddParsedSubObject(lastEditHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        savedBatchesHidden = __BuildControlhdnSavedBatches()
        parser.AddParsedSubObject(savedBatchesHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        savedItemsHidden = __BuildControlhdnSavedItems()
        parser.AddParsedSubObject(savedItemsHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        popupBatchModeHidden = __BuildControlhdnpopupbatchmode()
        parser.AddParsedSubObject(popupBatchModeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        itemCodeHidden = __BuildControlhiddenIteCode()
        parser.AddParsedSubObject(itemCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        itemNameHidden = __BuildControlhiddenItemName()
        parser.AddParsedSubObject(itemNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ' btnshowbatch is a server Button placed among the hidden fields inside the same update
        ' panel, so its postback can refresh this panel.
        showBatchButton = __BuildControlbtnshowbatch()
        parser.AddParsedSubObject(showBatchButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        slnoHidden = __BuildControlhdnslno()
        parser.AddParsedSubObject(slnoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        ' The repeater is the last child of the div, after every hidden field and the button.
        repeater = __BuildControlrptGrnItems()
        parser.AddParsedSubObject(repeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        result = div
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal parentControl As Control)
        Dim div As HtmlGenericControl
        Dim parser As IParserAccessor = parentControl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        div = __BuildControldivGrnItems()
        parser.AddParsedSubObject(div)
        parser.AddParsedSubObject(New LiteralControl("                                          " & vbCrLf & "                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlupdPanel1() As UpdatePanel
        Dim result As UpdatePanel
        Dim panel As New UpdatePanel()
        updPanel1 = panel
        ' TemplateControl ties the panel to this page. Its content is created from
        ' __BuildControl__control13 when the panel instantiates its template, not inside this
        ' method.
        panel.TemplateControl = Me
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control13))
        panel.ID = "updPanel1"
        result = panel
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnDisplayEnteredBatchMode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        ' The field is set before the other properties, so page code sees the same instance this
        ' method configures.
        hdnDisplayEnteredBatchMode = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnDisplayEnteredBatchMode"
        ' Starts empty. It carries whatever value client or server code writes later.
        hidden.Value = ""
        result = hidden
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control226() As Label
        Dim result As Label
        Dim label As New Label()
        label.TemplateControl = Me
        ' The skin is applied first, so the explicit ID and Text below override skin values.
        label.ApplyStyleSheetSkin(Me)
        label.ID = "lblCGST"
        label.Text = "CGST"
        result = label
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control227() As HtmlTableCell
        Dim result As HtmlTableCell
        ' Built as a server-side th so code can address it by the ID thSGSTRate. By contrast, the
        ' CGST header is literal markup wrapped around a Label.
        Dim cell As New HtmlTableCell("th")
        cell.TemplateControl = Me
        cell.ID = "thSGSTRate"
        ' The sgst class and right alignment are attributes on this cell only. The SGST caption is
        ' a literal child, not a Label.
        CType(cell, IAttributeAccessor).SetAttribute("class", "sgst")
        CType(cell, IAttributeAccessor).SetAttribute("style", "text-align: right;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("SGST" & vbCrLf & "                                                                "))
        result = cell
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control225(ByVal parentControl As Control)
        Dim label As Label
        Dim cell As HtmlTableCell
        Dim parser As IParserAccessor = parentControl
        ' CreateResourceBasedLiteralControl pulls a block of static markup from the page's string
        ' resource. It depends on the resource pointer that FrameworkInitialize sets, so it can
        ' run only after that call.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(236585, 2420, True))
        label = __BuildControl__control226()
        parser.AddParsedSubObject(label)
        ' This literal closes the th element that wraps lblCGST, so the SGST cell that follows
        ' starts a new header column.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                </th>" & vbCrLf & "                                                                "))
        cell = __BuildControl__control227()
        parser.AddParsedSubObject(cell)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(239005, 1158, True))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control229() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        ' Holds two static strings and one bound string, rendered as static 0, bound 0, static 1.
        ' With Slno 3, the output is the opening tr and right-aligned td, then 3, then a newline
        ' and indentation.
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                    <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        literal.SetStaticString(1, vbCrLf & "                                                            ")
        ' The bound slot stays empty until DataBinding fires for the RepeaterItem that contains
        ' this literal.
        AddHandler literal.DataBinding, AddressOf __DataBind__control229
        result = literal
        Return result
    End Function

    ''' <summary>
    ''' Runs once per item while the repeater binds. Me.Eval reads from the data item currently
    ''' being bound, so calling this outside a data-binding pass fails.
    ''' </summary>
    Public Sub __DataBind__control229(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        ' The cast expects the DataBoundLiteralControl built by __BuildControl__control229, the
        ' only control this handler is attached to.
        Dim literal As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        container = DirectCast(literal.BindingContainer, RepeaterItem)
        ' Convert.ToString turns Nothing or DBNull into an empty string, so a row with no Slno
        ' renders an empty cell instead of throwing.
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control230() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidSlno"
        ' The value is filled only on DataBinding. A recreated row that is not rebound keeps the
        ' value restored from the postback.
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control230
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control230(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' Writes the same Slno into hidSlno, so the row's number posts back with the form
        ' alongside the visible text from __DataBind__control229.
        hidden.Value = Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control231() As CheckBox
        Dim result As CheckBox
        Dim checkBox As New CheckBox()
        checkBox.TemplateControl = Me
        checkBox.ApplyStyleSheetSkin(Me)
        checkBox.ID = "chkofferitem"
        ' Disabled, so the box only displays the offeritem flag. Browsers do not submit disabled
        ' inputs, so its state does not come back on postback.
        checkBox.Enabled = False
        AddHandler checkBox.DataBinding, AddressOf __DataBinding__control231
        result = checkBox
        Return result
    End Function

    Public Sub __DataBinding__control231(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim checkBox As CheckBox = DirectCast(sender, CheckBox)
        container = DirectCast(checkBox.BindingContainer, RepeaterItem)
        ' CBool turns Nothing into False, but a DBNull offeritem throws InvalidCastException and
        ' stops the bind for that row.
        checkBox.Checked = CBool(Me.Eval("offeritem"))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control232() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        ' Static 0 begins with </td>, so it relies on a td left open by the markup before it, and
        ' then opens the batch number cell.
        literal.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style="""">" & vbCrLf & "                                                            ")
        literal.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control232
        result = literal
        Return result
    End Function

    Public Sub __DataBind__control232(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        container = DirectCast(literal.BindingContainer, RepeaterItem)
        ' BatchNo goes into the visible cell text. __DataBinding__control233 puts the same column
        ' into hidBatchNo.
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("BatchNo"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control233() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidBatchNo"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control233
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control233(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' hidBatchNo mirrors the visible batch number, so the row's batch posts back with the
        ' form.
        hidden.Value = Convert.ToString(Me.Eval("BatchNo"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control234() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidItcSlno"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control234
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control234(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' ItcSlno is carried only in this hidden input and never appears as visible cell text in
        ' the literals here.
        hidden.Value = Convert.ToString(Me.Eval("ItcSlno"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control235() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidItcFlag"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control235
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control235(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' ItcFlag, like ItcSlno, PdcType and BatchRequired, exists in the row only as a hidden
        ' value for round trips.
        hidden.Value = Convert.ToString(Me.Eval("ItcFlag"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control236() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidPdcType"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control236
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control236(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(Me.Eval("PdcType"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control237() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidBatchRequired"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control237
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control237(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' BatchRequired reaches the page only as text. A Boolean column becomes True or False, and
        ' any consumer must compare against that text.
        hidden.Value = Convert.ToString(Me.Eval("BatchRequired"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control238() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnmedstock"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control238
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control238(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' The column name medstockqty differs from the control ID hdnmedstock. Renaming either one
        ' must keep this Eval key equal to the data source column name.
        hidden.Value = Convert.ToString(Me.Eval("medstockqty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control239() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidBSaved"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control239
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control239(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' A Boolean True in IsBSaved is written as the text True, which is what posts back in
        ' hidBSaved.
        hidden.Value = Convert.ToString(Me.Eval("IsBSaved"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control240() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidQtyEdit"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control240
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control240(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' QtyEdit is copied as text into hidQtyEdit. A DBNull value gives an empty string.
        hidden.Value = Convert.ToString(Me.Eval("QtyEdit"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control241() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        ' Unlike the other cell openers, this static string adds an extra blank line, which
        ' changes only whitespace in the output.
        literal.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style="""">" & vbCrLf & vbCrLf & "                                                            ")
        literal.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control241
        result = literal
        Return result
    End Function

    Public Sub __DataBind__control241(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        container = DirectCast(literal.BindingContainer, RepeaterItem)
        ' ExpDate goes through Convert.ToString with the current culture. A DateTime therefore
        ' renders in that culture's general date and time pattern, including a time part, and the
        ' visible text varies with the request culture.
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("ExpDate"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control242() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidExpDate"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control242
        result = hidden
        Return result
    End Function

    Public Sub __DataBinding__control242(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        ' hidExpDate gets the same culture-formatted text. Server code that parses it back has to
        ' use the same culture, or day and month can swap or the parse can fail.
        hidden.Value = Convert.ToString(Me.Eval("ExpDate"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control243() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        ' Opens a right-aligned td for the quantity, after closing the expiry cell.
        literal.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        literal.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control243
        result = literal
        Return result
    End Function

    Public Sub __DataBind__control243(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        container = DirectCast(literal.BindingContainer, RepeaterItem)
        ' Qty uses the current culture's decimal separator. For example, a Decimal 12.5 renders as
        ' 12.5 under en-US but as 12,5 under de-DE.
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("Qty"), CultureInfo.CurrentCulture))
    End Sub
End Class
End Namespace
