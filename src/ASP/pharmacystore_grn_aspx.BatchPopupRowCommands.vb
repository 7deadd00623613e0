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
        ''' Runs when the hidden MRP input in a repeater row is data-bound. The BindingContainer
        ''' cast requires the input to sit inside a RepeaterItem, and any other container throws
        ''' InvalidCastException. Eval reads "MRP" from the data item currently being bound, so this
        ''' works only during a DataBind call. A null or DBNull field becomes an empty string.
        ''' Numbers use the request's current culture, so 12.5 renders as "12,5" where the decimal
        ''' separator is a comma.
        ''' </summary>
        Public Sub __DataBinding__control368(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("MRP"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the hidden input hidUnitMRP for one repeater row. Each RepeaterItem is a naming
        ''' container, so every row reuses this ID while its rendered client name stays distinct per
        ''' row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control369() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidUnitMRP"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control369
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Copies "MRPqtyUnit" from the current row's data item into hidUnitMRP. Null fields become
        ''' an empty string, and numbers use the current culture's format, as in the MRP handler
        ''' above.
        ''' </summary>
        Public Sub __DataBinding__control369(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("MRPqtyUnit"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the visible txtcalvalue text box. Its attributes go through IAttributeAccessor
        ''' and render verbatim, so the script functions they name must exist in the page's client
        ''' code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control370() As HtmlInputText
            Dim control As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
            ' readonly stops the user typing, but the box can still take focus, so the onblur call
            ' still runs when focus leaves it. The onkeypress filter only takes effect if client
            ' script removes readonly.
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
            ctrl.ID = "txtcalvalue"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control370
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Fills txtcalvalue from "CalculatedValue". The hidden hidCalculatedValue below is bound
        ''' from the same field, so right after binding both hold identical text and can differ only
        ''' through client script.
        ''' </summary>
        Public Sub __DataBinding__control370(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputText = CType(sender, HtmlInputText)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("CalculatedValue"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidCalculatedValue, the hidden companion of txtcalvalue in the same row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control371() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCalculatedValue"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control371
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Uses the same field and culture formatting as the txtcalvalue handler, so both inputs
        ''' start equal.
        ''' </summary>
        Public Sub __DataBinding__control371(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("CalculatedValue"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the hidden hidOtherChargesCalculated input for the row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control372() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidOtherChargesCalculated"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control372
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Stores the row's "OtherChargesCalculated" value as text, or an empty string when the
        ''' field is null.
        ''' </summary>
        Public Sub __DataBinding__control372(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("OtherChargesCalculated"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the "OC" button. A click posts back, and because a Button bubbles its command,
        ''' the enclosing repeater receives an ItemCommand with CommandName
        ''' "CallOtherChargeItemWise" and the row number set during binding.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control373() As Button
            Dim control As Button
            Dim ctrl As New Button()
            ctrl.TemplateControl = Me
            ' Applies any theme skin for Button before the explicit settings below, so those
            ' settings win over the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CommandName = "CallOtherChargeItemWise"
            ctrl.ID = "BTNaddOtherCharges"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer;")
            ctrl.Text = "OC"
            ctrl.CssClass = "NewButton"
            ctrl.ToolTip = "Other Charges"
            ctrl.Font.Bold = True
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control373
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Gives the OC button a one-based row number. For example, the third row (ItemIndex 2)
        ''' gets CommandArgument "3", so a command handler must subtract 1 to index the repeater's
        ''' Items collection.
        ''' </summary>
        Public Sub __DataBinding__control373(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As Button = CType(sender, Button)
            container = CType(target.BindingContainer, RepeaterItem)
            target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the edit image button. Its inline style hides it with display: none, so it is
        ''' usable only if client script shows it; it then sends CommandName "EditRow".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control374() As ImageButton
            Dim control As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButton1"
            ctrl.ImageUrl = "../Img/Edit.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 1px; margin-top: 1px; display: none;")
            ctrl.CommandName = "EditRow"
            ctrl.CssClass = "NewButton"
            ctrl.ToolTip = "Edit Item"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control374
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Sets the same one-based row number as the OC button, so EditRow and
        ''' CallOtherChargeItemWise commands from one row carry equal arguments.
        ''' </summary>
        Public Sub __DataBinding__control374(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As ImageButton = CType(sender, ImageButton)
            container = CType(target.BindingContainer, RepeaterItem)
            target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the visible delete image button, which sends CommandName "DeleteRow".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control375() As ImageButton
            Dim control As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "imgDelete"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Clear")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 1px; cursor: pointer; margin-top: 1px;")
            ctrl.CssClass = "NewButton"
            ctrl.ImageUrl = "../Img/clear.png"
            ctrl.ToolTip = "Delete Row"
            ctrl.CommandName = "DeleteRow"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control375
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Sets the one-based row number, for example "1" for the first row. A DeleteRow handler
        ''' maps it back with ItemIndex = argument - 1.
        ''' </summary>
        Public Sub __DataBinding__control375(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As ImageButton = CType(sender, ImageButton)
            container = CType(target.BindingContainer, RepeaterItem)
            target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds a second, hidden "OC" button with no CommandName and no data-binding handler. A
        ''' click would therefore bubble a command with an empty name and an empty argument.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control376() As Button
            Dim control As Button
            Dim ctrl As New Button()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BTNoc"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer; display: none;")
            ctrl.CssClass = "NewButton"
            ctrl.Text = "OC"
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Header template for the nested other-charges repeater. It emits one block of static
        ''' markup read from the page's resources, located by an offset and a length, with the
        ''' ASCII-only flag set.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control378(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(246428, 1220, True))
        End Sub

        ''' <summary>
        ''' Builds the first part of an item row. A DataBoundLiteralControl with two static strings
        ''' and one bound slot renders as static 0, bound 0, static 1. Here that is the row and
        ''' first-cell opening, then the serial number, then indentation.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control380() As DataBoundLiteralControl
            Dim control As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                            <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                                                <td style=""width: 2%;"">" & vbCrLf & "                                                                    ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                    ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control380
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Puts the item's "Slno" into the bound slot; a null value leaves the cell empty.
        ''' </summary>
        Public Sub __DataBind__control380(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Eval("Slno"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidSlno, which carries the same serial number as the visible cell so the value is
        ''' posted back with the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control381() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSlno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control381
            control = ctrl
            Return control
        End Function

        Public Sub __DataBinding__control381(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("Slno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the first cell and opens the 75%-wide second cell; the bound slot between them
        ''' receives the charge name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control382() As DataBoundLiteralControl
            Dim control As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                </td>" & vbCrLf & "                                                                <td style=""width: 75%;"">" & vbCrLf & "                                                                    ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                    ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control382
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Writes the current item's "ChargesName" as the visible text of the second cell.
        ''' </summary>
        Public Sub __DataBind__control382(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Eval("ChargesName"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidChargesName, the posted copy of the visible charge name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control383() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidChargesName"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control383
            control = ctrl
            Return control
        End Function

        Public Sub __DataBinding__control383(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("ChargesName"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidChargesCode, which posts the charge code; the row shows no visible counterpart
        ''' for it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control384() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidChargesCode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control384
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Binds the code from "ChargesCode", with null turning into an empty string.
        ''' </summary>
        Public Sub __DataBinding__control384(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("ChargesCode"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidAlias, whose value comes from the "ChargesAlias" field rather than a field
        ''' matching its ID.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control385() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAlias"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control385
            control = ctrl
            Return control
        End Function

        Public Sub __DataBinding__control385(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("ChargesAlias"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the second cell and opens the right-aligned, 21%-wide third cell that shows the
        ''' amount.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control386() As DataBoundLiteralControl
            Dim control As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                </td>" & vbCrLf & "                                                                <td style=""width: 21%; text-align: right;"">" & vbCrLf & "                                                                    ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                    ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control386
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Writes "Amount" with the current culture's number format. The hidAmount handler uses the
        ''' same conversion, so displayed and posted values match in format.
        ''' </summary>
        Public Sub __DataBind__control386(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Eval("Amount"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidAmount, the posted copy of the row's amount.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control387() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAmount"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control387
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Binds the amount text; null or DBNull gives an empty string.
        ''' </summary>
        Public Sub __DataBinding__control387(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("Amount"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Assembles one other-charges row in render order. The first cell holds the serial number
        ''' and hidSlno, the second holds the name and the hidden name, code and alias, and the
        ''' third holds the amount and hidAmount. The literals carry the opening and closing tr/td
        ''' tags, so an added or moved control must stay between the right literals or the row's
        ''' HTML breaks.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control379(__ctrl As Control)
            Dim slnoLiteral As DataBoundLiteralControl = __BuildControl__control380()
            Dim hidSlnoControl As HtmlInputHidden
            Dim chargesNameLiteral As DataBoundLiteralControl
            Dim hidChargesNameControl, hidChargesCodeControl, hidAliasControl As HtmlInputHidden
            Dim amountLiteral As DataBoundLiteralControl
            Dim hidAmountControl As HtmlInputHidden
            ' Each AddParsedSubObject call appends to the container's child list, so the call
            ' order below is the output order.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(slnoLiteral)
            hidSlnoControl = __BuildControl__control381()
            parser.AddParsedSubObject(hidSlnoControl)
            chargesNameLiteral = __BuildControl__control382()
            parser.AddParsedSubObject(chargesNameLiteral)
            hidChargesNameControl = __BuildControl__control383()
            parser.AddParsedSubObject(hidChargesNameControl)
            ' These plain literals only add indentation between adjacent hidden inputs that have
            ' no bound literal between them.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
            hidChargesCodeControl = __BuildControl__control384()
            parser.AddParsedSubObject(hidChargesCodeControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
            hidAliasControl = __BuildControl__control385()
            parser.AddParsedSubObject(hidAliasControl)
            amountLiteral = __BuildControl__control386()
            parser.AddParsedSubObject(amountLiteral)
            hidAmountControl = __BuildControl__control387()
            parser.AddParsedSubObject(hidAmountControl)
            ' Closes the third cell and the row. The three cell widths of 2%, 75% and 21% total
            ' 98%.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                </td>" & vbCrLf & "                                                            </tr>" & vbCrLf & "                                                        "))
        End Sub

        ''' <summary>
        ''' Footer template: closes tbody and table after the last row; header, rows and footer
        ''' render in that order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control388(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            </tbody> </table>" & vbCrLf & "                                                        "))
        End Sub

        ''' <summary>
        ''' Builds the nested repeater rptItemOtherChargesInBatchRow. Each template method runs once
        ''' per header, once per item and once per footer when the repeater creates its items, each
        ''' time against a fresh container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control377() As Repeater
            Dim control As Repeater
            Dim ctrl As New Repeater()
            ctrl.TemplateControl = Me
            ' CompiledTemplateBuilder wraps each method so that instantiating the template calls
            ' it with the new container as its argument.
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control378))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control379))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control388))
            ctrl.ID = "rptItemOtherChargesInBatchRow"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control377
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Runs inside an outer RepeaterItem, so Eval reads the outer row's "OtherChargesList" and
        ''' each outer row gets its own list of charges. The DataBinding event fires before the
        ''' repeater enumerates its source, so the DataSource is set in time.
        ''' </summary>
        Public Sub __DataBinding__control377(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As Repeater = CType(sender, Repeater)
            container = CType(target.BindingContainer, RepeaterItem)
            ' The value is assigned as returned, so it must be a type the Repeater accepts as a
            ' data source, such as an enumerable list.
            target.DataSource = Eval("OtherChargesList")
        End Sub

        ''' <summary>
        ''' Header for a second charges list whose rows are built by the methods that follow. Like
        ''' the first header, it is a block of static markup read from resources at a given offset
        ''' and length.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control390(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(247648, 1198, True))
        End Sub

        ''' <summary>
        ''' Opens a row and its first cell for this list, matching the layout of the first list's
        ''' row opener.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control392() As DataBoundLiteralControl
            Dim control As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                            <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                                                <td style=""width: 2%;"">" & vbCrLf & "                                                                    ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                    ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control392
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Writes the serial number from "Slno" into the first cell.
        ''' </summary>
        Public Sub __DataBind__control392(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Eval("Slno"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidSlno again. Repeating the first list's ID is allowed because each row is its
        ''' own naming container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control393() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSlno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control393
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Binds the serial number with the same null-to-empty and culture rules as the visible
        ''' cell.
        ''' </summary>
        Public Sub __DataBinding__control393(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("Slno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the first cell and opens the 75%-wide second cell for the charge name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control394() As DataBoundLiteralControl
            Dim control As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                </td>" & vbCrLf & "                                                                <td style=""width: 75%;"">" & vbCrLf & "                                                                    ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                    ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control394
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Writes "ChargesName" into the second cell of this list's row.
        ''' </summary>
        Public Sub __DataBind__control394(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Eval("ChargesName"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidChargesName for the second list, the posted copy of the visible name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control395() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidChargesName"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control395
            control = ctrl
            Return control
        End Function

        Public Sub __DataBinding__control395(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("ChargesName"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidChargesCode for the second list; its value is set only during data binding.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control396() As HtmlInputHidden
            Dim control As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidChargesCode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control396
            control = ctrl
            Return control
        End Function

        ''' <summary>
        ''' Binds "ChargesCode" from the current row's data item, giving an empty string for null.
        ''' </summary>
        Public Sub __DataBinding__control396(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Eval("ChargesCode"), CultureInfo.CurrentCulture)
        End Sub

    End Class
End Namespace
