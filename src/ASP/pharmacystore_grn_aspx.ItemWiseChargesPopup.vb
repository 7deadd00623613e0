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
    ''' Creates the per-row hidden field hidAmount. Because it is built inside the item template,
    ''' each RepeaterItem gets its own instance, and its value is filled only when that row is
    ''' data-bound.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control511() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ' TemplateControl is set to the page so that the DataBinding handler's Me.Eval resolves
        ' against the page, whose Eval reads the data item the repeater is currently binding.
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control511
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Runs while the repeater binds a row; Eval works only then, because it reads the current data
    ''' item from the binding context and throws outside of it. Convert.ToString turns a null or
    ''' DBNull Amount into an empty string and formats numbers with the server's current culture, so
    ''' 1234.5 becomes "1234,5" under a culture whose decimal separator is a comma; anything reading
    ''' this field back has to expect that format.
    ''' </summary>
    Public Sub __DataBinding__control511(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("Amount"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row edit button. A click posts back and bubbles up to the repeater's
    ''' ItemCommand event with CommandName "EditRow" and, as CommandArgument, the row's Slno set
    ''' during binding.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control512() As ImageButton
        Dim result As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.TemplateControl = Me
        ' The page skin is applied first, so ImageUrl, CssClass and the other values assigned
        ' after it take precedence over any skin settings.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ImageButton1"
        ctrl.ImageUrl = "../Img/Edit.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 1px")
        ctrl.CommandName = "EditRow"
        ctrl.CssClass = "NewButton"
        ctrl.ToolTip = "Edit Item"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control512
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Stores the row's Slno as CommandArgument, which is how a command handler learns which row
    ''' was clicked; a row bound with a null Slno yields an empty argument.
    ''' </summary>
    Public Sub __DataBinding__control512(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As ImageButton = CType(sender, ImageButton)
        container = CType(target.BindingContainer, RepeaterItem)
        target.CommandArgument = Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row delete button. It carries the same Slno argument as the edit button, so a
    ''' command handler can tell the two apart only by CommandName ("DeleteRow" versus "EditRow").
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control513() As ImageButton
        Dim result As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgDelete"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Clear")
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 1px; cursor: pointer;")
        ctrl.CssClass = "NewButton"
        ctrl.ImageUrl = "../Img/cross_close.png"
        ctrl.ToolTip = "Delete Row"
        ctrl.CommandName = "DeleteRow"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control513
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Binds Slno into CommandArgument for the delete command; the value is read back when the
    ''' repeater raises ItemCommand after the click.
    ''' </summary>
    Public Sub __DataBinding__control513(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As ImageButton = CType(sender, ImageButton)
        container = CType(target.BindingContainer, RepeaterItem)
        target.CommandArgument = Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template body, run once per data item with the new RepeaterItem as __ctrl. Controls
    ''' render in the order they are added, so this sequence of AddParsedSubObject calls is the
    ''' row's HTML: the opening literal, the hidden fields and bound literals, then the edit cell,
    ''' the delete cell and the closing tr. Moving a call moves that piece of markup, and the
    ''' literal strings carrying td tags must stay balanced with the controls between them.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control503(ByVal __ctrl As Control)
        Dim rowStart As DataBoundLiteralControl = __BuildControl__control504()
        Dim deleteButton As ImageButton
        Dim hidden1 As HtmlInputHidden
        Dim literal2 As DataBoundLiteralControl
        Dim hidden2, hidden3, hidden4 As HtmlInputHidden
        Dim literal3 As DataBoundLiteralControl
        Dim amountHidden As HtmlInputHidden
        Dim editButton As ImageButton
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowStart)
        hidden1 = __BuildControl__control505()
        parser.AddParsedSubObject(hidden1)
        literal2 = __BuildControl__control506()
        parser.AddParsedSubObject(literal2)
        hidden2 = __BuildControl__control507()
        parser.AddParsedSubObject(hidden2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        hidden3 = __BuildControl__control508()
        parser.AddParsedSubObject(hidden3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        hidden4 = __BuildControl__control509()
        parser.AddParsedSubObject(hidden4)
        literal3 = __BuildControl__control510()
        parser.AddParsedSubObject(literal3)
        amountHidden = __BuildControl__control511()
        parser.AddParsedSubObject(amountHidden)
        ' Closes the cell holding the hidden fields and opens a 1% wide, centred cell with class
        ' hidclass for the edit button.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class='hidclass' style=""width: 1%; text-align: center;"">" & vbCrLf & "                                                "))
        editButton = __BuildControl__control512()
        parser.AddParsedSubObject(editButton)
        ' Same pattern: closes the edit cell and opens an identical cell for the delete button.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class='hidclass' style=""width: 1%; text-align: center;"">" & vbCrLf & "                                                    "))
        deleteButton = __BuildControl__control513()
        parser.AddParsedSubObject(deleteButton)
        ' Closes the delete cell and the table row.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
    End Sub

    ''' <summary>
    ''' First footer cell, a 2% wide spacer holding only a non-breaking space, so it keeps its width
    ''' even though it has no input.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control517() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 2%;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & "                                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Text box for typing the charge name in the entry row; autocomplete off stops the browser's
    ''' own suggestion list from appearing over the field.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control519() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtFChargesName"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory divDicEnable")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 95%")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field starting with an empty value; it and the next two hidden fields post back with
    ''' the form but are never shown to the user.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control520() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFChargesName"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control521() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFChargesCode"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control522() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFAlias"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Second footer cell, 75% wide, holding the charge name box and its three hidden fields; the
    ''' whitespace literals between them only shape the HTML source, not the layout.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control518() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
        Dim nameText As HtmlInputText
        Dim nameHidden, codeHidden, aliasHidden As HtmlInputHidden
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        nameText = __BuildControl__control519()
        parser.AddParsedSubObject(nameText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        nameHidden = __BuildControl__control520()
        parser.AddParsedSubObject(nameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        codeHidden = __BuildControl__control521()
        parser.AddParsedSubObject(codeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        aliasHidden = __BuildControl__control522()
        parser.AddParsedSubObject(aliasHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Amount entry box. Each keypress calls the client-side NumbersOnly function, and because the
    ''' handler returns that function's result, a false return cancels the keystroke.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control524() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtFamount"
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory divDicEnable")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%; text-align: right;")
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden amount field for the entry row, starting empty and posted with the form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control525() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFamount"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Third footer cell, 21% wide, right-aligned with 2px right padding, holding the amount box
    ''' and its hidden field.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control523() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 21%; text-align: right; padding-right: 2px;")
        Dim amountText As HtmlInputText
        Dim amountHidden As HtmlInputHidden
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        amountText = __BuildControl__control524()
        parser.AddParsedSubObject(amountText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        amountHidden = __BuildControl__control525()
        parser.AddParsedSubObject(amountHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden serial number for the entry row. It is given no initial value, so it posts back empty
    ''' unless it is filled in before submit.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control527() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFitemSlno"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Add button of the entry row. Unlike the item-row buttons it has no DataBinding handler and
    ''' no CommandArgument, so the repeater's ItemCommand for "AddRow" arrives from the footer item
    ''' with an empty argument.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control528() As ImageButton
        Dim result As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/OK.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 1px")
        ctrl.CommandName = "AddRow"
        ctrl.CssClass = "NewButton"
        ctrl.ID = "imgAdd"
        ctrl.ToolTip = "Add Item"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fourth footer cell (1% wide, centred) groups the hidden serial number with the add button,
    ''' so both post from the same row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control526() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 1%; text-align: center;")
        Dim slnoHidden As HtmlInputHidden
        Dim addButton As ImageButton
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        slnoHidden = __BuildControl__control527()
        parser.AddParsedSubObject(slnoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        addButton = __BuildControl__control528()
        parser.AddParsedSubObject(addButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Clear button of the entry row; it raises the repeater's ItemCommand with CommandName
    ''' "ClearTxt" and an empty argument.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control530() As ImageButton
        Dim result As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/Clear.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 1px")
        ctrl.CommandName = "ClearTxt"
        ctrl.CssClass = "NewButton"
        ctrl.ID = "ImageButton4"
        ctrl.ToolTip = "Clear"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fifth footer cell, 1% wide and centred, holding only the clear button.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control529() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 1%; text-align: center;")
        Dim clearButton As ImageButton
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        clearButton = __BuildControl__control530()
        parser.AddParsedSubObject(clearButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Adds the footer row's cells in display order. Their widths are 2%, 75%, 21%, 1% and 1%,
    ''' which sum to 100%, so adding a cell or changing a width means rebalancing the others.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control516(ByVal __ctrl As HtmlTableCellCollection)
        Dim cell1 As HtmlTableCell = __BuildControl__control517()
        __ctrl.Add(cell1)
        Dim cell2 As HtmlTableCell = __BuildControl__control518()
        __ctrl.Add(cell2)
        Dim cell3 As HtmlTableCell = __BuildControl__control523()
        __ctrl.Add(cell3)
        Dim cell4 As HtmlTableCell = __BuildControl__control526()
        __ctrl.Add(cell4)
        Dim cell5 As HtmlTableCell = __BuildControl__control529()
        __ctrl.Add(cell5)
    End Sub

    ''' <summary>
    ''' Builds the footer's entry row. Its cells go through the Cells collection rather than parsed
    ''' markup, so every child added here must be an HtmlTableCell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control515() As HtmlTableRow
        Dim result As HtmlTableRow
        Dim ctrl As HtmlTableRow = New HtmlTableRow()
        ctrl.TemplateControl = Me
        ctrl.BgColor = "#f0efef"
        ctrl.ID = "lstrow"
        __BuildControl__control516(ctrl.Cells)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Footer template body, instantiated once per binding with the footer RepeaterItem as __ctrl.
    ''' It adds the entry row and then emits the closing tbody and table tags after it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control514(ByVal __ctrl As Control)
        Dim row As HtmlTableRow
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        row = __BuildControl__control515()
        parser.AddParsedSubObject(row)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </tbody> </table>" & vbCrLf & "                                    "))
    End Sub

    ''' <summary>
    ''' Creates the charges repeater. The page field is assigned first so rptOtherChargesForItem
    ''' refers to this instance. Each template is a CompiledTemplateBuilder whose method runs every
    ''' time the repeater instantiates that template: header and footer once per binding, the item
    ''' template once per data item.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrptOtherChargesForItem() As Repeater
        Dim result As Repeater
        Dim ctrl As Repeater = New Repeater()
        rptOtherChargesForItem = ctrl
        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control502))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control503))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control514))
        ctrl.ID = "rptOtherChargesForItem"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Content of the update panel: the hidden mode field, then a 100px-high div with vertical
    ''' scrolling around the repeater, so a long charge list scrolls inside the popup instead of
    ''' stretching it. The mode field sits inside the panel, so it is re-rendered together with the
    ''' repeater on a partial postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control501(ByVal __ctrl As Control)
        Dim modeHidden As HtmlInputHidden
        Dim chargesRepeater As Repeater
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        modeHidden = __BuildControlhdnOtherChargesForItemMode()
        parser.AddParsedSubObject(modeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div style=""height: 100px; overflow-y: auto;margin-top:4em;"" id=""divOtherChargeScroll"" >" & vbCrLf & "                                "))
        chargesRepeater = __BuildControlrptOtherChargesForItem()
        parser.AddParsedSubObject(chargesRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Update panel around the charges list; on an asynchronous postback that targets it, only its
    ''' content template is re-rendered and replaced in the browser.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlupdOtherChargesForItem() As UpdatePanel
        Dim result As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        updOtherChargesForItem = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control501))
        ctrl.ID = "updOtherChargesForItem"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Select button for the popup, floated right with a fixed 100px width. It has no command name,
    ''' so it posts back as an ordinary Button and raises its own Click event.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNselectItemOtherCharges() As Button
        Dim result As Button
        Dim ctrl As Button = New Button()
        BTNselectItemOtherCharges = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNselectItemOtherCharges"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px; width: 100px;")
        ctrl.CssClass = "NewButton btnhide"
        ctrl.Text = "Select[Alt+O]"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Second select button with the same style. AccessKey "L" renders as an accesskey attribute,
    ''' so the browser's keyboard shortcut for L presses it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNselectItemOtherChargesItemWise() As Button
        Dim result As Button
        Dim ctrl As Button = New Button()
        BTNselectItemOtherChargesItemWise = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNselectItemOtherChargesItemWise"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px; width: 100px;")
        ctrl.CssClass = "NewButton btnhide"
        ctrl.AccessKey = "L"
        ctrl.Text = "Select[Alt+L]"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the popup container. Visible is False, so the div and everything in it are not
    ''' rendered at all until server code sets Visible to True on a postback. The style centres it:
    ''' top and left at 50% put its corner at the middle of the page, translate(-50%,-50%) shifts it
    ''' back by half its own size, and z-index 1 lifts it above content in normal stacking.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivOtherChargesForItem() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divOtherChargesForItem = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divOtherChargesForItem"
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%;overflow: hidden; position: absolute; top: 50%; left:50%;z-index:1;transform:translate(-50%,-50%)")
        Dim closeButton As ImageButton
        Dim chargesPanel As UpdatePanel
        Dim selectButton, selectItemWiseButton As Button
        Dim parser As IParserAccessor = ctrl
        ' Static markup for the top of the popup is read from the page's string resource by offset
        ' and length rather than held here as a literal string; the second resource block below
        ' works the same way.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(250924, 266, True))
        closeButton = __BuildControlImgOtherChargesClose()
        parser.AddParsedSubObject(closeButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(251190, 299, True))
        chargesPanel = __BuildControlupdOtherChargesForItem()
        parser.AddParsedSubObject(chargesPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        selectButton = __BuildControlBTNselectItemOtherCharges()
        parser.AddParsedSubObject(selectButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        selectItemWiseButton = __BuildControlBTNselectItemOtherChargesItemWise()
        parser.AddParsedSubObject(selectItemWiseButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Image button stored in the page field btnCloseApplyCommonCharges, showing a white close icon
    ''' with an empty Style attribute. It has no command name, so a click is handled through its own
    ''' Click event.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnCloseApplyCommonCharges() As ImageButton
        Dim result As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        btnCloseApplyCommonCharges = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "")
        ctrl.ID = "btnCloseApplyCommonCharges"
        ctrl.ImageUrl = "../Img/whiteclose.png"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Template whose entire content is one block of static markup from the page's string resource,
    ''' so it has no controls to find or bind.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control531(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(251489, 1276, True))
    End Sub

    ''' <summary>
    ''' Literal mixing fixed markup with one bound value. With 2 static strings and 1 data-bound
    ''' string, it renders static 0, then bound 0, then static 1. For Slno 3 it outputs the row
    ''' opening and the 2% cell opening, then "3", then a line break and indentation.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control533() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                    <td style=""width: 2%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control533
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the bound slot with Slno during the row's data binding; a null Slno renders as an
    ''' empty cell.
    ''' </summary>
    Public Sub __DataBind__control533(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Hidden field carrying the row's Slno, so the value posts back with the form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control534() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSlno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control534
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control534(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Second mixed literal: it closes the serial-number cell, opens a 75% cell, and places the
    ''' charge name between its static strings.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control535() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 75%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control535
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Puts ChargesName into the visible cell. Binding runs per row, so each row shows its own
    ''' charge name.
    ''' </summary>
    Public Sub __DataBind__control535(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("ChargesName"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Hidden field holding the same ChargesName as the visible text, so the name posts back with
    ''' the form even though the cell itself is plain text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control536() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidChargesName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control536
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies ChargesName into the hidden field during binding. This handler and the literal above
    ''' both call Eval on the same field name, so renaming that column means changing both.
    ''' </summary>
    Public Sub __DataBinding__control536(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("ChargesName"), CultureInfo.CurrentCulture)
    End Sub
End Class
End Namespace
