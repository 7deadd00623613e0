Option Strict On
Option Explicit On


Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN


    ''' <summary>
    ''' Builds the server-side control tree for a hidden popup that lists common charges in a
    ''' Repeater and lets the user add, edit, delete and apply them. The item template method
    ''' (__BuildControl__control532) builds each row from literal markup and from hidden inputs that
    ''' carry ChargesCode, ChargesAlias, EXCLUDESTOCKVAL, TypeName, TypeCode and Amount. Each input
    ''' is filled by its own DataBinding handler through Me.Eval on the row being bound, and the
    ''' row's edit and delete image buttons carry Slno as their CommandArgument. The footer template
    ''' (__BuildControl__control547) adds an entry row of text boxes, empty hidden inputs and
    ''' AddRow/ClearChrg buttons, then closes the table. __BuildControldivApplyCommonCharges nests
    ''' the repeater and an apply button inside a centred div. In every builder, the order of the
    ''' AddParsedSubObject calls is the order in which the markup renders.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control537() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ' Setting TemplateControl to the page makes relative paths and template lookups for this
        ' input resolve against the page.
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidChargesCode"
        ' The value is only written when data binding reaches this input, which happens as the
        ' repeater binds each row. On a postback without rebinding, the input instead keeps the
        ' value the browser posted back, which client script may have changed.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control537
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Me.Eval resolves ChargesCode against Page.GetDataItem(), the item currently on the
    ''' data-binding stack. While the repeater binds a row, that item is the row's data item.
    ''' Calling this outside data binding makes Eval throw InvalidOperationException.
    ''' </summary>
    Public Sub __DataBinding__control537(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        ' The cast requires the binding container to be a RepeaterItem. If this input were placed
        ' in any other kind of container, the handler would throw InvalidCastException.
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString turns Nothing and DBNull into an empty string, so a row without a
        ' ChargesCode renders value="" instead of failing.
        target.Value = System.Convert.ToString(Me.Eval("ChargesCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control538() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAlias"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control538
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Binds hidAlias in the same way, from the row's ChargesAlias field, so that each row posts
    ''' back its own alias.
    ''' </summary>
    Public Sub __DataBinding__control538(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesAlias"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control539() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExcludeStkVal"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control539
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Binds hidExcludeStkVal from EXCLUDESTOCKVAL as text. For example, if the column holds a
    ''' Boolean, True becomes the string "True" whatever the culture.
    ''' </summary>
    Public Sub __DataBinding__control539(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("EXCLUDESTOCKVAL"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control540() As System.Web.UI.DataBoundLiteralControl
        Dim result As System.Web.UI.DataBoundLiteralControl
        ' The arguments (2, 1) reserve two static strings and one data-bound string. On render
        ' they interleave as static 0, bound 0, static 1.
        Dim ctrl As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' The first static string closes the previous cell and opens the cell that shows the
        ' charge type name.
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""/*width: 75%; */"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control540
        result = ctrl
        Return result
    End Function

    Public Sub __DataBind__control540(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Fills the single bound slot with TypeName. For a row whose TypeName is "Freight", the
        ' output is "</td><td …>Freight" followed by the second static string's line break and
        ' indent. The text is written into the markup as is.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("TypeName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control541() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTypeName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control541
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' TypeName is repeated in a hidden input because the literal above only displays it, and only
    ''' form inputs are posted back.
    ''' </summary>
    Public Sub __DataBinding__control541(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("TypeName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control542() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTypeCode"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control542
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Binds hidTypeCode from TypeCode. The row shows no visible counterpart of this value, so this
    ''' input is the only place it appears.
    ''' </summary>
    Public Sub __DataBinding__control542(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("TypeCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control543() As System.Web.UI.DataBoundLiteralControl
        Dim result As System.Web.UI.DataBoundLiteralControl
        Dim ctrl As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' Opens the right-aligned amount cell at 21% width. The amount text bound next appears
        ' inside it.
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 21%; text-align: right; padding-right: 2px;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control543
        result = ctrl
        Return result
    End Function

    Public Sub __DataBind__control543(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Amount is formatted with the current culture. A decimal 1250.5 renders "1250.5" under
        ' en-US and "1250,5" under de-DE, with no grouping separators.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control544() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control544
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control544(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The hidden amount uses the same culture formatting as the displayed one, so any code
        ' that parses it back must use a matching culture, or "1250,5" may misread.
        target.Value = System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control545() As System.Web.UI.WebControls.ImageButton
        Dim result As System.Web.UI.WebControls.ImageButton
        Dim ctrl As System.Web.UI.WebControls.ImageButton = New System.Web.UI.WebControls.ImageButton()
        ctrl.TemplateControl = Me
        ' The stylesheet skin is applied before the explicit properties below, so the values set
        ' here override anything the skin sets.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ImageButton1"
        ctrl.ImageUrl = "../Img/Edit.png"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 1px")
        ' Clicking raises the button's Command event, which bubbles up to the Repeater's
        ' ItemCommand with CommandName "EditRow" and this row's RepeaterItem.
        ctrl.CommandName = "EditRow"
        ctrl.CssClass = "NewButton"
        ctrl.ToolTip = "Edit Item"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control545
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control545(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Slno becomes the CommandArgument, so the ItemCommand receiver can tell which row was
        ' clicked. For example, Slno 3 arrives as the string "3".
        target.CommandArgument = System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control546() As System.Web.UI.WebControls.ImageButton
        Dim result As System.Web.UI.WebControls.ImageButton
        Dim ctrl As System.Web.UI.WebControls.ImageButton = New System.Web.UI.WebControls.ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgDelete"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Clear")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 1px; cursor: pointer;")
        ctrl.CssClass = "NewButton"
        ctrl.ImageUrl = "../Img/cross_close.png"
        ctrl.ToolTip = "Delete Row"
        ' "DeleteRow" is delivered through the same ItemCommand path as "EditRow". This button's
        ' CommandArgument is bound to the same Slno value.
        ctrl.CommandName = "DeleteRow"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control546
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control546(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataItemContainer As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)
        dataItemContainer = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.CommandArgument = System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template builder. The Repeater calls it once per data row and passes the new
    ''' RepeaterItem as __ctrl, so every row gets its own set of controls. Because RepeaterItem is a
    ''' naming container, IDs such as hidChargesCode stay unique per row on the client.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control532(ByVal __ctrl As System.Web.UI.Control)
        ' Built at its declaration so that it becomes the first child added below. Its output
        ' therefore leads the row's markup.
        Dim leadLiteral As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control533()
        Dim typeCodeHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim amountLiteral As System.Web.UI.DataBoundLiteralControl
        Dim amountHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim editButton, deleteButton As System.Web.UI.WebControls.ImageButton
        Dim firstHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim middleLiteral As System.Web.UI.DataBoundLiteralControl
        Dim secondHidden, chargesCodeHidden, aliasHidden, excludeStkValHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim typeNameLiteral As System.Web.UI.DataBoundLiteralControl
        Dim typeNameHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        ' AddParsedSubObject appends each object to the container's Controls in call order.
        ' Reordering these calls reorders the row's HTML.
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(leadLiteral)
        firstHidden = Me.__BuildControl__control534()
        parser.AddParsedSubObject(firstHidden)
        middleLiteral = Me.__BuildControl__control535()
        parser.AddParsedSubObject(middleLiteral)
        secondHidden = Me.__BuildControl__control536()
        parser.AddParsedSubObject(secondHidden)
        ' These whitespace literals only keep the rendered markup indented. They carry no data.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        chargesCodeHidden = Me.__BuildControl__control537()
        parser.AddParsedSubObject(chargesCodeHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        aliasHidden = Me.__BuildControl__control538()
        parser.AddParsedSubObject(aliasHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        excludeStkValHidden = Me.__BuildControl__control539()
        parser.AddParsedSubObject(excludeStkValHidden)
        ' Its first static string closes the cell holding the hidden inputs, so it must follow
        ' excludeStkValHidden.
        typeNameLiteral = Me.__BuildControl__control540()
        parser.AddParsedSubObject(typeNameLiteral)
        typeNameHidden = Me.__BuildControl__control541()
        parser.AddParsedSubObject(typeNameHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        typeCodeHidden = Me.__BuildControl__control542()
        parser.AddParsedSubObject(typeCodeHidden)
        amountLiteral = Me.__BuildControl__control543()
        parser.AddParsedSubObject(amountLiteral)
        amountHidden = Me.__BuildControl__control544()
        parser.AddParsedSubObject(amountHidden)
        ' Closes the amount cell and opens the narrow centred cell for the edit button.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""width: 1%; text-align: center;"">" & vbCrLf & "                                        "))
        editButton = Me.__BuildControl__control545()
        parser.AddParsedSubObject(editButton)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""width: 1%; text-align: center;"">" & vbCrLf & "                                            "))
        deleteButton = Me.__BuildControl__control546()
        parser.AddParsedSubObject(deleteButton)
        ' Ends the cell and the table row, so each repeater item renders as exactly one complete
        ' tr.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control548() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtFCommonChargesName"
        ' The CSS classes are applied through a raw attribute, and autocomplete="off" stops the
        ' browser from offering remembered entries.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory divDicEnable")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 95%")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control549() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFChargesName"
        ' Starts empty on first render. After a postback it holds whatever value the browser
        ' submitted.
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control550() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFChargesCode"
        ' Like the other footer hidden inputs, it starts empty, and client-side or postback
        ' processing fills it.
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control551() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFAlias"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control552() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFExcludeStkVal"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control553() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtFCommonChageType"
        ' readonly stops the user from typing in this box, but unlike a disabled input, the
        ' browser still submits its value on postback.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 80%")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control554() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFCommonChageType"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control555() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtFamount"
        ' The browser uses the return value of NumbersOnly(event): returning false cancels the
        ' keypress, so the rejected character is not inserted.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory divDicEnable")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 80%; text-align: right;")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control556() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFamount"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control557() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' Unlike the other footer hidden inputs, this one is given no initial Value here.
        ctrl.ID = "hidFitemSlno"
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control558() As System.Web.UI.WebControls.ImageButton
        Dim result As System.Web.UI.WebControls.ImageButton
        Dim ctrl As System.Web.UI.WebControls.ImageButton = New System.Web.UI.WebControls.ImageButton()
        ctrl.TemplateControl = Me
        ' The skin is applied first, so the ImageUrl, CssClass and other values set after it take
        ' precedence.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/OK.png"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 1px")
        ' Has no CommandArgument. ItemCommand receives the footer RepeaterItem, through which the
        ' footer inputs can be found by ID.
        ctrl.CommandName = "AddRow"
        ctrl.CssClass = "NewButton"
        ctrl.ID = "imgAdd"
        ctrl.ToolTip = "Add Item"
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control559() As System.Web.UI.WebControls.ImageButton
        Dim result As System.Web.UI.WebControls.ImageButton
        Dim ctrl As System.Web.UI.WebControls.ImageButton = New System.Web.UI.WebControls.ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/Clear.png"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 1px")
        ' "ClearChrg" also reaches ItemCommand from the footer item with an empty CommandArgument.
        ctrl.CommandName = "ClearChrg"
        ctrl.CssClass = "NewButton"
        ctrl.ID = "ImageButton4"
        ctrl.ToolTip = "Clear"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Footer template builder. The Repeater instantiates it once after the item rows, including
    ''' when the data source has no rows, so the entry row is still available.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control547(ByVal __ctrl As System.Web.UI.Control)
        Dim chargesNameText As System.Web.UI.HtmlControls.HtmlInputText
        Dim itemSlnoHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim addButton, clearButton As System.Web.UI.WebControls.ImageButton
        Dim chargesNameHidden, chargesCodeHidden, aliasHidden, excludeStkValHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim chargeTypeText As System.Web.UI.HtmlControls.HtmlInputText
        Dim chargeTypeHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim amountText As System.Web.UI.HtmlControls.HtmlInputText
        Dim amountHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' The markup that comes before the charge name box is supplied by a resource-based literal
        ' rather than an inline string.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(252765, 286, True))
        chargesNameText = Me.__BuildControl__control548()
        parser.AddParsedSubObject(chargesNameText)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        chargesNameHidden = Me.__BuildControl__control549()
        parser.AddParsedSubObject(chargesNameHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        chargesCodeHidden = Me.__BuildControl__control550()
        parser.AddParsedSubObject(chargesCodeHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        aliasHidden = Me.__BuildControl__control551()
        parser.AddParsedSubObject(aliasHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        excludeStkValHidden = Me.__BuildControl__control552()
        parser.AddParsedSubObject(excludeStkValHidden)
        ' Closes the name cell after all of its hidden inputs and opens the 15%-wide charge type
        ' cell.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 15%;"">" & vbCrLf & "                                        "))
        chargeTypeText = Me.__BuildControl__control553()
        parser.AddParsedSubObject(chargeTypeText)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        chargeTypeHidden = Me.__BuildControl__control554()
        parser.AddParsedSubObject(chargeTypeHidden)
        ' Opens the 20%-wide, right-aligned amount cell, which mirrors the alignment of the amount
        ' cells in the item rows.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 20%; text-align: right; padding-right: 2px;"">" & vbCrLf & "                                        "))
        amountText = Me.__BuildControl__control555()
        parser.AddParsedSubObject(amountText)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        amountHidden = Me.__BuildControl__control556()
        parser.AddParsedSubObject(amountHidden)
        ' The hidden hidFitemSlno input sits in the same cell as the add button.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""width: 1%; text-align: center;"">" & vbCrLf & "                                        "))
        itemSlnoHidden = Me.__BuildControl__control557()
        parser.AddParsedSubObject(itemSlnoHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        addButton = Me.__BuildControl__control558()
        parser.AddParsedSubObject(addButton)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""width: 1%; text-align: center;"">" & vbCrLf & "                                        "))
        clearButton = Me.__BuildControl__control559()
        parser.AddParsedSubObject(clearButton)
        ' Closes the row, the tbody and the table. The opening tags must be rendered before the
        ' footer, so this template has to stay last.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrptCommonCharges() As System.Web.UI.WebControls.Repeater
        Dim result As System.Web.UI.WebControls.Repeater
        Dim ctrl As System.Web.UI.WebControls.Repeater = New System.Web.UI.WebControls.Repeater()
        ' Stored in the rptCommonCharges member before the templates are attached, so page code
        ' can bind the repeater and handle its ItemCommand.
        rptCommonCharges = ctrl
        ' Each CompiledTemplateBuilder wraps a build method. The Repeater invokes the header
        ' method once, the item method once per data row, and the footer method once.
        ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control531))
        ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control532))
        ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control547))
        ctrl.ID = "rptCommonCharges"
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBTNCommonChargeApply() As System.Web.UI.WebControls.Button
        Dim result As System.Web.UI.WebControls.Button
        Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
        ' Stored in the BTNCommonChargeApply member so page code can reach it. As a standard
        ' Button, it posts the form back when clicked.
        BTNCommonChargeApply = ctrl
        ' The skin is applied before the style, CssClass and Text are set, so those explicit
        ' values win.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNCommonChargeApply"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px; width: 100px; margin-bottom: 10px;")
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Select[Alt+G]"
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivApplyCommonCharges() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim result As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        divApplyCommonCharges = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divApplyCommonCharges"
        ' With Visible set to False, neither the div nor anything inside it renders until server
        ' code sets Visible to True. The child controls are still created and remain in the tree.
        ctrl.Visible = False
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "LGBorder")
        ' top and left at 50% place the div's corner at the centre of its positioned ancestor, and
        ' translate(-50%,-50%) shifts it back by half its own size. At 40% width, the left edge
        ' lands at 30%.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 40%; overflow: hidden; height: auto; position: absolute; top: 50%; left: 50%;transform:translate(-50%,-50%);")
        Dim closeButton As System.Web.UI.WebControls.ImageButton
        Dim chargesRepeater As System.Web.UI.WebControls.Repeater
        Dim applyButton As System.Web.UI.WebControls.Button
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        ' Opens the title bar and the container that holds the close button, which are added next.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    <div class=""TitleDisplay"" style=""position: absolute; width: 100%; margin-top: 0%; box-sizing: border-box; height: 2.5em;"">" & vbCrLf & "                        <div id=""DivCloseApplyCommonCharges"" style="""">" & vbCrLf & "                            "))
        closeButton = Me.__BuildControlbtnCloseApplyCommonCharges()
        parser.AddParsedSubObject(closeButton)
        ' The markup between the close button and the repeater also comes from a resource-based
        ' literal.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(253051, 382, True))
        chargesRepeater = Me.__BuildControlrptCommonCharges()
        parser.AddParsedSubObject(chargesRepeater)
        ' Closes a div before the apply button is added, so the button renders after the
        ' repeater's table.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                        "))
        applyButton = Me.__BuildControlBTNCommonChargeApply()
        parser.AddParsedSubObject(applyButton)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
        result = ctrl
        Return result
    End Function

End Class
End Namespace
