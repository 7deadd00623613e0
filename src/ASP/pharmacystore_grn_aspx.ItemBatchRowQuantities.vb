' Builds the controls of a data-bound table row, plus a CGST label wrapped in literal markup. Most
' __BuildControl__ methods create one control, set its ID and fixed properties and attach a
' DataBinding handler. The matching handler runs when the enclosing RepeaterItem is data-bound and
' copies one field of the current data item into the control through Me.Eval. The handlers cast
' BindingContainer to RepeaterItem, so these controls must sit inside a Repeater item, and Eval
' only works while that item is binding. Displayed values go into DataBoundLiteralControl cells,
' and most are mirrored in hidden inputs, because only form inputs return on a postback.
Imports System.Web.UI


Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits PharmacyStore_GRN

    ''' <summary>
    ''' Creates the hidden input that holds the row's PreItemCode; the ID and the bound field name
    ''' differ, so a search for one will not find the other.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control55() As System.Web.UI.HtmlControls.HtmlInputHidden

        ' A new instance is made per call, so each Repeater row that instantiates the template
        ' gets its own input.
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.Attributes("type") = "hidden"
        ' The RepeaterItem is a naming container, so this fixed ID repeats safely across rows;
        ' each row's rendered name gets the item's prefix.
        __ctrl.ID = "PrehiditemCode"
        ' Without this handler the input would render with no value, since nothing else assigns
        ' Value.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control55
        Return __ctrl

    End Function

    ''' <summary>
    ''' Runs during the row's DataBind, after the builder has created the control and attached this
    ''' handler.
    ''' </summary>
    Public Sub __DataBinding__control55(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        ' The cast fails with InvalidCastException if the input is placed anywhere other than a
        ' RepeaterItem, so the control cannot be moved out of the Repeater without changing this
        ' line.
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Eval reads the field from the data item the page is currently binding, and throws if
        ' that item has no PreItemCode member; Convert.ToString turns a null field into an empty
        ' value instead of failing.
        target.Value = Convert.ToString(Me.Eval("PreItemCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the label reading CGST. It has no DataBinding handler, so its text is the same on
    ''' every render.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control58() As System.Web.UI.WebControls.Label

        Dim __ctrl As New System.Web.UI.WebControls.Label()
        __ctrl.TemplateControl = Me
        ' The page's style sheet theme skin is applied before the ID, style and text are set, so
        ' the values assigned below override anything the skin sets.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblCGST"
        ' The inline font size goes out as a raw style attribute rather than through the Font
        ' properties.
        __ctrl.Attributes("style") = "font-size:12px;"

        __ctrl.Text = "CGST"
        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills the supplied container with literal markup, the CGST label and more literal markup, in
    ''' that order, through the parser interface, so the children appear in the order they are
    ''' added.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control57(ByVal __ctrl As System.Web.UI.Control)
        ' AddParsedSubObject is reached through IParserAccessor, so any Control can be filled this
        ' way.
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' The markup is read from the page's resource at offset 232403 with length 1407, instead
        ' of being held as a string here.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(232403, 1407, True))
        Dim __ctrl2 As System.Web.UI.WebControls.Label
        ' The label goes between the two markup chunks, so it renders inside whatever element the
        ' first chunk opens.
        __ctrl2 = Me.__BuildControl__control58()
        __parser.AddParsedSubObject(__ctrl2)
        ' The second chunk starts at 232403 + 1407 = 233810, right where the first one ends, so
        ' the two pieces are adjacent in the resource with the label placed between them.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(233810, 1414, True))

    End Sub

    ''' <summary>
    ''' Creates the literal that opens the table row and its first cell and writes the row's Slno
    ''' into that cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control60() As System.Web.UI.DataBoundLiteralControl

        ' Two static strings and one bound slot render interleaved as static 0, bound 0, static 1;
        ' for Slno 3 the output is the row and cell opening markup, then 3, then a line break and
        ' indentation.
        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' Each row renders with the same HTML id "lstrow", because this is plain literal text and
        ' the Repeater's naming prefix does not apply to it.
        __ctrl.SetStaticString(0, ControlChars.CrLf + "                                                                        <tr id=""lstrow"">" + ControlChars.CrLf + "                                                                            <td >" + ControlChars.CrLf + "                                                                                ")
        __ctrl.SetStaticString(1, ControlChars.CrLf + "                                                                                ")
        ' The bound slot stays unset until this handler runs, so the literal must be data-bound
        ' before it renders.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control60
        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills bound slot 0 from Slno each time the row binds.
    ''' </summary>
    Public Sub __DataBind__control60(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl

        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' A numeric Slno is formatted with the current culture, so group or decimal separators
        ' follow the request's culture settings.
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Holds the same Slno as the visible cell in a hidden input, because literal text is not
    ''' submitted with the form and a hidden input is.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control61() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        ' The ID is the same in every row; the RepeaterItem prefix keeps the posted names apart.
        __ctrl.ID = "hidSlno"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control61
        Return __ctrl

    End Function

    ''' <summary>
    ''' Copies Slno into the hidden input when the row binds, so it matches the displayed serial
    ''' number for the same data item.
    ''' </summary>
    Public Sub __DataBinding__control61(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The value is stored as text, so any reader must parse it back before using it as a
        ' number.
        target.Value = Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the checkbox that shows the row's offeritem flag.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control62() As System.Web.UI.WebControls.CheckBox

        Dim __ctrl As New System.Web.UI.WebControls.CheckBox()
        __ctrl.TemplateControl = Me
        ' The skin is applied before Enabled is set, so the explicit Enabled = False below wins
        ' over a skin setting.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "chkofferitem"
        ' Renders as a disabled input, so the user cannot toggle it, and browsers leave disabled
        ' inputs out of a form submission.
        __ctrl.Enabled = False
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control62
        Return __ctrl

    End Function

    ''' <summary>
    ''' Sets Checked from offeritem when the row binds.
    ''' </summary>
    Public Sub __DataBinding__control62(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.CheckBox

        target = CType(sender, System.Web.UI.WebControls.CheckBox)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The VB conversion turns a nonzero number or the text True into True, and 0 or False into
        ' False; a DBNull field raises InvalidCastException here, unlike the Convert.ToString
        ' fields.
        target.Checked = CType(Me.Eval("offeritem"), System.Boolean)
    End Sub

    ''' <summary>
    ''' Closes the serial-number cell, opens the next cell and writes the BatchNo into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control63() As System.Web.UI.DataBoundLiteralControl

        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' Static string 0 ends the previous td, so this literal must come right after the
        ' serial-number cell's contents for the table to stay well formed.
        __ctrl.SetStaticString(0, ControlChars.CrLf + "                                                                            </td>" + ControlChars.CrLf + "                                                                            <td>" + ControlChars.CrLf + "                                                                                ")
        __ctrl.SetStaticString(1, ControlChars.CrLf + "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control63
        Return __ctrl

    End Function

    Public Sub __DataBind__control63(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl

        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' BatchNo is written into the cell as data-bound literal text.
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("BatchNo"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Mirrors BatchNo in a hidden input so the batch number is posted back with the row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control64() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        ' Shares its data field with the visible batch cell filled by __DataBind__control63, so
        ' both show the same value after a bind.
        __ctrl.ID = "hidBatchNo"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control64
        Return __ctrl

    End Function

    Public Sub __DataBinding__control64(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Same field and conversion as the visible batch cell, so the posted value matches what
        ' the row displayed.
        target.Value = Convert.ToString(Me.Eval("BatchNo"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input carrying the row's ItcSlno, which is not displayed anywhere in the row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control65() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidItcSlno"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control65
        Return __ctrl

    End Function

    Public Sub __DataBinding__control65(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Filled only on bind; on a postback without a rebind the value comes from the posted
        ' form.
        target.Value = Convert.ToString(Me.Eval("ItcSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input carrying the row's ItcFlag.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control66() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidItcFlag"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control66
        Return __ctrl

    End Function

    Public Sub __DataBinding__control66(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' A boolean flag here becomes the text True or False, not a checkbox state, so readers
        ' must compare strings or parse it.
        target.Value = Convert.ToString(Me.Eval("ItcFlag"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input carrying the row's PdcType.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control67() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidPdcType"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control67
        Return __ctrl

    End Function

    Public Sub __DataBinding__control67(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' PdcType is copied as text, with the current culture applied if it is numeric.
        target.Value = Convert.ToString(Me.Eval("PdcType"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input carrying the row's BatchRequired value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control68() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidBatchRequired"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control68
        Return __ctrl

    End Function

    Public Sub __DataBinding__control68(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' As with ItcFlag, a boolean field arrives as the text True or False.
        target.Value = Convert.ToString(Me.Eval("BatchRequired"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input for the row's medstockqty field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control69() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        ' The ID hdnmedstock does not match the field medstockqty, so both names must change
        ' together if either is renamed.
        __ctrl.ID = "hdnmedstock"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control69
        Return __ctrl

    End Function

    Public Sub __DataBinding__control69(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' A decimal quantity is formatted with the current culture, so 12.5 can appear as 12,5
        ' under a culture that uses a comma as the decimal separator; whoever parses it must use
        ' the same culture.
        target.Value = Convert.ToString(Me.Eval("medstockqty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input for the row's IsBSaved field, under the ID hidBSaved.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control70() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidBSaved"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control70
        Return __ctrl

    End Function

    Public Sub __DataBinding__control70(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' A boolean field is stored as text here.
        target.Value = Convert.ToString(Me.Eval("IsBSaved"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input for the row's QtyEdit field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control71() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidQtyEdit"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control71
        Return __ctrl

    End Function

    Public Sub __DataBinding__control71(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Copied as text when the row binds, like the other hidden fields.
        target.Value = Convert.ToString(Me.Eval("QtyEdit"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Closes the batch cell, opens the next cell and writes ExpDate into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control72() As System.Web.UI.DataBoundLiteralControl

        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' The td here carries a trailing space inside the tag; it renders the same as a plain td.
        __ctrl.SetStaticString(0, ControlChars.CrLf + "                                                                            </td>" + ControlChars.CrLf + "                                                                            <td >" + ControlChars.CrLf + "                                                                                ")
        __ctrl.SetStaticString(1, ControlChars.CrLf + "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control72
        Return __ctrl

    End Function

    Public Sub __DataBind__control72(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl

        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' A DateTime ExpDate is converted with the current culture's default date and time
        ' pattern, so the cell can show a time part and its layout depends on the culture.
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("ExpDate"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Mirrors ExpDate in a hidden input for postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control73() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidExpDate"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control73
        Return __ctrl

    End Function

    Public Sub __DataBinding__control73(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Uses the same conversion as the visible cell, so the posted text has the same
        ' culture-dependent date layout and must be parsed with that culture.
        target.Value = Convert.ToString(Me.Eval("ExpDate"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Closes the expiry cell, opens the next cell and writes QtyUnit into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control74() As System.Web.UI.DataBoundLiteralControl

        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, ControlChars.CrLf + "                                                                            </td>" + ControlChars.CrLf + "                                                                            <td>" + ControlChars.CrLf + "                                                                                ")
        __ctrl.SetStaticString(1, ControlChars.CrLf + "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control74
        Return __ctrl

    End Function

    Public Sub __DataBind__control74(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl

        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' QtyUnit is written into the cell as text.
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("QtyUnit"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Mirrors QtyUnit in a hidden input for postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control75() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidQtyUnit"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control75
        Return __ctrl

    End Function

    Public Sub __DataBinding__control75(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Matches the visible unit cell filled by __DataBind__control74.
        target.Value = Convert.ToString(Me.Eval("QtyUnit"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Closes the unit cell, opens the quantity cell and writes Qty into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control76() As System.Web.UI.DataBoundLiteralControl

        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' The extra indentation before this td changes only whitespace, not the table structure.
        __ctrl.SetStaticString(0, ControlChars.CrLf + "                                                                            </td>" + ControlChars.CrLf + "                                                                                <td>" + ControlChars.CrLf + "                                                                                ")
        __ctrl.SetStaticString(1, ControlChars.CrLf + "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control76
        Return __ctrl

    End Function

    Public Sub __DataBind__control76(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl

        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Qty is converted with the current culture, so decimal separators follow the request's
        ' culture.
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("Qty"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Mirrors Qty in a hidden input so the quantity is posted back.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control77() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidQty"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control77
        Return __ctrl

    End Function

    Public Sub __DataBinding__control77(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Same field and culture as the visible quantity cell, so the two stay identical after a
        ' bind.
        target.Value = Convert.ToString(Me.Eval("Qty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input whose ID hidTempPOQty differs from its bound field PoQty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control78() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        ' The ID's spelling and capitalization differ from the field name, so lookups by ID must
        ' use this exact text.
        __ctrl.ID = "hidTempPOQty"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control78
        Return __ctrl

    End Function

    Public Sub __DataBinding__control78(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Carries PoQty as text; it is refreshed only when the row is bound again.
        target.Value = Convert.ToString(Me.Eval("PoQty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input for PoQtyUnit, under the ID HidTempPoQtyUnit.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control79() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "HidTempPoQtyUnit"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control79
        Return __ctrl

    End Function

    Public Sub __DataBinding__control79(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' PoQtyUnit is copied as text.
        target.Value = Convert.ToString(Me.Eval("PoQtyUnit"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input for PoFreeQty, under the ID HidTempPoFreeQty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control80() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "HidTempPoFreeQty"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control80
        Return __ctrl

    End Function

    Public Sub __DataBinding__control80(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' A numeric PoFreeQty is written with current-culture formatting.
        target.Value = Convert.ToString(Me.Eval("PoFreeQty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input for PoFreeQtyUnit, under the ID HidTempPoFreeQtyUnit.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control81() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "HidTempPoFreeQtyUnit"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control81
        Return __ctrl

    End Function

    Public Sub __DataBinding__control81(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' PoFreeQtyUnit is copied as text.
        target.Value = Convert.ToString(Me.Eval("PoFreeQtyUnit"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input for the row's ActualQty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control82() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "HidActualQty"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control82
        Return __ctrl

    End Function

    Public Sub __DataBinding__control82(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' ActualQty is converted with the current culture, like the other quantities, so it must
        ' be parsed back with the same culture.
        target.Value = Convert.ToString(Me.Eval("ActualQty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the HidActualFreeQty hidden input. Its value is assigned only by the handler named
    ''' below, which runs when the row binds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control83() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "HidActualFreeQty"
        ' The handler is attached before the control is returned, so it is in place when the
        ' parent item calls DataBind.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control83
        Return __ctrl

    End Function


End Class
End Namespace
