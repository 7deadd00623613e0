Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Creates the hidden input for one row's TaxRequired value. The factory only configures the
    ''' control and attaches its binding handler, so the input stays empty until the enclosing item
    ''' is data-bound. DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control109() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ' The type is set through IAttributeAccessor, which places it in the control's attribute
        ' collection, so it is written out as markup on the rendered input element.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFreeQtyTaxRequired"
        ' The value is filled later. This handler runs only when DataBind reaches the control,
        ' which is the point when the row's data item is available to Eval.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control109
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the hidden value from the current row's TaxRequired field. Me.Eval reads from the data
    ''' item on top of the page's data-binding context, so it works only during a data-binding pass;
    ''' called at any other time it throws InvalidOperationException.
    ''' </summary>
    Public Sub __DataBinding__control109(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        ' CType raises InvalidCastException if the control ever sits under a binding container
        ' that is not a RepeaterItem, so this handler only works inside repeater templates.
        container = CType(target.BindingContainer, RepeaterItem)
        ' Convert.ToString with CurrentCulture formats numbers using the server thread's culture.
        ' For example, 12.5 becomes "12.5" under en-US but "12,5" under a culture that uses a
        ' comma as the decimal separator, so any code that reads the field back must parse it the
        ' same way. A null value yields an empty string. If the data item has no TaxRequired
        ' property, Eval throws HttpException.
        target.Value = System.Convert.ToString(Me.Eval("TaxRequired"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control110() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAmtSaleTax"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control110
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Uses the same binding pattern, reading AmtSaleTax. The culture formatting, the null handling
    ''' and the RepeaterItem cast described above apply equally to this handler and every one after
    ''' it.
    ''' </summary>
    Public Sub __DataBinding__control110(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("AmtSaleTax"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control111() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBatchCess"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control111
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies BatchCess into the hidden value during the row's binding pass.
    ''' </summary>
    Public Sub __DataBinding__control111(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("BatchCess"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control112() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiItemCessPer"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control112
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' The control ID is hiItemCessPer while the value comes from the MCN_CESSPER field. Lookups of
    ''' the control go by the ID as written, and changes to the data shape go by the field name.
    ''' </summary>
    Public Sub __DataBinding__control112(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("MCN_CESSPER"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the literal that closes the previous table cell, opens the next one and prints the
    ''' row's OrgMRP as visible text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control113() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        ' DataBoundLiteralControl(2, 1) holds two static strings and one bound string and renders
        ' them interleaved as static 0, bound 0, static 1. With OrgMRP equal to 150, the output is
        ' the closing td, blank lines, the opening td, the text 150, then the trailing whitespace.
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & vbCrLf & "                                                                                <td >" & vbCrLf & "                                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control113
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Only the bound slot changes from row to row. The static strings set in the factory are the
    ''' same for every row.
    ''' </summary>
    Public Sub __DataBind__control113(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Slot 0 is the only bound slot, which matches the single bound string declared in the
        ' constructor; an index of 1 here would be out of range.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("OrgMRP"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control114() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' hidOrgMRP reads the same OrgMRP field as the visible literal, so the row both displays
        ' the value and carries it in a form field that is posted with the page.
        ctrl.ID = "hidOrgMRP"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control114
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control114(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("OrgMRP"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control115() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                                <td >" & vbCrLf & "                                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control115
        result = ctrl
        Return result
    End Function

    Public Sub __DataBind__control115(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Prints MRP as cell text, using the same static-bound-static layout as the OrgMRP
        ' literal.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("MRP"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control116() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMRP"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control116
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control116(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' The hidden hidMRP mirrors the visible MRP text, formatted in the same culture.
        target.Value = System.Convert.ToString(Me.Eval("MRP"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control117() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidUnitMRP"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control117
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control117(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' hidUnitMRP takes its value from the MRPqtyUnit field. It has no visible literal built in
        ' this file.
        target.Value = System.Convert.ToString(Me.Eval("MRPqtyUnit"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control118() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                                <td >" & vbCrLf & "                                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control118
        result = ctrl
        Return result
    End Function

    Public Sub __DataBind__control118(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Shows CalculatedValue as cell text. The hidden hidCalculatedValue below carries the same
        ' field.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("CalculatedValue"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control119() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCalculatedValue"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control119
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control119(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("CalculatedValue"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, this hidden field has no binding handler. Every row renders it with
    ''' the fixed value "0", and data binding never changes it, so any other value must come from
    ''' code outside data binding or from the browser.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control120() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDiscAmt"
        ctrl.Value = "0"
        result = ctrl
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control121() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOtherChargesCalculated"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control121
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control121(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Carries OtherChargesCalculated for the row as a culture-formatted string.
        target.Value = System.Convert.ToString(Me.Eval("OtherChargesCalculated"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row OC button. No Click handler is attached in this factory.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control122() As Button
        Dim result As Button
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ' The stylesheet skin is applied before the explicit assignments, so the CssClass and Text
        ' set below override any values the skin supplies. Moving this call after them would let
        ' the skin's values win.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNoc"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer;")
        ctrl.CssClass = "NewButton"
        ctrl.Text = "OC"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' hdnSelectSlno works like hidDiscAmt: it has a fixed initial value of "0" and no binding
    ''' handler, so every row starts with "0".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control123() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnSelectSlno"
        ctrl.Value = "0"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Header template of the charges repeater. It adds one fixed block of markup taken from the
    ''' page's resource data. The two numbers give the block's offset and length within that data,
    ''' and the final True marks the block as ASCII-only.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control125(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(235224, 1081, True))
    End Sub

    ''' <summary>
    ''' Starts each charge row: opens a table row and its first cell, then prints the charge's
    ''' serial number.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control127() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                                                        <tr id=""lstrow"">" & vbCrLf & "                                                                                            <td >" & vbCrLf & "                                                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control127
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Eval here resolves against the current element of OtherChargesList, not the outer row. The
    ''' inner repeater pushes each of its own items onto the data-binding context while binding
    ''' them.
    ''' </summary>
    Public Sub __DataBind__control127(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' The visible serial literal and this hidden input read the same Slno field, so the row shows
    ''' the number and also carries it in a form field.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control128() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSlno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control128
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control128(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control129() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                                                            </td>" & vbCrLf & "                                                                                            <td >" & vbCrLf & "                                                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control129
        result = ctrl
        Return result
    End Function

    Public Sub __DataBind__control129(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Prints ChargesName as the text of the second cell.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("ChargesName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control130() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidChargesName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control130
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control130(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' ChargesCode has no visible counterpart. It appears in the row only as this hidden input.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control131() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidChargesCode"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control131
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control131(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control132() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAlias"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control132
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' The hidden input is named hidAlias, but its value comes from the ChargesAlias field.
    ''' </summary>
    Public Sub __DataBinding__control132(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesAlias"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control133() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                                                            </td>" & vbCrLf & "                                                                                            <td >" & vbCrLf & "                                                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control133
        result = ctrl
        Return result
    End Function

    Public Sub __DataBind__control133(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Prints the charge Amount in the third cell, formatted with the current culture.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control134() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control134
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control134(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the body of each charge row. The order of the AddParsedSubObject calls is the render
    ''' order: serial cell with hidSlno, name cell with hidChargesName, hidChargesCode and hidAlias,
    ''' then the amount cell with hidAmount, then a closing markup block. Each instantiation gets
    ''' its own controls, and because RepeaterItem is a naming container, repeated IDs such as
    ''' hidSlno get a distinct UniqueID in every row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control126(ByVal __ctrl As Control)
        Dim slnoLiteral As DataBoundLiteralControl = __BuildControl__control127()
        Dim slnoHidden As HtmlInputHidden
        Dim chargesNameLiteral As DataBoundLiteralControl
        Dim chargesNameHidden, chargesCodeHidden, aliasHidden As HtmlInputHidden
        Dim amountLiteral As DataBoundLiteralControl
        Dim amountHidden As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        ' The literal is added before its hidden input, so the input renders inside the cell that
        ' the literal opens. Reordering these calls would move hidden fields into a different
        ' cell.
        parser.AddParsedSubObject(slnoLiteral)
        slnoHidden = __BuildControl__control128()
        parser.AddParsedSubObject(slnoHidden)
        chargesNameLiteral = __BuildControl__control129()
        parser.AddParsedSubObject(chargesNameLiteral)
        chargesNameHidden = __BuildControl__control130()
        parser.AddParsedSubObject(chargesNameHidden)
        ' Fixed whitespace between the hidden inputs. These plain literals are not data-bound and
        ' render the same in every row.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                                                "))
        chargesCodeHidden = __BuildControl__control131()
        parser.AddParsedSubObject(chargesCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                                                "))
        aliasHidden = __BuildControl__control132()
        parser.AddParsedSubObject(aliasHidden)
        amountLiteral = __BuildControl__control133()
        parser.AddParsedSubObject(amountLiteral)
        amountHidden = __BuildControl__control134()
        parser.AddParsedSubObject(amountHidden)
        ' Closes the row with a fixed markup block read from the page's resource data, located by
        ' offset and length in the same way as the header block.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(236305, 280, True))
    End Sub

    ''' <summary>
    ''' Footer template: closes the tbody and the table after the last row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control135(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                                        </tbody> </table>" & vbCrLf & "                                                                                    "))
    End Sub

    ''' <summary>
    ''' Builds the nested repeater that lists a row's other charges. Each template is wrapped in a
    ''' CompiledTemplateBuilder, so its build method runs every time the repeater instantiates that
    ''' template: once for each item, and once each for the header and footer when they are created.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control124() As Repeater
        Dim result As Repeater
        Dim ctrl As New Repeater()
        ctrl.TemplateControl = Me
        ' The header, item and footer build methods only add child controls to the container they
        ' are given. They do not bind values themselves; the item's bound values come from the
        ' handlers wired inside those controls.
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control125))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control126))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control135))
        ctrl.ID = "rptItemOtherCharges"
        ctrl.Visible = True
        ' The data source is assigned in a DataBinding handler rather than at build time, because
        ' the list exists only while the enclosing outer item is being bound.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control124
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Supplies the nested repeater's data. Eval reads OtherChargesList from the enclosing outer
    ''' item. A Repeater raises DataBinding before it enumerates DataSource, so an assignment made
    ''' here takes effect within the same bind.
    ''' </summary>
    Public Sub __DataBinding__control124(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As Repeater = CType(sender, Repeater)
        container = CType(target.BindingContainer, RepeaterItem)
        ' If OtherChargesList is Nothing, the repeater creates no items. If the outer item has no
        ' property with that name, Eval throws HttpException.
        target.DataSource = Me.Eval("OtherChargesList")
    End Sub
End Class
End Namespace
