Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    '''<summary>
    '''__BuildControl__control178 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control178() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds a 9%-wide data cell that holds one text input, made by
        ' __BuildControl__control179, with a whitespace literal on each side. The cell is only
        ' returned; placing it in a row is up to the caller.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' The cell is also held through its IParserAccessor view, because AddParsedSubObject is
        ' called through that interface rather than as an ordinary member of the cell.
        Dim __parser As Global.System.Web.UI.IParserAccessor

        ' Passing "td" fixes the rendered tag name, so this renders as a data cell; "th" would
        ' render a header cell instead.
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        ' The style string is copied as it stands into the rendered tag. The browser, not server
        ' code, resolves 9% as a share of the table's width.
        __ctrl.Attributes.Add("style", "width: 9%;")

        ' Each AddParsedSubObject call below appends to the end of the cell's Controls collection.
        ' The order of the calls is therefore both the child index order and the render order.
        __parser = __ctrl

        ' A carriage return, a line feed and a run of spaces reproduce the markup's line break and
        ' indentation. Dropping this literal changes only whitespace in the output, but it shifts
        ' the index of every later child by one.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' A new input is built on each call, so two calls to this cell builder give two
        ' independent inputs, never one shared instance.
        __ctrl1 = Me.__BuildControl__control179

        ' The input goes after the leading literal, so it sits at child index 1 of the three
        ' children.
        __parser.AddParsedSubObject(__ctrl1)

        ' The closing literal has slightly shorter indentation than the opening one, so it lines
        ' up with the cell's closing tag in the rendered markup.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        "))

        ' The cell returned here has exactly three children: literal, input, literal.
        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control181 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control181() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds the visible text input txtFitemName. It is the first input in the 29% cell built
        ' by __BuildControl__control180, and the fourteen hidden fields built by the next fourteen
        ' methods follow it there.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        ' The type attribute is added explicitly, so it appears in the rendered tag along with the
        ' class, style and autocomplete attributes set below.
        __ctrl.Attributes.Add("type", "text")

        ' This server ID is the string that FindControl lookups on an enclosing control must use.
        ' Table cells open no naming scope of their own, so it must stay distinct from the other
        ' 32 IDs set in this file; at present all 33 are different.
        __ctrl.ID = "txtFitemName"

        ' txtFitemCode and txtFtaxTypeName use the same two class names, so any stylesheet or
        ' script that selects Mandatory or divDicEnable treats all three inputs alike. Renaming a
        ' class here takes this input out of those rules.
        __ctrl.Attributes.Add("class", "Mandatory divDicEnable")

        ' The width is relative to the enclosing cell: 97% of a 29% cell is about 28.1% of the
        ' table's width.
        __ctrl.Attributes.Add("style", "width: 97%")

        ' Setting autocomplete to off asks the browser not to offer values it has remembered for
        ' this field.
        __ctrl.Attributes.Add("autocomplete", "off")

        ' No page field keeps a reference to the input. Once __BuildControl__control180 adds it,
        ' the enclosing cell is its only holder.
        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control182 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control182() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds the hidden field hidFItemAlias, the second input in the 29% cell. It is a
        ' separate control from hidFAlias in the tax cell, and the two IDs must stay different.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' The hidden input renders with its type attribute and is sent with the form, but the
        ' browser never shows it.
        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFItemAlias"

        ' All fourteen hidden fields in the 29% cell are given an explicitly empty Value. The ten
        ' hidden fields in the tax cell set no Value at all.
        __ctrl.Value = ""

        ' No class or style is set, so nothing but the type, ID and value reaches the rendered
        ' tag.
        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control183 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control183() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFitemName, the third input in the 29% cell. Its ID ends in FitemName like the
        ' visible txtFitemName, but the two are separate controls with separate values.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFitemName"

        ' It starts empty. After a postback its value comes from the submitted form data, because
        ' nothing shown here assigns one.
        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control184 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control184() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFPrate, the fourth input in the 29% cell, with the same type, ID and empty
        ' Value pattern as its neighbours.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFPrate"

        ' Until something assigns it, anything reading this field gets an empty string, not a
        ' number.
        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control185 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control185() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFMRP, the fifth input in the 29% cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFMRP"

        ' It gets the same empty starting value as the other hidden fields in this cell.
        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control186 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control186() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFOrgMRP, the sixth input. It renders right after hidFMRP because
        ' __BuildControl__control180 adds the two in that order.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFOrgMRP"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control187 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control187() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFBatchRequired, the seventh input. In its cell it is followed by the only
        ' literal there that holds two line breaks.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFBatchRequired"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control188 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control188() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFMarginRequired, the eighth input, which is placed after that double
        ' line-break literal.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFMarginRequired"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control189 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control189() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFItemMarginPer, the ninth input in the 29% cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFItemMarginPer"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control190 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control190() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFRangeMarginPer, the tenth input, which is added right after
        ' hidFItemMarginPer.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFRangeMarginPer"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control191 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control191() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFPurRateFor, the eleventh input. It and hidFMrpRateFor are added back to back.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFPurRateFor"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control192 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control192() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFMrpRateFor, the twelfth input in the 29% cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFMrpRateFor"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control193 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control193() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFStripQty, the thirteenth input, which is placed just before hidFPackQty.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFStripQty"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control194 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control194() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFPackQty, the fourteenth input in the 29% cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFPackQty"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control195 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control195() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFItemTax, the fifteenth and last input in the 29% cell. Only the closing
        ' literal follows it.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFItemTax"

        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control180 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control180() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 29%-wide cell, the widest built here, holding txtFitemName followed by
        ' fourteen hidden inputs. Each child comes from its own builder and is appended in a fixed
        ' order, with a whitespace literal before every input and one closing literal after the
        ' last, for 31 children in all.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        Dim __parser As Global.System.Web.UI.IParserAccessor

        ' As with the other cells here, "td" makes it render as a data cell.
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        ' This cell takes 29% of the table's width. With the other cells built here (9, 10, 5, 5,
        ' 8, 8, 1 and 1) the widths add up to 76%.
        __ctrl.Attributes.Add("style", "width: 29%;")

        ' Because literals and inputs alternate, the input at 1-based position n sits at child
        ' index 2n minus 1. For example, txtFitemName is at index 1 and hidFItemTax at index 29.
        __parser = __ctrl

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' The visible input is built and added first, so it renders before every hidden field in
        ' the cell.
        __ctrl1 = Me.__BuildControl__control181

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Each hidden field is built only when this cell is built, so the cell and its fifteen
        ' inputs always come into being together.
        __ctrl2 = Me.__BuildControl__control182

        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl3 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl3 = Me.__BuildControl__control183

        __parser.AddParsedSubObject(__ctrl3)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl4 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl4 = Me.__BuildControl__control184

        __parser.AddParsedSubObject(__ctrl4)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl5 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl5 = Me.__BuildControl__control185

        __parser.AddParsedSubObject(__ctrl5)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl6 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl6 = Me.__BuildControl__control186

        __parser.AddParsedSubObject(__ctrl6)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl7 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl7 = Me.__BuildControl__control187

        __parser.AddParsedSubObject(__ctrl7)

        ' This literal holds two line breaks, which is the markup's blank line. It is still a
        ' single child, so the index arithmetic above still holds for the inputs after it.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl8 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFMarginRequired takes the eighth input slot, at child index 15.
        __ctrl8 = Me.__BuildControl__control188

        __parser.AddParsedSubObject(__ctrl8)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl9 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl9 = Me.__BuildControl__control189

        __parser.AddParsedSubObject(__ctrl9)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl10 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl10 = Me.__BuildControl__control190

        __parser.AddParsedSubObject(__ctrl10)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl11 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl11 = Me.__BuildControl__control191

        __parser.AddParsedSubObject(__ctrl11)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl12 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl12 = Me.__BuildControl__control192

        __parser.AddParsedSubObject(__ctrl12)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl13 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl13 = Me.__BuildControl__control193

        __parser.AddParsedSubObject(__ctrl13)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl14 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl14 = Me.__BuildControl__control194

        __parser.AddParsedSubObject(__ctrl14)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl15 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFItemTax is appended last among the inputs, at child index 29.
        __ctrl15 = Me.__BuildControl__control195

        __parser.AddParsedSubObject(__ctrl15)

        ' The closing literal, with shorter indentation, sits at index 30 and brings the total to
        ' 31 children.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        "))

        ' The cell is returned without being attached to a row here.
        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control197 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control197() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds txtFitemCode, the visible input of the 10% cell. It has the same shared classes
        ' and autocomplete setting as txtFitemName but a narrower width.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl.Attributes.Add("type", "text")

        __ctrl.ID = "txtFitemCode"

        __ctrl.Attributes.Add("class", "Mandatory divDicEnable")

        ' 94% of a 10% cell is 9.4% of the table's width.
        __ctrl.Attributes.Add("style", "width: 94%")

        __ctrl.Attributes.Add("autocomplete", "off")

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control198 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control198() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFitemCode, the second input in the 10% cell, placed right after txtFitemCode.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFitemCode"

        ' Like the hidden fields in the 29% cell, it starts with an explicitly empty Value.
        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control199 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control199() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds PrehidFitemCode, the third and last input in the 10% cell. Its ID begins with Pre
        ' rather than hid, so a lookup that matches on a hid prefix will not find it.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "PrehidFitemCode"

        ' It also starts empty, so it and hidFitemCode carry the same empty value until one of
        ' them is changed.
        __ctrl.Value = ""

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control196 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control196() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 10%-wide cell holding txtFitemCode, hidFitemCode and PrehidFitemCode in that
        ' order. Each is preceded by a whitespace literal, and one closing literal ends the cell,
        ' for seven children.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        Dim __parser As Global.System.Web.UI.IParserAccessor

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        ' 10% of the table's width, with the visible input inside taking 94% of that.
        __ctrl.Attributes.Add("style", "width: 10%;")

        __parser = __ctrl

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' The visible input goes in first, at child index 1, ahead of both hidden fields.
        __ctrl1 = Me.__BuildControl__control197

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl2 = Me.__BuildControl__control198

        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl3 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' PrehidFitemCode lands at child index 5, and the closing literal at index 6 follows it.
        __ctrl3 = Me.__BuildControl__control199

        __parser.AddParsedSubObject(__ctrl3)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        "))

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control201 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control201() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds txtUnit, the only visible text input here that is read-only and outside the
        ' shared class pair.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl.Attributes.Add("type", "text")

        __ctrl.ID = "txtUnit"

        ' Browsers still submit read-only inputs with the form, unlike disabled ones, so a
        ' postback carries whatever value was placed here; the user just cannot type into it.
        __ctrl.Attributes.Add("readonly", "readonly")

        ' The empty class attribute keeps this input out of the Mandatory and divDicEnable classes
        ' used by the other three visible text inputs.
        __ctrl.Attributes.Add("class", "")

        ' 80% of a 5% cell is 4% of the table's width.
        __ctrl.Attributes.Add("style", "width: 80%")

        ' Autocomplete is switched off as on the other text inputs, although the read-only
        ' attribute already blocks typing.
        __ctrl.Attributes.Add("autocomplete", "off")

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control200 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control200() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 5%-wide cell that holds only txtUnit between two whitespace literals, for
        ' three children.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        Dim __parser As Global.System.Web.UI.IParserAccessor

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        __ctrl.Attributes.Add("style", "width: 5%;")

        __parser = __ctrl

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' The read-only input is the cell's single non-literal child, at index 1.
        __ctrl1 = Me.__BuildControl__control201

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        "))

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control203 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control203() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds txtFtaxTypeName, the visible input of the tax cell, with the same shared classes
        ' as txtFitemName and txtFitemCode.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl.Attributes.Add("type", "text")

        __ctrl.ID = "txtFtaxTypeName"

        __ctrl.Attributes.Add("class", "Mandatory divDicEnable")

        ' 90% of a 5% cell is 4.5% of the table's width. The trailing semicolon makes no
        ' difference to the browser.
        __ctrl.Attributes.Add("style", "width: 90%;")

        __ctrl.Attributes.Add("autocomplete", "off")

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control204 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control204() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFtaxTypeName, the second input in the tax cell. It shares the suffix
        ' FtaxTypeName with the visible txtFtaxTypeName but is a separate control.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFtaxTypeName"

        ' Only the type and ID are set. Unlike the hidden fields in the 29% and 10% cells, the ten
        ' hidden fields in this cell set no Value.
        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control205 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control205() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFtaxTypeCode, the third input in the tax cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFtaxTypeCode"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control206 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control206() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFPurTaxPer, the fourth input in the tax cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFPurTaxPer"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control207 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control207() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFSaleTaxPer, the fifth input, added right after hidFPurTaxPer.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFSaleTaxPer"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control208 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control208() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFCGSTRatio, the sixth input. hidFSGSTRatio comes next in the same cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFCGSTRatio"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control209 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control209() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFSGSTRatio, the seventh input in the tax cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFSGSTRatio"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control210 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control210() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFMrpTaxPer, the eighth input in the tax cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFMrpTaxPer"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control211 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control211() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFAlias, the ninth input. It is distinct from hidFItemAlias in the 29% cell,
        ' and the two IDs must not collide.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFAlias"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control212 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control212() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFFreeQtyTaxRequired, the tenth input in the tax cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFFreeQtyTaxRequired"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control213 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control213() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFCessPer, the eleventh and last input in the tax cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFCessPer"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control202 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control202() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 5%-wide tax cell holding txtFtaxTypeName and then ten hidden inputs. A
        ' whitespace literal precedes each input and one closes the cell, for 23 children: eleven
        ' inputs and twelve literals.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        Dim __parser As Global.System.Web.UI.IParserAccessor

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        ' The same 5% width as txtUnit's cell; the visible input inside takes 90% of it.
        __ctrl.Attributes.Add("style", "width: 5%;")

        __parser = __ctrl

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' The visible input is added first, at child index 1, so it renders before the hidden tax
        ' fields.
        __ctrl1 = Me.__BuildControl__control203

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl2 = Me.__BuildControl__control204

        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl3 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl3 = Me.__BuildControl__control205

        __parser.AddParsedSubObject(__ctrl3)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl4 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFPurTaxPer sits at child index 7, following the 2n minus 1 pattern used in the wider
        ' cell.
        __ctrl4 = Me.__BuildControl__control206

        __parser.AddParsedSubObject(__ctrl4)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl5 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl5 = Me.__BuildControl__control207

        __parser.AddParsedSubObject(__ctrl5)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl6 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl6 = Me.__BuildControl__control208

        __parser.AddParsedSubObject(__ctrl6)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl7 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl7 = Me.__BuildControl__control209

        __parser.AddParsedSubObject(__ctrl7)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl8 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl8 = Me.__BuildControl__control210

        __parser.AddParsedSubObject(__ctrl8)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl9 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFAlias goes in at child index 17, the ninth input slot.
        __ctrl9 = Me.__BuildControl__control211

        __parser.AddParsedSubObject(__ctrl9)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl10 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl10 = Me.__BuildControl__control212

        __parser.AddParsedSubObject(__ctrl10)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl11 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl11 = Me.__BuildControl__control213

        __parser.AddParsedSubObject(__ctrl11)

        ' The closing literal ends at index 22, for 23 children.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        "))

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control214 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control214() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds an 8%-wide cell with no children. It renders as an empty data cell that
        ' contributes only width.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        __ctrl.Attributes.Add("style", "width: 8%;")

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control215 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control215() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Works the same as __BuildControl__control214 but returns its own instance. That matters
        ' because a control can have only one parent, so one cell cannot fill two places.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        __ctrl.Attributes.Add("style", "width: 8%;")

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control217 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control217() As Global.System.Web.UI.WebControls.ImageButton

        ' Builds the image button BTNaddBatch, the only child of the first 1% cell.
        Dim __ctrl As Global.System.Web.UI.WebControls.ImageButton

        __ctrl = New Global.System.Web.UI.WebControls.ImageButton

        ' The page's stylesheet skin is applied before any property is set. ImageUrl, CssClass and
        ' ToolTip below therefore override the skin; moving this call after them would let the
        ' skin overwrite them instead.
        __ctrl.ApplyStyleSheetSkin(Me)

        ' This relative URL resolves against the page's own folder, while imgAdd uses a path one
        ' level up. Moving the page changes how each one resolves.
        __ctrl.ImageUrl = "img/AddBatch.png"

        ' The inline padding is rendered alongside whatever the NewButton class supplies.
        __ctrl.Attributes.Add("Style", "padding: 1px")

        ' Clicking posts back and raises a Command event carrying this name. Command events bubble
        ' to parent controls, so a handler higher up can tell this button from imgAdd, which sends
        ' AddRow, by name alone.
        __ctrl.CommandName = "callbatch"

        ' imgAdd has the same CssClass, so the two buttons share any style given to that class.
        __ctrl.CssClass = "NewButton"

        __ctrl.ID = "BTNaddBatch"

        ' The tooltip renders as the image's title and shows when the pointer rests on it.
        __ctrl.ToolTip = "Add Batch"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control216 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control216() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds a 1%-wide, centred cell whose only non-literal child is BTNaddBatch.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        Dim __parser As Global.System.Web.UI.IParserAccessor

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        ' The empty class attribute renders as class="" and adds no styling.
        __ctrl.Attributes.Add("class", "")

        __ctrl.Attributes.Add("style", "width: 1%; text-align: center;")

        __parser = __ctrl

        ' This literal spans three line breaks, but it is still one child, so the button sits at
        ' child index 1.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl1 As Global.System.Web.UI.WebControls.ImageButton

        __ctrl1 = Me.__BuildControl__control217

        ' The button is the middle child, so it is the only thing rendered between the two
        ' whitespace literals.
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        "))

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control219 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control219() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFitemSlno, a hidden field with no Value set, which is placed before imgAdd in
        ' the last cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.Attributes.Add("type", "hidden")

        __ctrl.ID = "hidFitemSlno"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control220 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control220() As Global.System.Web.UI.WebControls.ImageButton

        ' Builds the image button imgAdd, which sends the AddRow command.
        Dim __ctrl As Global.System.Web.UI.WebControls.ImageButton

        __ctrl = New Global.System.Web.UI.WebControls.ImageButton

        ' As with BTNaddBatch, the skin goes first so that the properties set below take
        ' precedence over it.
        __ctrl.ApplyStyleSheetSkin(Me)

        ' The image path steps up one folder from the page before entering Img.
        __ctrl.ImageUrl = "../Img/OK.png"

        __ctrl.Attributes.Add("Style", "padding: 1px")

        ' A handler reached by the bubbling Command event sees AddRow here and callbatch from
        ' BTNaddBatch.
        __ctrl.CommandName = "AddRow"

        __ctrl.CssClass = "NewButton"

        ' The ID imgAdd is distinct from BTNaddBatch, which is required because both buttons share
        ' one naming scope.
        __ctrl.ID = "imgAdd"

        __ctrl.ToolTip = "Add Item"

        Return __ctrl

    End Function

    '''<summary>
    '''__BuildControl__control218 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control218() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the last 1%-wide, centred cell: hidFitemSlno and then imgAdd, each preceded by a
        ' whitespace literal, plus a closing literal, for five children.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        Dim __parser As Global.System.Web.UI.IParserAccessor

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")

        __ctrl.Attributes.Add("class", "")

        __ctrl.Attributes.Add("style", "width: 1%; text-align: center;")

        __parser = __ctrl

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl1 = Me.__BuildControl__control219

        ' The hidden field sits at child index 1, ahead of the button at index 3.
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))

        Dim __ctrl2 As Global.System.Web.UI.WebControls.ImageButton

        __ctrl2 = Me.__BuildControl__control220

        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        "))

        ' The cell is returned with its two inputs in place, ready for a caller to add it to a
        ' row.
        Return __ctrl

    End Function

End Class
End Namespace
