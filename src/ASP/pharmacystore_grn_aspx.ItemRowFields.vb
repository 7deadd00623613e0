' Builds the server controls for the table cells of one repeater row: a document-number cell, a
' document-date cell, an item-name cell, and the pieces of an item-alias cell. Each visible value
' is paired with hidden inputs that carry that row's fields back to the server on postback,
' including rates, MRP, margin settings and pack quantities. Builder functions create each
' control, add its children in render order and attach a DataBinding handler. The handlers run
' only when the row is data-bound, and they read the current row's data item through Eval. Until
' then every hidden value and data-bound text slot stays unset.
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports CylazaFx40.Mediware.CAS.Domain
Imports CylazaFx40.Mediware.CAS.Domain.Validators
Imports CylazaFx40.Mediware.CAS.Core
Imports ReportDocument = CrystalDecisions.CrystalReports.Engine.ReportDocument
Imports System.Globalization
Imports CylazaFx40.Mediware.CAS.Core.ApplicationSettingsHelper
Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Fills the single data-bound slot of the document-number literal with DocShowNo. Eval
    ''' resolves against the data item of the repeater row now being bound. The CType on
    ''' BindingContainer throws InvalidCastException if the literal is bound anywhere other than
    ''' directly inside a RepeaterItem. Convert.ToString with a format provider turns null or DBNull
    ''' into an empty string, so a missing DocShowNo renders as blank text rather than failing.
    ''' </summary>
    Public Sub __DataBind__control31(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("DocShowNo"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden field that carries DocNo. Its value is left empty here and assigned only
    ''' when the row binds. The ID "hidDocNo" repeats in every row. Because each RepeaterItem is a
    ''' naming container, the rendered names stay unique per row, and server code reaches the field
    ''' through that row's FindControl.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDocNo"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control32
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' The cell shows DocShowNo as text, but this field holds DocNo. The row therefore posts back a
    ''' value that is never displayed.
    ''' </summary>
    Public Sub __DataBinding__control32(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("DocNo"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Literal text is never posted back, so the displayed DocShowNo is copied into this hidden
    ''' field to make it available on postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDocShowNo"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control33
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control33(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("DocShowNo"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Assembles the document-number cell. The order of AddParsedSubObject calls is the render
    ''' order: the bound literal, hidDocNo, a whitespace literal, hidDocShowNo, then trailing
    ''' whitespace. Reordering these calls changes the markup that any code walking the cell's
    ''' children will see.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("class", "highlightTR")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 9%; cursor: pointer;")
        Dim literal As DataBoundLiteralControl = __BuildControl__control31()
        Dim docNoHidden, docShowNoHidden As HtmlInputHidden
        ' The cell is used through IParserAccessor so children are appended to its Controls
        ' collection the same way markup children would be.
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(literal)
        docNoHidden = __BuildControl__control32()
        parser.AddParsedSubObject(docNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        docShowNoHidden = __BuildControl__control33()
        parser.AddParsedSubObject(docShowNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        AddHandler cell.DataBinding, AddressOf __DataBinding__control30
        result = cell
        Return result
    End Function

    ''' <summary>
    ''' Stamps the row's Slno on the cell. The date cell and item-name cell receive the same value,
    ''' so clicking any of the three identifies the same row. For example, Slno 3 renders as
    ''' data-slno="3", and a null Slno renders as an empty attribute.
    ''' </summary>
    Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim cell As HtmlTableCell = CType(sender, HtmlTableCell)
        container = CType(cell.BindingContainer, RepeaterItem)
        CType(cell, IAttributeAccessor).SetAttribute("data-slno", Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' A DataBoundLiteralControl created with (2, 1) has two static strings and one data-bound
    ''' slot. It renders as static 0, then bound 0, then static 1. Here that means
    ''' newline-and-indent, the date text, and newline-and-indent again.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        literal.SetStaticString(0, vbCrLf & "                                                            ")
        literal.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control35
        result = literal
        Return result
    End Function

    ''' <summary>
    ''' DocDt is formatted with the current thread culture. The same stored value can therefore
    ''' render differently for users whose requests run under different cultures.
    ''' </summary>
    Public Sub __DataBind__control35(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("DocDt"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Hidden copy of DocDt, set during binding to the same culture-formatted string as the visible
    ''' text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDocDt"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control36
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Any server code that parses this value back into a date after postback must use the culture
    ''' the page was rendered under. Otherwise, day and month order or separators may not match.
    ''' </summary>
    Public Sub __DataBinding__control36(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("DocDt"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Document-date cell. It has the same class, width and pointer cursor as the document-number
    ''' cell. Its children are the bound literal, hidDocDt and trailing whitespace.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("class", "highlightTR")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 9%; cursor: pointer;")
        Dim literal As DataBoundLiteralControl = __BuildControl__control35()
        Dim docDtHidden As HtmlInputHidden
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(literal)
        docDtHidden = __BuildControl__control36()
        parser.AddParsedSubObject(docDtHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        AddHandler cell.DataBinding, AddressOf __DataBinding__control34
        result = cell
        Return result
    End Function

    ''' <summary>
    ''' Sets the same Slno-based data-slno as the other cells of this row.
    ''' </summary>
    Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim cell As HtmlTableCell = CType(sender, HtmlTableCell)
        container = CType(cell.BindingContainer, RepeaterItem)
        CType(cell, IAttributeAccessor).SetAttribute("data-slno", Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Literal for the visible item name. It uses the same two-static, one-bound layout as the
    ''' other literals.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        literal.SetStaticString(0, vbCrLf & "                                                            ")
        literal.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control38
        result = literal
        Return result
    End Function

    ''' <summary>
    ''' A null or DBNull ItemName leaves the item cell with no visible text. The hidden inputs after
    ''' it still render.
    ''' </summary>
    Public Sub __DataBind__control38(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("ItemName"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Carries ItemName so the name the user saw returns with the postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemName"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control39
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control39(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("ItemName"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Carries ItemAlias inside the item-name cell, separate from the alias text shown in its own
    ''' literal.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemAlias"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control40
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control40(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("ItemAlias"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden field for Prate. Numeric fields become strings here, so their text
    ''' depends on the format provider used during binding.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPrate"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control41
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Prate is formatted with CurrentCulture. For example, a decimal 12.5 becomes "12.5" under a
    ''' period-decimal culture and "12,5" under a comma-decimal culture. Code reading it back must
    ''' parse with the same culture.
    ''' </summary>
    Public Sub __DataBinding__control41(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("Prate"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for MRP, filled at binding time.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMRP"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control42
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control42(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("MRP"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for OrgMRP. It sits next to hidMRP so both values post back together.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control43() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOrgMRP"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control43
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' OrgMRP is bound from its own field, independent of MRP. The two hidden values may differ
    ''' within one row.
    ''' </summary>
    Public Sub __DataBinding__control43(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("OrgMRP"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for BatchRequired.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBatchRequired"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control44
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' If BatchRequired is a Boolean, Convert.ToString yields "True" or "False" regardless of
    ''' culture. Code comparing the posted value must match that exact casing.
    ''' </summary>
    Public Sub __DataBinding__control44(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("BatchRequired"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for MarginRequired, bound the same way as hidBatchRequired.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMarginRequired"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control45
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control45(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("MarginRequired"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for ItemMarginPer. A numeric percentage is rendered with the current culture's
    ''' decimal separator.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control46() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemMarginPer"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control46
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control46(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("ItemMarginPer"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for RangeMarginPer, next to hidItemMarginPer so both margin values travel with
    ''' the row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control47() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidRangeMarginPer"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control47
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control47(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("RangeMarginPer"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for PurRateFor.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPurRateFor"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control48
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control48(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("PurRateFor"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for MrpRateFor.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMrpRateFor"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control49
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control49(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("MrpRateFor"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for StripQty. A null quantity posts back as an empty string, not zero.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidStripQty"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control50
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control50(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("StripQty"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for PackQty, the last child of the item-name cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control51() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPackQty"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control51
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control51(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("PackQty"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Assembles the item-name cell. It is 29% wide and wraps long names at any character
    ''' (white-space normal with word-break break-all). Its children are the name literal followed
    ''' by 13 hidden inputs, separated by whitespace literals.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("class", "highlightTR")
        CType(cell, IAttributeAccessor).SetAttribute("style", "white-space: normal; word-break: break-all; cursor: pointer;width: 29%;")
        Dim literal As DataBoundLiteralControl = __BuildControl__control38()
        ' The declaration order here differs from the build order below. Only the sequence of
        ' AddParsedSubObject calls decides how the children render.
        Dim rangeMarginPerHidden, purRateForHidden, mrpRateForHidden, stripQtyHidden, packQtyHidden, itemNameHidden, itemAliasHidden, prateHidden, mrpHidden, orgMrpHidden, batchRequiredHidden, marginRequiredHidden, itemMarginPerHidden As HtmlInputHidden
        Dim parser As IParserAccessor = cell
        ' The visible name is added first, so it renders before every hidden input in the cell.
        parser.AddParsedSubObject(literal)
        itemNameHidden = __BuildControl__control39()
        parser.AddParsedSubObject(itemNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        itemAliasHidden = __BuildControl__control40()
        parser.AddParsedSubObject(itemAliasHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        prateHidden = __BuildControl__control41()
        parser.AddParsedSubObject(prateHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        mrpHidden = __BuildControl__control42()
        parser.AddParsedSubObject(mrpHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        orgMrpHidden = __BuildControl__control43()
        parser.AddParsedSubObject(orgMrpHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        batchRequiredHidden = __BuildControl__control44()
        parser.AddParsedSubObject(batchRequiredHidden)
        ' This whitespace literal holds two line breaks instead of one. It only affects the
        ' spacing of the emitted markup.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            " & vbCrLf & "                                                            "))
        marginRequiredHidden = __BuildControl__control45()
        parser.AddParsedSubObject(marginRequiredHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        itemMarginPerHidden = __BuildControl__control46()
        parser.AddParsedSubObject(itemMarginPerHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        rangeMarginPerHidden = __BuildControl__control47()
        parser.AddParsedSubObject(rangeMarginPerHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        purRateForHidden = __BuildControl__control48()
        parser.AddParsedSubObject(purRateForHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        mrpRateForHidden = __BuildControl__control49()
        parser.AddParsedSubObject(mrpRateForHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        stripQtyHidden = __BuildControl__control50()
        parser.AddParsedSubObject(stripQtyHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        packQtyHidden = __BuildControl__control51()
        parser.AddParsedSubObject(packQtyHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        ' The cell's DataBinding fires before its children bind, so data-slno is set first.
        ' Neither step depends on the other.
        AddHandler cell.DataBinding, AddressOf __DataBinding__control37
        result = cell
        Return result
    End Function

    ''' <summary>
    ''' Same Slno stamp as the document-number and document-date cells. All three share one
    ''' data-slno per row.
    ''' </summary>
    Public Sub __DataBinding__control37(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim cell As HtmlTableCell = CType(sender, HtmlTableCell)
        container = CType(cell.BindingContainer, RepeaterItem)
        CType(cell, IAttributeAccessor).SetAttribute("data-slno", Convert.ToString(Me.Eval("Slno"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Literal for the visible item alias, with whitespace on both sides of the bound slot.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control53() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        literal.SetStaticString(0, vbCrLf & "                                                            ")
        literal.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control53
        result = literal
        Return result
    End Function

    ''' <summary>
    ''' Writes ItemAlias as visible text. The same field is also stored in hidItemAlias within the
    ''' item-name cell.
    ''' </summary>
    Public Sub __DataBind__control53(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(Me.Eval("ItemAlias"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Hidden field for ItemCode. Its per-row ID is resolved through the RepeaterItem naming
    ''' container, like the other hidden inputs.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control54() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemCode"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control54
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' ItemCode is not shown as text anywhere in these cells. This hidden value is the only way it
    ''' reaches the browser and comes back on postback.
    ''' </summary>
    Public Sub __DataBinding__control54(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(Me.Eval("ItemCode"), CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
