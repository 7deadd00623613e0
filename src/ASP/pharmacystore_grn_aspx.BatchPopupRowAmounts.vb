Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Partial Public Class pharmacystore_grn_aspx
        Inherits Global.PharmacyStore_GRN

        ''' <summary>
        ''' Builds the visible box for a row's CGST rate. The tax cells below follow the same
        ''' pattern: a text box paired with a hidden field bound to the same data field. Each call
        ''' returns a new control, so building it once per repeater item gives every row its own
        ''' instance.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control345() As HtmlInputText
            Dim result As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ' Points the control at this page as its template owner, so data-binding expressions
            ' and relative paths resolve against this page.
            ctrl.TemplateControl = Me
            ' Setting attributes through IAttributeAccessor writes them directly into the rendered
            ' tag; "type" is fixed to text here.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' On leaving the box, the client routine receives the element itself, so it can locate
            ' the other fields of the same row.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this); ")
            ' A disabled input is shown greyed out and, under HTML form rules, its value is not
            ' posted back. The hidden hidCGSTrate, bound to the same field, is what carries the
            ' rate with the form.
            ctrl.Disabled = True
            ' Selecting the whole text on focus means a typed value replaces the old one instead
            ' of being appended to it.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            ' The handler's return value decides whether the key press goes through; returning
            ' false cancels the keystroke.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
            ' Each RepeaterItem is a naming container, so this ID repeats in every row while the
            ' rendered client IDs stay unique.
            ctrl.ID = "txtCGSTrate"
            ' The value is not set while building; it is filled only when DataBind runs on the
            ' enclosing item, through the handler below.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control345
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Fills the CGST rate box from the current row. Me.Eval reads the field from the data item
        ''' currently being bound, so this must run during the repeater item's data binding.
        ''' </summary>
        Public Sub __DataBinding__control345(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim input As HtmlInputText = DirectCast(sender, HtmlInputText)
            ' The cast to RepeaterItem throws an InvalidCastException if this control is bound
            ' anywhere other than inside a repeater item, so it has to stay in that template.
            container = DirectCast(input.BindingContainer, RepeaterItem)
            ' Convert.ToString returns an empty string for Nothing or DBNull and formats numbers
            ' with the server's current culture. A rate of 2.5 renders as "2.5" under an English
            ' culture but as "2,5" under a culture that uses a decimal comma.
            input.Value = Convert.ToString(Me.Eval("CGSTrate"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the hidden twin of the CGST rate box. Since the visible box is disabled, this
        ''' field's value is the one submitted with the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control346() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCGSTrate"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control346
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies the same CGSTrate value as the visible box, so both start equal in every row.
        ''' </summary>
        Public Sub __DataBinding__control346(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("CGSTrate"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the SGST rate box with the same behaviour as the CGST one: disabled, numeric-only
        ''' key filter, select-on-focus, and the tax routine on blur.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control348() As HtmlInputText
            Dim result As HtmlInputText
            Dim ctrl As New HtmlInputText()
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this); ")
            ctrl.Disabled = True
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
            ctrl.ID = "txtSGSTrate"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control348
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Binds SGSTrate from the current data item; a null or DBNull value comes out as an empty
        ''' string.
        ''' </summary>
        Public Sub __DataBinding__control348(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim input As HtmlInputText = DirectCast(sender, HtmlInputText)
            container = DirectCast(input.BindingContainer, RepeaterItem)
            input.Value = Convert.ToString(Me.Eval("SGSTrate"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden copy of SGSTrate that is posted back in place of the disabled text box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control349() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSGSTrate"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control349
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control349(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("SGSTrate"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Assembles the SGST rate table cell by nesting the text box and hidden field built above.
        ''' It is the only builder here that calls other builders, so that pair always ends up
        ''' together in this cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control347() As HtmlTableCell
            Dim result As HtmlTableCell
            ' Passing "td" as the tag name makes this render as a data cell rather than a header
            ' cell.
            Dim cell As New HtmlTableCell("td")
            cell.TemplateControl = Me
            cell.ID = "tdSGSTRate"
            ' The "sgst" class on the cell lets stylesheet or script rules select the whole SGST
            ' column at once.
            DirectCast(cell, IAttributeAccessor).SetAttribute("class", "sgst")
            DirectCast(cell, IAttributeAccessor).SetAttribute("style", "width: 4%; text-align: right;")
            Dim sgstRateText As HtmlInputText
            Dim sgstRateHidden As HtmlInputHidden
            ' AddParsedSubObject appends children in call order, which fixes the render order:
            ' whitespace, text box, whitespace, hidden field, whitespace.
            Dim parser As IParserAccessor = cell
            ' The literal text holds only a line break and indentation; it affects nothing but
            ' spacing in the rendered HTML.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            ' The text box is built first, so it renders ahead of its hidden field. Both get their
            ' values only when the cell's repeater item is data-bound.
            sgstRateText = __BuildControl__control348()
            parser.AddParsedSubObject(sgstRateText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            ' Built second, the hidden field renders after the box in the same cell, and both read
            ' SGSTrate when bound.
            sgstRateHidden = __BuildControl__control349()
            parser.AddParsedSubObject(sgstRateHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            result = cell
            Return result
        End Function

        ''' <summary>
        ''' Builds the per-row tax amount box. Unlike the rate boxes it is readonly rather than
        ''' disabled.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control350() As HtmlInputText
            Dim result As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this); ")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            ' A readonly input cannot be typed into, but unlike a disabled one it is still
            ' submitted with the form and still fires focus and blur events.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
            ctrl.ID = "txttaxAmt"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control350
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Shows the row's TaxAmt. Under a culture with a dot separator, a decimal 12.50 renders as
        ''' "12.50" because the decimal keeps its scale.
        ''' </summary>
        Public Sub __DataBinding__control350(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim input As HtmlInputText = DirectCast(sender, HtmlInputText)
            container = DirectCast(input.BindingContainer, RepeaterItem)
            input.Value = Convert.ToString(Me.Eval("TaxAmt"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden copy of TaxAmt, which keeps the value as bound even if script rewrites the
        ''' visible box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control351() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidTaxAmt"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control351
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control351(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("TaxAmt"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' The hidden fields from here on have no visible box of their own. They carry PurTaxPer,
        ''' SaleTaxPer, MrpTaxPer, CGSTratio, SGSTratio, CGSTper, SGSTper, TAlias, TaxRequired,
        ''' AmtSaleTax, BatchCess and MCN_CESSPER for each row into the page and back on postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control352() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidPurTaxPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control352
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Every binder here follows the same rule: the name passed to Eval must exist on the bound
        ''' data item, or Eval throws when the row is bound.
        ''' </summary>
        Public Sub __DataBinding__control352(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("PurTaxPer"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control353() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSaleTaxPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control353
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control353(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("SaleTaxPer"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control354() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidMrpTaxPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control354
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control354(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("MrpTaxPer"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' CGSTratio and SGSTratio are bound independently of CGSTper and SGSTper, so nothing in
        ''' these binders keeps the two pairs consistent with each other.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control355() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCGSTratio"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control355
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control355(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("CGSTratio"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control356() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSGSTratio"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control356
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control356(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("SGSTratio"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control357() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCGSTper"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control357
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control357(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("CGSTper"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control358() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSGSTper"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control358
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control358(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("SGSTper"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' hidAlias is bound to the TAlias field. The ID and the field name differ, so search by
        ''' either one when tracing it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control359() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAlias"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control359
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control359(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("TAlias"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' hidFreeQtyTaxRequired takes its value from the TaxRequired field, not from a field named
        ''' after the ID.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control360() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFreeQtyTaxRequired"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control360
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control360(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            ' A null or DBNull TaxRequired renders as an empty string, so the field holds ""
            ' rather than any default flag value.
            hidden.Value = Convert.ToString(Me.Eval("TaxRequired"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control361() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAmtSaleTax"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control361
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control361(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("AmtSaleTax"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' hidBatchCess carries BatchCess from the current data item and nothing else.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control362() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBatchCess"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control362
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control362(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("BatchCess"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' The ID hiItemCessPer is bound to the MCN_CESSPER field; the two names differ.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control363() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hiItemCessPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control363
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control363(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("MCN_CESSPER"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the editable OrgMRP box. It is neither disabled nor readonly, so the user can
        ''' change it and its value is posted back.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control364() As HtmlInputText
            Dim result As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this);")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            ' Two classes are applied here: "Mandatory" is added on top of the shared
            ' input_allocate4 style.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4 Mandatory")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
            ctrl.ID = "txtorgmrp"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control364
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Binds OrgMRP into the visible box; the hidden field built next binds the same field.
        ''' </summary>
        Public Sub __DataBinding__control364(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim input As HtmlInputText = DirectCast(sender, HtmlInputText)
            container = DirectCast(input.BindingContainer, RepeaterItem)
            input.Value = Convert.ToString(Me.Eval("OrgMRP"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden copy of OrgMRP. The user cannot edit it, so it keeps the bound value while
        ''' txtorgmrp may change, and both values are available after postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control365() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidOrgMRP"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control365
            result = ctrl
            Return result
        End Function

        Public Sub __DataBinding__control365(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            container = DirectCast(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(Me.Eval("OrgMRP"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the unit selector. It has no DataBinding handler and this builder adds no items,
        ''' so it returns the list empty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control366() As DropDownList
            Dim result As DropDownList
            Dim ctrl As New DropDownList()
            ctrl.TemplateControl = Me
            ' ApplyStyleSheetSkin applies the page theme's stylesheet skin for DropDownList to
            ' this control before its own attributes are set.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlmrpqtyunit"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 40%;")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Builds the editable MRP box. Its width is 49% instead of the 75% used by the other
        ''' boxes; otherwise it has the same key filter, focus and blur handlers.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control367() As HtmlInputText
            Dim result As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this);")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4 Mandatory")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 49%; text-align: right;")
            ctrl.ID = "txtmrp"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control367
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Binds MRP from the current data item, using the same culture-dependent formatting and
        ''' empty-string handling of null as the other fields.
        ''' </summary>
        Public Sub __DataBinding__control367(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim input As HtmlInputText = DirectCast(sender, HtmlInputText)
            container = DirectCast(input.BindingContainer, RepeaterItem)
            input.Value = Convert.ToString(Me.Eval("MRP"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden copy for MRP, registered for data binding like the other hidden fields so that it
        ''' is filled when its row is bound.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control368() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidMRP"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control368
            result = ctrl
            Return result
        End Function
    End Class
End Namespace
