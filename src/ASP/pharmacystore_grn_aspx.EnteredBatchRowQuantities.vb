Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Builds the per-row controls of a Repeater item template that lists quantities, units, rates,
    ''' discounts and tax rates, and fills each one from that row's data item. Each builder function
    ''' creates one control, gives it an ID or its fixed markup, and attaches a DataBinding handler.
    ''' The handlers run only when DataBind reaches the item. They read the row through Eval and
    ''' write either a hidden input's Value or a literal's bound text. Hidden inputs keep raw field
    ''' values under fixed IDs, while DataBoundLiteralControl instances emit the markup between
    ''' table cells together with the visible text. The amount cell also reads the page-level
    ''' hidTotalDecimal field, so that field must hold an integer string before the repeater is
    ''' bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control244() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' The same ID is reused in every RepeaterItem. RepeaterItem is a naming container, so each
        ' row renders a distinct client name, and FindControl on an item returns that row's own
        ' input.
        ctrl.ID = "hidQty"
        ' The handler is only wired here. It runs when DataBind reaches this control, so Value
        ' stays empty on a freshly built control until the repeater is bound.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control244
        Return ctrl
    End Function

    Public Sub __DataBinding__control244(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        ' The cast expects the binding container to be a RepeaterItem. Placing this control under
        ' any other kind of container makes CType throw InvalidCastException before the value is
        ' written.
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Convert.ToString turns Nothing or DBNull into an empty string. Because it uses
        ' CurrentCulture, a decimal Qty of 12.5 becomes "12,5" under a culture whose decimal
        ' separator is a comma, so anything parsing this value must use the same culture.
        target.Value = Convert.ToString(Eval("Qty"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control245() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTempPOQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control245
        Return ctrl
    End Function

    Public Sub __DataBinding__control245(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' PoQty is copied without formatting. This input and the three that follow carry the
        ' Po-prefixed fields only as hidden values, and no literal in the row displays them.
        target.Value = Convert.ToString(Eval("PoQty"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control246() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidTempPoQtyUnit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control246
        Return ctrl
    End Function

    Public Sub __DataBinding__control246(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' The raw PoQtyUnit value is kept as is; unlike QtyUnit and FreeQtyUnit, it is never
        ' passed through getUnitName here.
        target.Value = Convert.ToString(Eval("PoQtyUnit"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control247() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidTempPoFreeQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control247
        Return ctrl
    End Function

    Public Sub __DataBinding__control247(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' The free-quantity counterpart of hidTempPOQty, read and converted in the same way.
        target.Value = Convert.ToString(Eval("PoFreeQty"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control248() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidTempPoFreeQtyUnit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control248
        Return ctrl
    End Function

    Public Sub __DataBinding__control248(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Pairs with HidTempPoFreeQty as its unit, again stored as the raw value rather than a
        ' display name.
        target.Value = Convert.ToString(Eval("PoFreeQtyUnit"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control249() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidActualQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control249
        Return ctrl
    End Function

    Public Sub __DataBinding__control249(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' ActualQty is held only in this hidden input; no visible cell in the row shows it.
        target.Value = Convert.ToString(Eval("ActualQty"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control250() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidActualFreeQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control250
        Return ctrl
    End Function

    Public Sub __DataBinding__control250(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' ActualFreeQty follows the same rule as ActualQty: hidden only, converted with the
        ' current culture.
        target.Value = Convert.ToString(Eval("ActualFreeQty"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control251() As DataBoundLiteralControl
        ' Two static strings and one bound string render in the order static 0, bound 0, static 1.
        ' The first static string closes the previous cell and opens a right-aligned one, and the
        ' bound unit name becomes that cell's text.
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control251
        Return ctrl
    End Function

    Public Sub __DataBind__control251(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' CStr converts the QtyUnit value before getUnitName maps it to display text.
        ' CStr(Nothing) yields Nothing, but a DBNull value makes CStr throw InvalidCastException,
        ' so the column needs a value in every bound row.
        target.SetDataBoundString(0, Convert.ToString(getUnitName(CStr(Eval("QtyUnit"))), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control252() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidQtyUnit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control252
        Return ctrl
    End Function

    Public Sub __DataBinding__control252(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Keeps the raw QtyUnit value, while the visible cell shows the name that getUnitName
        ' returned for it.
        target.Value = Convert.ToString(Eval("QtyUnit"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control253() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' This literal has the same layout as the unit-name literal: it closes the previous cell
        ' and opens the right-aligned free-quantity cell.
        ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control253
        Return ctrl
    End Function

    Public Sub __DataBind__control253(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Free quantity is shown as its plain culture-formatted string, with no unit lookup and no
        ' FormatNumber rounding.
        target.SetDataBoundString(0, Convert.ToString(Eval("FreeQty"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control254() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFreeQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control254
        Return ctrl
    End Function

    Public Sub __DataBinding__control254(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Repeats the displayed FreeQty value as a raw field value, so it can be read per row
        ' without parsing rendered text.
        target.Value = Convert.ToString(Eval("FreeQty"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control255() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style="" text-align: right;"">" & vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control255
        Return ctrl
    End Function

    Public Sub __DataBind__control255(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Uses the same getUnitName lookup as the QtyUnit cell, applied to FreeQtyUnit, with the
        ' same rule that DBNull makes CStr throw.
        target.SetDataBoundString(0, Convert.ToString(getUnitName(CStr(Eval("FreeQtyUnit"))), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control256() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFreeQtyUnit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control256
        Return ctrl
    End Function

    Public Sub __DataBinding__control256(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Keeps the raw FreeQtyUnit value beside the mapped name shown in the cell.
        target.Value = Convert.ToString(Eval("FreeQtyUnit"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control257() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control257
        Return ctrl
    End Function

    Public Sub __DataBind__control257(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Rate is shown unformatted here, while the amount cell that follows shows Rate times Qty
        ' rounded by FormatNumber.
        target.SetDataBoundString(0, Convert.ToString(Eval("Rate"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control258() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidRate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control258
        Return ctrl
    End Function

    Public Sub __DataBinding__control258(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Holds the same Rate value as the visible text, as a per-row raw value.
        target.Value = Convert.ToString(Eval("Rate"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control259() As DataBoundLiteralControl
        ' Three static strings and two bound strings render as static 0, bound 0, static 1, bound
        ' 1, static 2. One control therefore emits the amount cell and also opens and fills the
        ' discount-percent cell.
        Dim ctrl As New DataBoundLiteralControl(3, 2)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                          ")
        ctrl.SetStaticString(1, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        ctrl.SetStaticString(2, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control259
        Return ctrl
    End Function

    Public Sub __DataBind__control259(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Eval returns Object, so Rate * Qty is resolved at run time; with Rate 12.5, Qty 4 and
        ' hidTotalDecimal.Value "2", FormatNumber returns "50.00". The TriState arguments force a
        ' leading zero, show negatives with a minus sign rather than parentheses, and turn digit
        ' grouping off, so 1234.5 renders as "1234.50". CInt throws if hidTotalDecimal.Value is
        ' empty or not numeric.
        target.SetDataBoundString(0, Convert.ToString(FormatNumber(Eval("Rate") * Eval("Qty"), CInt(hidTotalDecimal.Value), TriState.True, TriState.False, TriState.False), CultureInfo.CurrentCulture))
        ' The second bound string fills the discount-percent cell that static string 1 opened.
        target.SetDataBoundString(1, Convert.ToString(Eval("DisPer"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control260() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDisPer"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control260
        Return ctrl
    End Function

    Public Sub __DataBinding__control260(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Holds the same DisPer value shown by the amount literal's second bound string.
        target.Value = Convert.ToString(Eval("DisPer"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control261() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control261
        Return ctrl
    End Function

    Public Sub __DataBind__control261(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' DisAmt is read as stored. It is not computed here from DisPer and Rate times Qty, so the
        ' value shown depends only on the data item.
        target.SetDataBoundString(0, Convert.ToString(Eval("DisAmt"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control262() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDisAmt"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control262
        Return ctrl
    End Function

    Public Sub __DataBinding__control262(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Hidden copy of DisAmt, converted with the current culture like the visible text.
        target.Value = Convert.ToString(Eval("DisAmt"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control263() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' The cgstigst class marks this CGST cell apart from the plain right-aligned cells around
        ' it.
        ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td class=""cgstigst"" style=""text-align: right;"">" & vbCrLf & "                                                         ")
        ctrl.SetStaticString(1, vbCrLf & "                                                         ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control263
        Return ctrl
    End Function

    Public Sub __DataBind__control263(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' The CGST rate is shown exactly as converted from the data item, without rounding.
        target.SetDataBoundString(0, Convert.ToString(Eval("CGSTrate"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control264() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCGSTrate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control264
        Return ctrl
    End Function

    Public Sub __DataBinding__control264(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Hidden copy of CGSTrate that sits inside the same cell as the visible rate.
        target.Value = Convert.ToString(Eval("CGSTrate"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control266() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ' This literal is placed inside the tdSGSTRate cell built below. Its static strings
        ' therefore hold only whitespace and no cell tags, because that cell renders its own tags.
        ctrl.SetStaticString(0, vbCrLf & "                                                         ")
        ctrl.SetStaticString(1, vbCrLf & "                                                         ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control266
        Return ctrl
    End Function

    Public Sub __DataBind__control266(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' The SGST rate text is filled when DataBind reaches this literal inside the tdSGSTRate
        ' cell.
        target.SetDataBoundString(0, Convert.ToString(Eval("SGSTrate"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control267() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSGSTrate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control267
        Return ctrl
    End Function

    Public Sub __DataBinding__control267(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Hidden copy of SGSTrate, placed inside tdSGSTRate after the visible text.
        target.Value = Convert.ToString(Eval("SGSTrate"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control265() As HtmlTableCell
        ' Unlike the other cells, the SGST cell is an HtmlTableCell control with its own ID. It
        ' can be found in each item, and it renders its own opening and closing td tags.
        Dim ctrl As New HtmlTableCell("td")
        ctrl.TemplateControl = Me
        ctrl.ID = "tdSGSTRate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "sgst")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right;")
        ' The child literal is built here, but its text is filled only later, when DataBind walks
        ' down to the cell's children.
        Dim literal As DataBoundLiteralControl = Me.__BuildControl__control266()
        Dim hidden As HtmlInputHidden
        ' Children are appended through IParserAccessor in render order: the SGST rate text first,
        ' then hidSGSTrate, then the trailing whitespace literal.
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(literal)
        hidden = Me.__BuildControl__control267()
        parser.AddParsedSubObject(hidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                         "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control268() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' No closing td appears here because the preceding tdSGSTRate cell closes itself. This
        ' string only opens the right-aligned tax-amount cell.
        ctrl.SetStaticString(0, vbCrLf & "                                                        " & vbCrLf & "                                                        <td style=""text-align: right;"">" & vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control268
        Return ctrl
    End Function

    Public Sub __DataBind__control268(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' TaxAmt is shown as stored, converted with the current culture and without any
        ' FormatNumber rounding.
        target.SetDataBoundString(0, Convert.ToString(Eval("TaxAmt"), CultureInfo.CurrentCulture))
    End Sub
End Class
End Namespace
