Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Builds the quantity, rate, amount and discount cells of one repeater row, pairing most
    ''' editable text boxes with a hidden input that holds the same bound value. Each builder method
    ''' creates a control, links it to this page, sets its client attributes and ID, and, for bound
    ''' controls, registers a DataBinding handler. When the row is data-bound, each handler reads
    ''' one field of the current data item through Eval, formats it with the current culture and
    ''' writes it into the control. The two unit drop-down lists get no handler, so nothing in this
    ''' group sets their selection from the data.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control322() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ' Links the control to this page as its template owner. Every builder in this group does
        ' this first, before any attribute or ID is set.
        ctrl.TemplateControl = Me
        ' Writing type through the raw attribute collection renders it exactly as given. This
        ' input carries the row's ExpDate value to the browser and back in the posted form.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExpDate"
        ' The value is filled only when DataBind reaches this control. On a postback where the row
        ' is rebuilt without binding, this handler does not run and the value comes from the
        ' posted form instead.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control322
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Runs once per bound row. ExpDate is read from the current data item, so this must run inside
    ''' a data-binding pass where Eval has a current item to read from.
    ''' </summary>
    Public Sub __DataBinding__control322(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        ' CType requires the binding container to be a RepeaterItem. Any other container type
        ' makes the cast throw InvalidCastException, so this control must sit directly inside a
        ' Repeater template.
        container = CType(target.BindingContainer, RepeaterItem)
        ' Convert.ToString turns Nothing or DBNull into an empty string. A date is formatted with
        ' the request thread's culture as its short date followed by its long time, so the text
        ' differs between cultures.
        target.Value = Convert.ToString(Me.Eval("ExpDate"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control323() As DropDownList
        Dim result As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        ctrl.TemplateControl = Me
        ' The stylesheet-theme skin is applied before any property is assigned, so the ID and
        ' width set below take precedence over the skin's values.
        ctrl.ApplyStyleSheetSkin(Me)
        ' No DataBinding handler is attached to this list, so its items and selected unit are not
        ' set from the row here. The bound unit travels separately in hidQtyUnit.
        ctrl.ID = "ddlqtyunit"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 95%;")
        result = ctrl
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control324() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidQtyUnit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control324
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies the row's QtyUnit into a hidden input, so the bound unit reaches the browser next to
    ''' ddlqtyunit, whose selection is not bound here.
    ''' </summary>
    Public Sub __DataBinding__control324(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("QtyUnit"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control325() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' When the box loses focus, the inline handler passes the input element itself as this to
        ' callTaxProcessitemwise, so that function knows which row's box changed.
        CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this); ")
        ' Selecting the whole value on focus lets the next keystroke replace the old number
        ' instead of being appended to it.
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        ' The handler returns the result of NumbersOnly, so a false result cancels that
        ' keystroke's default input.
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
        ctrl.ID = "txtqty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control325
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Sets both an attribute and the value from the same Qty field, so the two match when the page
    ''' first renders.
    ''' </summary>
    Public Sub __DataBinding__control325(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        container = CType(target.BindingContainer, RepeaterItem)
        ' data-prevqty keeps the quantity as bound. For example, a row bound with Qty 10 renders
        ' data-prevqty="10" and value "10". The attribute stays 10 after the user types 12 unless
        ' script rewrites it.
        CType(target, IAttributeAccessor).SetAttribute("data-prevqty", Convert.ToString(Me.Eval("Qty"), CultureInfo.CurrentCulture))
        ' Under a culture with a comma decimal separator, a Qty of 2.5 renders as "2,5" in both
        ' value and data-prevqty.
        target.Value = Convert.ToString(Me.Eval("Qty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control326() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control326
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' hidQty receives the same Qty as txtqty. After the user edits the box, the post carries both
    ''' the typed quantity and this hidden value.
    ''' </summary>
    Public Sub __DataBinding__control326(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("Qty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control327() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTempPOQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control327
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Reads PoQty for the input named hidTempPOQty. This is the first of four hidden inputs that
    ''' carry PoQty, PoQtyUnit, PoFreeQty and PoFreeQtyUnit in the row's markup.
    ''' </summary>
    Public Sub __DataBinding__control327(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("PoQty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control328() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidTempPoQtyUnit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control328
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Same pattern as the PoQty input. Only the field name differs: PoQtyUnit, formatted with the
    ''' current culture.
    ''' </summary>
    Public Sub __DataBinding__control328(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("PoQtyUnit"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control329() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidTempPoFreeQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control329
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Carries PoFreeQty, read from the data item exactly like PoQty.
    ''' </summary>
    Public Sub __DataBinding__control329(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("PoFreeQty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control330() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidTempPoFreeQtyUnit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control330
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Carries PoFreeQtyUnit, the last of the four Po fields bound into this row.
    ''' </summary>
    Public Sub __DataBinding__control330(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("PoFreeQtyUnit"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control331() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidActualQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control331
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' ActualQty is a separate field from Qty, so a row can carry different values in HidActualQty
    ''' and txtqty. Neither value is derived from the other here.
    ''' </summary>
    Public Sub __DataBinding__control331(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("ActualQty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control332() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidActualFreeQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control332
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' ActualFreeQty is likewise independent of FreeQty and is written only as bound.
    ''' </summary>
    Public Sub __DataBinding__control332(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("ActualFreeQty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control333() As DropDownList
        Dim result As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        ctrl.TemplateControl = Me
        ' Built like ddlqtyunit: skin first, then ID and width, with no binding handler. The
        ' data's free-quantity unit is carried by hidFreeQtyUnit instead.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlfreeqtyunit"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 95%;")
        result = ctrl
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control334() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFreeQtyUnit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control334
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies the row's FreeQtyUnit into a hidden input, mirroring how QtyUnit accompanies
    ''' ddlqtyunit.
    ''' </summary>
    Public Sub __DataBinding__control334(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("FreeQtyUnit"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control335() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' The free-quantity box uses the same blur, focus and keypress handlers as txtqty, so
        ' editing either quantity runs the same client calculation.
        CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this); ")
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
        ctrl.ID = "txtfreeqty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control335
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Unlike the txtqty handler, this one sets no data-prev attribute. Only hidFreeQty keeps the
    ''' bound FreeQty alongside the editable value.
    ''' </summary>
    Public Sub __DataBinding__control335(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("FreeQty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control336() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFreeQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control336
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Writes the same FreeQty text as txtfreeqty, so both start equal when the row first renders.
    ''' </summary>
    Public Sub __DataBinding__control336(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("FreeQty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control337() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' Rate runs callTaxProcessitemwise on blur and also on every input event. The calculation
        ' therefore reruns for each keystroke or paste, while the quantity boxes run it only when
        ' they lose focus.
        CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "callTaxProcessitemwise(this);")
        CType(ctrl, IAttributeAccessor).SetAttribute("oninput", "callTaxProcessitemwise(this);")
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        ' Among these inputs, only txtrate and txtAmount carry the Mandatory class alongside
        ' input_allocate4.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4 Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
        ctrl.ID = "txtrate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control337
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control337(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        container = CType(target.BindingContainer, RepeaterItem)
        ' data-prevrate keeps the rate as bound. For example, Rate 12.5 renders
        ' data-prevrate="12.5" and value "12.5" under a culture that uses a period, and the
        ' attribute is unchanged by typing.
        CType(target, IAttributeAccessor).SetAttribute("data-prevrate", Convert.ToString(Me.Eval("Rate"), CultureInfo.CurrentCulture))
        target.Value = Convert.ToString(Me.Eval("Rate"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control338() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidRate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control338
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' hidRate gets the same Rate text as txtrate and data-prevrate, giving three copies of the
    ''' bound rate in the row.
    ''' </summary>
    Public Sub __DataBinding__control338(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("Rate"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control339() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' Leaving the amount box calls calcItemWiseAmount rather than callTaxProcessitemwise, so
        ' editing the amount runs a different client routine from quantity and rate.
        CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "calcItemWiseAmount(this);")
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4 Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
        ctrl.ID = "txtAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control339
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' The amount is not read as a stored field but derived from two fields of the same data item.
    ''' </summary>
    Public Sub __DataBinding__control339(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Both Eval results are Object, so the multiplication is resolved at run time from their
        ' actual types. For example, Rate 12.5 and Qty 4 give 50, which is then formatted with the
        ' current culture.
        target.Value = Convert.ToString(Me.Eval("Rate") * Me.Eval("Qty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control340() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control340
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control340(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' hdnAmount uses the same Rate times Qty product as txtAmount, so both start equal.
        ' Changing the amount formula means changing it in both handlers.
        target.Value = Convert.ToString(Me.Eval("Rate") * Me.Eval("Qty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control341() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        ' Both discount boxes call calculateDiscountitemwise on blur, so the percent and amount
        ' fields share one client routine that receives the edited element.
        CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "calculateDiscountitemwise(this);")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
        ctrl.ID = "txtdisPer"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control341
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control341(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        container = CType(target.BindingContainer, RepeaterItem)
        ' The value and data-entvalue receive the same DisPer text. For example, DisPer 5 gives
        ' value "5" and data-entvalue="5", and the attribute keeps 5 after the user retypes the
        ' box.
        target.Value = Convert.ToString(Me.Eval("DisPer"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-entvalue", Convert.ToString(Me.Eval("DisPer"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control342() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDisPer"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control342
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control342(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' hidDisPer holds a third copy of DisPer, next to the text box value and its data-entvalue
        ' attribute.
        target.Value = Convert.ToString(Me.Eval("DisPer"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control343() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "calculateDiscountitemwise(this);")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate4")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%; text-align: right;")
        ctrl.ID = "txtdisAmt"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control343
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control343(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Mirrors the percent handler for DisAmt. The value and data-entvalue start identical, and
        ' only the value changes as the user types.
        target.Value = Convert.ToString(Me.Eval("DisAmt"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-entvalue", Convert.ToString(Me.Eval("DisAmt"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control344() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDisAmt"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control344
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control344(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' hidDisAmt holds the bound DisAmt, so the post carries it next to whatever amount was
        ' typed into txtdisAmt.
        target.Value = Convert.ToString(Me.Eval("DisAmt"), CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
