' Builds the controls for each row of a repeater on the pharmacy store page. Most are hidden
' inputs that carry one row's tax, cess, alias, MRP and calculated amounts, plus literal
' table-cell markup that shows some of those values and a per-row command button for other
' charges. Each builder creates a control, ties it to this page through TemplateControl, gives it
' a fixed ID and attaches a DataBinding handler. That handler later reads one column of the
' current data item with Eval and writes it into the control. The controls are therefore built
' first and filled only when DataBind reaches the row while its data item is current.
Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Builds the hidden field for a row's tax amount. The ID is fixed, but each RepeaterItem is a
    ''' naming container, so every row renders its own distinct name. Server code reaches a given
    ''' row's field by calling FindControl("hidTaxAmt") on that item.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control269() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ' Setting TemplateControl to this page makes the binding handler's Eval, and any relative
        ' paths, resolve against this page rather than some other template owner.
        __ctrl.TemplateControl = Me
        ' Writes the type attribute through IAttributeAccessor, so the rendered input carries
        ' type="hidden". The field posts its Value back with the form, so after a postback without
        ' rebinding, each row's value comes from the posted data.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidTaxAmt"
        ' Nothing is assigned to Value here. The field stays empty until a DataBind call reaches
        ' it and fires the handler attached on this line.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control269
        Return __ctrl
    End Function

    ''' <summary>
    ''' Runs while the owning row is being data-bound. Eval reads the TaxAmt column of the data item
    ''' currently on the page's binding stack. Calling DataBind outside a repeater binding, or with
    ''' a source that lacks the column, throws instead of leaving the field blank.
    ''' </summary>
    Public Sub __DataBinding__control269(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        ' BindingContainer is the RepeaterItem that holds the field. The cast fails if the
        ' template is placed under a container of another type.
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString turns DBNull into an empty string and formats numbers with the server's
        ' current culture. For example, 12.5 becomes "12,5" under a comma-decimal culture, so
        ' anything that parses this field later must use the same culture.
        target.Value = System.Convert.ToString(Me.Eval("TaxAmt"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the purchase tax percentage. The two names can fail in different ways: a
    ''' wrong column name makes Eval throw at bind time, but a wrong ID only shows up later, when
    ''' FindControl("hidPurTaxPer") returns Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control270() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidPurTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control270
        Return __ctrl
    End Function

    ''' <summary>
    ''' Copies the PurTaxPer column into the field in the same way as the tax amount, so the same
    ''' culture and DBNull rules apply.
    ''' </summary>
    Public Sub __DataBinding__control270(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("PurTaxPer"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the sale tax percentage. Builders and handlers are paired only by their
    ''' numeric suffix. When a block is copied, both the ID and the AddressOf target must change, or
    ''' this field will end up showing another column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control271() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSaleTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control271
        Return __ctrl
    End Function

    ''' <summary>
    ''' A row whose SaleTaxPer is 0 yields "0", while a DBNull yields "". Code that reads the posted
    ''' value cannot treat an empty field as zero without checking for it.
    ''' </summary>
    Public Sub __DataBinding__control271(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("SaleTaxPer"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the MRP tax percentage, filled from the MrpTaxPer column during binding.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control272() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidMrpTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control272
        Return __ctrl
    End Function

    Public Sub __DataBinding__control272(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("MrpTaxPer"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the CGST ratio. This field and the SGST ratio field below are bound
    ''' independently, and neither handler checks or adjusts the other's value. Each one simply
    ''' mirrors its own column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control273() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidCGSTratio"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control273
        Return __ctrl
    End Function

    ''' <summary>
    ''' Copies CGSTratio as text. If the column is a decimal, the fractional digits appear exactly
    ''' as the current culture prints them.
    ''' </summary>
    Public Sub __DataBinding__control273(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("CGSTratio"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the SGST ratio, bound from its own column in the same way as the CGST
    ''' ratio.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control274() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSGSTratio"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control274
        Return __ctrl
    End Function

    Public Sub __DataBinding__control274(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("SGSTratio"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the CGST percentage, kept apart from the CGST ratio field, so a row posts
    ''' both values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control275() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidCGSTper"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control275
        Return __ctrl
    End Function

    Public Sub __DataBinding__control275(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("CGSTper"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the SGST percentage. It pairs with the CGST percentage field in the same
    ''' row but is filled separately.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control276() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSGSTper"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control276
        Return __ctrl
    End Function

    Public Sub __DataBinding__control276(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("SGSTper"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field whose ID is hidAlias but whose data comes from the TAlias column. Lookups must
    ''' use the ID, while the data source must supply TAlias.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control277() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidAlias"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control277
        Return __ctrl
    End Function

    Public Sub __DataBinding__control277(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("TAlias"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' The ID says hidFreeQtyTaxRequired, but the value comes from the TaxRequired column. If that
    ''' column holds a Boolean, the field receives "True" or "False", and those strings do not
    ''' depend on culture.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control278() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidFreeQtyTaxRequired"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control278
        Return __ctrl
    End Function

    Public Sub __DataBinding__control278(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("TaxRequired"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the sale tax amount, bound from AmtSaleTax.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control279() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidAmtSaleTax"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control279
        Return __ctrl
    End Function

    Public Sub __DataBinding__control279(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("AmtSaleTax"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the batch cess, bound from BatchCess.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control280() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidBatchCess"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control280
        Return __ctrl
    End Function

    Public Sub __DataBinding__control280(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("BatchCess"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' The ID hiItemCessPer is spelled differently from the other hidden-field IDs. Server code
    ''' that looks the field up must use this exact spelling. Its value comes from the MCN_CESSPER
    ''' column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control281() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hiItemCessPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control281
        Return __ctrl
    End Function

    Public Sub __DataBinding__control281(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("MCN_CESSPER"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' A DataBoundLiteralControl with two static strings and one bound slot renders static 0, then
    ''' the bound value, then static 1. Here that sequence closes the previous cell, opens a
    ''' right-aligned cell, prints OrgMRP and emits whitespace before the next sibling control.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control282() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' The static strings hold raw HTML. Because the bound slot sits between them, moving the
        ' td tags changes which table cell the value appears in.
        __ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control282
        Return __ctrl
    End Function

    Public Sub __DataBind__control282(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Only slot 0 is bound, which matches the single bound string declared in the constructor.
        ' An index of 1 or more would fall outside that slot array.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("OrgMRP"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' hidOrgMRP holds the same OrgMRP value as the visible cell. Literal text is not posted back,
    ''' so server code that needs this value after a submit reads it from this field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control283() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidOrgMRP"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control283
        Return __ctrl
    End Function

    Public Sub __DataBinding__control283(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("OrgMRP"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Literal for the next right-aligned cell, with the same two-static, one-bound layout. Its
    ''' static markup omits the blank line that the OrgMRP cell's markup contains.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control284() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control284
        Return __ctrl
    End Function

    Public Sub __DataBind__control284(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Shows MRP, a slash and the result of getUnitName for the MRPqtyUnit column. For example,
        ' an MRP of 45.5 and a unit code that getUnitName turns into "Strip" display as
        ' "45.5/Strip". CStr on a DBNull unit throws InvalidCastException, so every bound row
        ' needs a unit value.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("MRP") & "/" & getUnitName(CStr(Me.Eval("MRPqtyUnit"))), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' hidMRP keeps the bare MRP without the unit suffix, so server code does not have to split the
    ''' displayed text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control285() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidMRP"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control285
        Return __ctrl
    End Function

    Public Sub __DataBinding__control285(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("MRP"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' hidUnitMRP holds the raw MRPqtyUnit code, not the name that getUnitName returns for the
    ''' visible cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control286() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidUnitMRP"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control286
        Return __ctrl
    End Function

    Public Sub __DataBinding__control286(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("MRPqtyUnit"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Literal cell that shows CalculatedValue. Whatever that column holds is printed as
    ''' current-culture text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control287() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control287
        Return __ctrl
    End Function

    Public Sub __DataBind__control287(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("CalculatedValue"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' hidCalculatedValue posts the same CalculatedValue that the literal cell displays, which
    ''' keeps the value available on the server after a submit.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control288() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidCalculatedValue"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control288
        Return __ctrl
    End Function

    Public Sub __DataBinding__control288(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("CalculatedValue"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the calculated other charges of the row, filled from
    ''' OtherChargesCalculated.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control289() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidOtherChargesCalculated"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control289
        Return __ctrl
    End Function

    Public Sub __DataBinding__control289(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("OtherChargesCalculated"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row "OC" button. A click bubbles from the button through its RepeaterItem to
    ''' the repeater's ItemCommand event, carrying CommandName "OtherCharges" and that row's
    ''' CommandArgument.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control290() As System.Web.UI.WebControls.Button
        Dim __ctrl As System.Web.UI.WebControls.Button
        __ctrl = New System.Web.UI.WebControls.Button()
        __ctrl.TemplateControl = Me
        ' The stylesheet skin is applied before the explicit properties are set, so the ID, Style,
        ' CssClass and Text assigned below take precedence over values from the skin.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BTNoc"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "cursor: pointer;")
        __ctrl.CssClass = "NewButton"
        __ctrl.Text = "OC"
        ' A handler for the repeater command must compare against this exact CommandName to tell
        ' this button apart from other commands in the row.
        __ctrl.CommandName = "OtherCharges"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control290
        Return __ctrl
    End Function

    ''' <summary>
    ''' Runs per row at bind time and sets both whether the button can be used and which row it
    ''' reports.
    ''' </summary>
    Public Sub __DataBinding__control290(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.Button
        target = CType(sender, System.Web.UI.WebControls.Button)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' IIf evaluates both branches and returns an Object, hence the outer CBool. The result is
        ' the negation of offeritem, so an offer row (True) gets a disabled button that raises no
        ' command. A DBNull offeritem makes CBool throw at bind time.
        target.Enabled = CBool(IIf(CBool(Me.Eval("offeritem")), False, True))
        ' Slno is passed as text, so a row with serial 3 delivers the string "3" to the command
        ' handler, which must convert it back if it needs a number.
        target.CommandArgument = System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Adds one literal, built from the page's resource block, to the control passed in. No
    ''' DataBinding handler is attached, so this content is the same on every render.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control292(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(240163, 1313, True))
    End Sub

    ''' <summary>
    ''' Opens a row. Static 0 starts a grey table row with id lstrow and a 2%-wide first cell, and
    ''' the bound slot prints the serial number. Unlike server control IDs, this id is plain markup
    ''' and repeats unchanged in every row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control294() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                                                    <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                                                        <td style=""width: 2%;"">" & vbCrLf & "                                                                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control294
        Return __ctrl
    End Function

    Public Sub __DataBind__control294(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Prints Slno with current-culture formatting, the same text that the OC button's
        ' CommandArgument receives.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' hidSlno carries the row serial in a posted field. The visible number, this field and the OC
    ''' button argument are all filled from Slno in the same binding pass.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control295() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSlno"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control295
        Return __ctrl
    End Function

    Public Sub __DataBinding__control295(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Static 0 closes the serial cell and opens a 75%-wide cell. The handler attached below fills
    ''' the bound slot between that markup and the trailing whitespace when the row is bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control296() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                                                        </td>" & vbCrLf & "                                                                        <td style=""width: 75%;"">" & vbCrLf & "                                                                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control296
        Return __ctrl
    End Function

End Class
End Namespace
