Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Creates the hidden input hiItemCessPer for one repeater item. It starts with no value and
    ''' gets one only when __DataBinding__control151 runs. The DebuggerNonUserCode attribute makes
    ''' the debugger step over this builder when Just My Code is on.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control151() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hiItemCessPer"

        ' The value is filled only when DataBind reaches this control. On a postback that does not
        ' rebind, this handler does not run and the field keeps the value the browser posted back
        ' for it.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control151

        Return ctrl
    End Function

    ''' <summary>
    ''' Runs during the item's DataBind. Me.Eval reads the data item that is currently being bound,
    ''' so it only works while the repeater is binding and throws if called at any other time.
    ''' DataBinder throws if the item has no MCN_CESSPER member. A null or DBNull value becomes an
    ''' empty string through Convert.ToString.
    ''' </summary>
    Public Sub __DataBinding__control151(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        TargetControl = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        ' The cast requires the binding container to be a RepeaterItem. If this control is placed
        ' under any other kind of data-bound container, CType throws InvalidCastException.
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        ' The value is formatted with the server's current culture. For example, 2.5 is written as
        ' "2.5" under en-US and "2,5" under de-DE, so anything that parses it back must use the
        ' same culture.
        TargetControl.Value = Global.System.Convert.ToString(Me.Eval("MCN_CESSPER"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the 5%-wide clickable cell. It holds the bound literal from control141 and then ten
    ''' hidden inputs, each followed by an indentation literal. Children are rendered in the order
    ''' they are added, so the inputs appear in the HTML in builder order, control142 through
    ''' control151.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control140() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("class") = "highlightTR"
        ctrl.Attributes("style") = "width: 5%; cursor: pointer;"

        Dim ctl1 As Global.System.Web.UI.DataBoundLiteralControl
        ctl1 = Me.__BuildControl__control141()
        Dim ctl2, ctl3, ctl4, ctl5, ctl6, ctl7, ctl8, ctl9, ctl10, ctl11 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' The bound literal is added first and has no whitespace literal before it, so its text
        ' comes directly after the opening td tag.
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)

        ctl2 = Me.__BuildControl__control142()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl2)
        ' Each vbCrLf-plus-spaces literal keeps the emitted HTML laid out as in the markup. They
        ' add only whitespace text between the hidden inputs.
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        ctl3 = Me.__BuildControl__control143()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl3)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        ctl4 = Me.__BuildControl__control144()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl4)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        ctl5 = Me.__BuildControl__control145()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl5)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        ctl6 = Me.__BuildControl__control146()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl6)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        ctl7 = Me.__BuildControl__control147()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl7)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        ctl8 = Me.__BuildControl__control148()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl8)
        ' Unlike its neighbours, this literal starts with one space, and that space is written
        ' into the cell as text.
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" " & vbCrLf & Space(60)))

        ctl9 = Me.__BuildControl__control149()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl9)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        ctl10 = Me.__BuildControl__control150()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl10)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        ' control151 is the hiItemCessPer builder above, so that field is always the last input in
        ' this cell.
        ctl11 = Me.__BuildControl__control151()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl11)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(56)))

        ' The cell's own handler sets only data-slno. DataBind raises a control's DataBinding
        ' before binding its children, so this attribute is set before the literal and the hidden
        ' inputs are filled.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control140

        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the item's Slno into data-slno. The row (control16) and cells control152 and
    ''' control155 read the same field, so for Slno 3 each of them renders data-slno="3".
    ''' </summary>
    Public Sub __DataBinding__control140(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        TargetControl = CType(sender, Global.System.Web.UI.HtmlControls.HtmlTableCell)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        TargetControl.Attributes("data-slno") = Global.System.Convert.ToString(Me.Eval("Slno"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' The DataBoundLiteralControl(1, 1) constructor reserves one static slot and one bound slot.
    ''' The bound slot stays empty until __DataBind__control154 writes TaxAmount into it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control154() As Global.System.Web.UI.DataBoundLiteralControl
        Dim ctrl As Global.System.Web.UI.DataBoundLiteralControl

        ctrl = New Global.System.Web.UI.DataBoundLiteralControl(1, 1)

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control154

        Return ctrl
    End Function

    Public Sub __DataBind__control154(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.DataBoundLiteralControl

        TargetControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        ' Index 0 is the only bound slot the constructor created, so index 1 or higher would be
        ' out of range. A Decimal TaxAmount of 18.00 keeps its scale and renders as "18.00" under
        ' en-US.
        TargetControl.SetDataBoundString(0, Global.System.Convert.ToString(Me.Eval("TaxAmount"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the lblTotaltax label, whose content is the TaxAmount literal from control154.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control153() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label

        ctrl = New Global.System.Web.UI.WebControls.Label

        ' The stylesheet-theme skin is applied before ID and any other property is set, so values
        ' assigned afterwards override the skin. Moving this call below them would let the skin's
        ' values replace them.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblTotaltax"

        Dim ctl1 As Global.System.Web.UI.DataBoundLiteralControl
        ctl1 = Me.__BuildControl__control154()
        ' The bound literal is not a LiteralControl, so the label keeps it as a child control
        ' instead of copying it into Text. The label therefore renders whatever TaxAmount string
        ' was bound.
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a right-aligned, 8%-wide cell around lblTotaltax. Like control140, it carries the
    ''' item's Slno in data-slno.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control152() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("class") = "highlightTR"
        ctrl.Attributes("style") = "width: 8%; cursor: pointer;text-align:right;"

        Dim ctl1 As Global.System.Web.UI.WebControls.Label
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(59)))
        ctl1 = Me.__BuildControl__control153()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(56)))

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control152

        Return ctrl
    End Function

    Public Sub __DataBinding__control152(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        TargetControl = CType(sender, Global.System.Web.UI.HtmlControls.HtmlTableCell)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        TargetControl.Attributes("data-slno") = Global.System.Convert.ToString(Me.Eval("Slno"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Same one-static, one-bound slot layout as control154, but the bound slot receives
    ''' TotalAmount.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control157() As Global.System.Web.UI.DataBoundLiteralControl
        Dim ctrl As Global.System.Web.UI.DataBoundLiteralControl

        ctrl = New Global.System.Web.UI.DataBoundLiteralControl(1, 1)

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control157

        Return ctrl
    End Function

    Public Sub __DataBind__control157(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.DataBoundLiteralControl

        TargetControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        ' A Decimal TotalAmount of 1234.5 renders as "1234.5" under en-US and "1234,5" under
        ' de-DE. No digit grouping is added, because Convert.ToString uses general formatting.
        TargetControl.SetDataBoundString(0, Global.System.Convert.ToString(Me.Eval("TotalAmount"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates lblTotalAmount. As with lblTotaltax, the skin is applied first and the bound literal
    ''' becomes the label's child.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control156() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label

        ctrl = New Global.System.Web.UI.WebControls.Label

        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblTotalAmount"

        Dim ctl1 As Global.System.Web.UI.DataBoundLiteralControl
        ctl1 = Me.__BuildControl__control157()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the right-aligned, 8%-wide cell that holds lblTotalAmount and binds data-slno from
    ''' Slno, as control152 does.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control155() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("class") = "highlightTR"
        ctrl.Attributes("style") = "width: 8%; cursor: pointer;text-align:right;"

        Dim ctl1 As Global.System.Web.UI.WebControls.Label
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(59)))
        ctl1 = Me.__BuildControl__control156()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)
        ' The trailing literal starts with a space, which is written into the cell right after the
        ' label.
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" " & vbCrLf & Space(56)))

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control155

        Return ctrl
    End Function

    Public Sub __DataBinding__control155(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        TargetControl = CType(sender, Global.System.Web.UI.HtmlControls.HtmlTableCell)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        TargetControl.Attributes("data-slno") = Global.System.Convert.ToString(Me.Eval("Slno"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates ImgBtnAddBatch. Clicking it posts back and raises a Command event with CommandName
    ''' "EditBatch" and the item's Slno as CommandArgument. That event bubbles through the
    ''' RepeaterItem to the repeater's ItemCommand.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control159() As Global.System.Web.UI.WebControls.ImageButton
        Dim ctrl As Global.System.Web.UI.WebControls.ImageButton

        ctrl = New Global.System.Web.UI.WebControls.ImageButton

        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ImgBtnAddBatch"
        ctrl.Attributes("title") = "Clear"
        ctrl.Attributes("Style") = "padding: 3px; cursor: pointer; margin-top: 1px;"
        ctrl.CssClass = "NewButton"
        ctrl.ImageUrl = "img/AddBatch.png"
        ctrl.ToolTip = "Edit Batch"
        ' CommandName is the only value that tells this button apart from the EditRow, DeleteRow
        ' and showBatch buttons in the same row. Any code that dispatches on it must use exactly
        ' this text.
        ctrl.CommandName = "EditBatch"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control159

        Return ctrl
    End Function

    ''' <summary>
    ''' CommandArgument is set at bind time and kept in the button's view state. On a later postback
    ''' the button therefore still reports its own item's Slno without the repeater being rebound.
    ''' </summary>
    Public Sub __DataBinding__control159(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.WebControls.ImageButton

        TargetControl = CType(sender, Global.System.Web.UI.WebControls.ImageButton)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        TargetControl.CommandArgument = Global.System.Convert.ToString(Me.Eval("Slno"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the 1%-wide cell that holds ImgBtnAddBatch. It has no DataBinding handler, so unlike
    ''' cells 140, 152 and 155 it carries no data-slno attribute.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control158() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("class") = ""
        ctrl.Attributes("style") = "width: 1%; text-align: right;"

        Dim ctl1 As Global.System.Web.UI.WebControls.ImageButton
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))
        ctl1 = Me.__BuildControl__control159()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbCrLf & Space(56)))

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the item-level edit button, ImageButton1, which raises the EditRow command with the
    ''' item's Slno.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control161() As Global.System.Web.UI.WebControls.ImageButton
        Dim ctrl As Global.System.Web.UI.WebControls.ImageButton

        ctrl = New Global.System.Web.UI.WebControls.ImageButton

        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ImageButton1"
        ctrl.ImageUrl = "../Img/Edit.png"
        ctrl.Attributes("Style") = "padding: 0px !important; margin-top: 0px;"
        ctrl.CommandName = "EditRow"
        ' The extra grnitemedit class sets this button apart from the other NewButton buttons in
        ' the row, including ImgBtnAddBatch and imgDelete.
        ctrl.CssClass = "NewButton grnitemedit"
        ctrl.ToolTip = "Edit Item"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control161

        Return ctrl
    End Function

    ''' <summary>
    ''' As with the other command buttons, Slno is the only thing that identifies which item the
    ''' EditRow command is for.
    ''' </summary>
    Public Sub __DataBinding__control161(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.WebControls.ImageButton

        TargetControl = CType(sender, Global.System.Web.UI.WebControls.ImageButton)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        TargetControl.CommandArgument = Global.System.Convert.ToString(Me.Eval("Slno"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the 1%-wide, left-aligned cell holding the edit button. The cell itself has no
    ''' binding.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control160() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("class") = ""
        ctrl.Attributes("style") = "width: 1%; text-align: left;"

        Dim ctl1 As Global.System.Web.UI.WebControls.ImageButton
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(64)))
        ctl1 = Me.__BuildControl__control161()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(56)))

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates imgDelete, which raises the DeleteRow command. Its CommandArgument comes from the
    ''' same Slno field as the edit buttons, so every command from one row refers to the same item.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control163() As Global.System.Web.UI.WebControls.ImageButton
        Dim ctrl As Global.System.Web.UI.WebControls.ImageButton

        ctrl = New Global.System.Web.UI.WebControls.ImageButton

        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgDelete"
        ctrl.Attributes("title") = "Clear"
        ctrl.Attributes("Style") = "padding: 3px; cursor: pointer; margin-top: 1px;"
        ctrl.CssClass = "NewButton"
        ctrl.ImageUrl = "../Img/cross_close.png"
        ctrl.ToolTip = "Delete Row"
        ctrl.CommandName = "DeleteRow"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control163

        Return ctrl
    End Function

    ''' <summary>
    ''' If two items shared an Slno, DeleteRow, EditRow and EditBatch would send identical arguments
    ''' for both rows.
    ''' </summary>
    Public Sub __DataBinding__control163(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.WebControls.ImageButton

        TargetControl = CType(sender, Global.System.Web.UI.WebControls.ImageButton)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        TargetControl.CommandArgument = Global.System.Convert.ToString(Me.Eval("Slno"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the 1%-wide cell holding imgDelete. Its closing literal indents 60 spaces instead of
    ''' the 56 used by its sibling cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control162() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("class") = ""
        ctrl.Attributes("style") = "width: 1%; text-align: left;"

        Dim ctl1 As Global.System.Web.UI.WebControls.ImageButton
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(64)))
        ctl1 = Me.__BuildControl__control163()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates BTNviewBatch, a text button that raises showBatch with the item's Slno. The inline
    ''' display:none keeps it in the rendered HTML but out of view.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control165() As Global.System.Web.UI.WebControls.Button
        Dim ctrl As Global.System.Web.UI.WebControls.Button

        ctrl = New Global.System.Web.UI.WebControls.Button

        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNviewBatch"
        ctrl.CommandName = "showBatch"
        ' Setting Visible to False instead would leave the button out of the HTML entirely, and it
        ' could then never post its showBatch command.
        ctrl.Attributes("Style") = "cursor: pointer; display: none;"
        ctrl.CssClass = "showbatch"
        ctrl.Text = "View Batch"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control165

        Return ctrl
    End Function

    Public Sub __DataBinding__control165(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.WebControls.Button

        TargetControl = CType(sender, Global.System.Web.UI.WebControls.Button)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        TargetControl.CommandArgument = Global.System.Convert.ToString(Me.Eval("Slno"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds a bare td with no attributes that holds only BTNviewBatch.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control164() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        Dim ctl1 As Global.System.Web.UI.WebControls.Button
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))
        ctl1 = Me.__BuildControl__control165()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(56)))

        Return ctrl
    End Function

    ''' <summary>
    ''' Fills a row's cell collection with fifteen cells. The order of the Add calls is the column
    ''' order of the rendered row.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control17(ByVal __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCellCollection)
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Each Add appends to the end of the collection. The first cell built here becomes
        ' Cells(0), and the cell from control164 becomes Cells(14).
        ctrl = Me.__BuildControl__control18()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control20()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control26()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control30()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control34()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control37()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control52()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control137()
        __ctrl.Add(ctrl)

        ' The cells from control140 through control164 occupy indexes 8 to 14, in this order:
        ' hidden-field cell, tax, total, batch button, edit, delete, and view-batch.
        ctrl = Me.__BuildControl__control140()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control152()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control155()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control158()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control160()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control162()
        __ctrl.Add(ctrl)

        ctrl = Me.__BuildControl__control164()
        __ctrl.Add(ctrl)
    End Sub

    ''' <summary>
    ''' Builds the per-item row lstrow with a grey background. control17 fills its cells, and the
    ''' row binds Slno into data-slno like several of its cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control16() As Global.System.Web.UI.HtmlControls.HtmlTableRow
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableRow

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableRow()
        ctrl.TemplateControl = Me
        ctrl.BgColor = "#f0efef"
        ' RepeaterItem is a naming container, so every item can hold a row with the ID lstrow.
        ' FindControl("lstrow") on an item returns that item's own row, and ClientID gets a
        ' per-item prefix.
        ctrl.ID = "lstrow"

        ' The cells go straight into the Cells collection, with no whitespace literals between
        ' them. HtmlTableRow accepts only HtmlTableCell children through AddParsedSubObject, so a
        ' literal there would throw.
        Me.__BuildControl__control17(ctrl.Cells)

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control16

        Return ctrl
    End Function

    ''' <summary>
    ''' Puts the Slno on the tr element itself, so the same value is also available at row level.
    ''' </summary>
    Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim TargetControl As Global.System.Web.UI.HtmlControls.HtmlTableRow

        TargetControl = CType(sender, Global.System.Web.UI.HtmlControls.HtmlTableRow)
        Container = CType(TargetControl.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)

        TargetControl.Attributes("data-slno") = Global.System.Convert.ToString(Me.Eval("Slno"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Fills the given container with a line break plus 52 spaces, then the row, then a line break
    ''' plus 48 spaces. The row is therefore always at index 1 of the container's Controls.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control15(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableRow

        CType(__ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(52)))

        ctrl = Me.__BuildControl__control16()
        CType(__ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctrl)

        CType(__ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(48)))
    End Sub

    ''' <summary>
    ''' Builds an empty td with no attributes. None of the cells and inputs built from here on have
    ''' DataBinding handlers, so their contents are fixed when built and need no data item.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control169() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        Return ctrl
    End Function

    ''' <summary>
    ''' An empty cell that only fixes the column width at 5%.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control170() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("style") = "width: 5%;"

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates txtFtypeName, which shows the fixed text "Direct". Because it is disabled, browsers
    ''' do not submit it with the form, so its value is for display only.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control172() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        ctrl.Attributes("type") = "text"
        ctrl.ID = "txtFtypeName"
        ctrl.Disabled = True
        ctrl.Attributes("class") = "Mandatory"
        ctrl.Attributes("style") = "width: 90%; color: #000;"
        ctrl.Attributes("autocomplete") = "off"
        ctrl.Value = "Direct"

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates txtFtypeCode, a hidden input with the preset value "D". Unlike the disabled text box
    ''' beside it, this field is submitted on postback.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control173() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.Attributes("type") = "hidden"
        ctrl.Value = "D"
        ctrl.ID = "txtFtypeCode"

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the 10%-wide cell that holds txtFtypeName followed by txtFtypeCode, each preceded by
    ''' an indentation literal.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control171() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("style") = "width: 10%;"

        Dim ctl1 As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctl2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))
        ctl1 = Me.__BuildControl__control172()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)

        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))
        ctl2 = Me.__BuildControl__control173()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl2)

        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(56)))

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates txtDocNo, a disabled text box with no initial value. Until something assigns a
    ''' value, the browser shows the "Not Applicable" placeholder, and the field is not posted while
    ''' it stays disabled.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control175() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        ctrl.Attributes("type") = "text"
        ctrl.Attributes("placeholder") = "Not Applicable"
        ctrl.Disabled = True
        ctrl.ID = "txtDocNo"
        ctrl.Attributes("class") = ""
        ctrl.Attributes("style") = "width: 90%"
        ' autocomplete="off" stops the browser from suggesting earlier entries for this box.
        ctrl.Attributes("autocomplete") = "off"

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates hidFDocShowNo, which starts empty. It is posted back with whatever value it holds at
    ''' submit time.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control176() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hidFDocShowNo"

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates hidFDocNo, which also starts empty and is posted back like hidFDocShowNo.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control177() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hidFDocNo"

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the 9%-wide cell that holds txtDocNo, hidFDocShowNo and hidFDocNo in that order, each
    ''' preceded by an indentation literal.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control174() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Attributes("style") = "width: 9%;"

        Dim ctl1 As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctl2, ctl3 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))
        ctl1 = Me.__BuildControl__control175()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl1)

        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))
        ctl2 = Me.__BuildControl__control176()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl2)

        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(60)))
        ctl3 = Me.__BuildControl__control177()
        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(ctl3)

        CType(ctrl, Global.System.Web.UI.IParserAccessor).AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & Space(56)))

        Return ctrl
    End Function

    ''' <summary>
    ''' Creates txtDocDate with the same settings as txtDocNo: disabled, no initial value and a "Not
    ''' Applicable" placeholder, so it shows the placeholder and is not posted while disabled.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control179() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        ctrl.Attributes("type") = "text"
        ctrl.Attributes("placeholder") = "Not Applicable"
        ctrl.Disabled = True
        ctrl.ID = "txtDocDate"
        ctrl.Attributes("class") = ""
        ctrl.Attributes("style") = "width: 90%"
        ctrl.Attributes("autocomplete") = "off"

        Return ctrl
    End Function

End Class
End Namespace
