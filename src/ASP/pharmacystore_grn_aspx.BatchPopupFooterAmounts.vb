Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    '''<summary>
    '''__BuildControl__control449 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control449() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds a right-aligned table cell that takes 5% of the row width. It fills the cell, in
        ' order, with a whitespace literal, the control from __BuildControl__control450, another
        ' literal, the control from __BuildControl__control451 and a closing literal. Children
        ' render in the order they are added, so swapping two calls swaps the elements on the
        ' page.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Passing "td" to the HtmlTableCell constructor sets the rendered tag name; passing "th"
        ' would render a header cell instead.
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ' The style string is written as it stands into the style attribute. The width is a share
        ' of the enclosing row, and the six cells built in this file ask for 5, 7, 4, 4, 7 and 7
        ' percent, which is 34% of it in total.
        __ctrl.Attributes("style") = "width: 5%; text-align: right;"

        ' Children go in through IParserAccessor.AddParsedSubObject, the same entry point the page
        ' parser uses for markup, and each one lands in the cell's Controls collection in call
        ' order.
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)

        ' Each literal holds a carriage return, a line feed and a run of spaces. Browsers collapse
        ' that whitespace to at most one space between inline inputs, so removing these literals
        ' can slightly change the gap between boxes but not their behaviour.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control450())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control451())

        ' The last literal in each cell is indented less than the earlier ones, matching the
        ' closing tag's place in the markup. It still renders as whitespace inside the cell after
        ' the last child.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control453 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control453() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds the text box txtFdisAmt. It sets neither Disabled nor readonly, unlike the rate
        ' boxes and txtFtaxAmt below, so the user can type into it as soon as the page loads.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl.Attributes("type") = "text"
        ' The keypress handler returns the result of NumbersOnly(event). When a keypress handler
        ' returns false the browser cancels that keystroke, so this function decides which
        ' characters reach the box.
        __ctrl.Attributes("onkeypress") = "return NumbersOnly(event);"
        ' Selecting the whole content on focus means the first keystroke replaces the current
        ' amount instead of adding to it.
        __ctrl.Attributes("onfocus") = "this.select()"
        ' This box calls calculateDiscount when it loses focus, whereas the rate, tax and MRP
        ' boxes in this file call callTaxProcess. Changing the name here changes which client
        ' routine reacts when the user leaves the field.
        __ctrl.Attributes("onblur") = "calculateDiscount(this);"
        __ctrl.ID = "txtFdisAmt"
        ' The class is an empty string, so this box does not get the "Mandatory" class that
        ' several other boxes here carry.
        __ctrl.Attributes("class") = ""
        __ctrl.Attributes("style") = "width: 75%; text-align: right;"
        ' MaxLength renders as the maxlength attribute, so the browser accepts at most 10 typed
        ' characters. The limit applies only to typing in the browser.
        __ctrl.MaxLength = 10
        ' autocomplete="off" asks the browser not to offer earlier entries in a drop-down over the
        ' small numeric box.
        __ctrl.Attributes("autocomplete") = "off"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control454 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control454() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Builds hidFdisAmt, which sits beside txtFdisAmt in the same cell. A hidden input is
        ' posted with the form, and on postback its Value is loaded from the posted data, so a
        ' value placed here by client script reaches server code.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFdisAmt"
        ' An explicit empty Value renders value="", so the field is present and empty on first
        ' load.
        __ctrl.Value = ""

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control452 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control452() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 7%-wide cell holding txtFdisAmt and then hidFdisAmt; the hidden field renders
        ' after the text box because it is added second.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl.Attributes("style") = "width: 7%; text-align: right;"

        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control453())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control454())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control456 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control456() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds txtFCGSTrate, which starts disabled. Browsers neither focus nor submit disabled
        ' controls, so while it stays disabled its onblur handler cannot fire and its shown value
        ' is not posted. The hidden field hidFCGSTrate in the same cell is posted.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        ' callTaxProcess receives the element itself through this, so the one function can serve
        ' every box in this file that names it and tell them apart by the element passed.
        __ctrl.Attributes("onblur") = "callTaxProcess(this);"
        __ctrl.Attributes("onfocus") = "this.select()"
        ' Disabled = True renders the disabled attribute. Script must remove it before the user
        ' can type here or before the box's value is sent in a form post.
        __ctrl.Disabled = True
        __ctrl.Attributes("type") = "text"
        __ctrl.ID = "txtFCGSTrate"
        __ctrl.Attributes("onkeypress") = "return NumbersOnly(event);"
        ' "Mandatory" is also the class of txtFSGSTrate, txtForgMRP and txtFmrp, so any stylesheet
        ' rule or script selector keyed on that class name applies to all four boxes at once.
        __ctrl.Attributes("class") = "Mandatory"
        __ctrl.Attributes("style") = "width: 75%; text-align: right;"
        __ctrl.Attributes("autocomplete") = "off"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control457 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control457() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Hidden companion of txtFCGSTrate, added after it in the same cell and starting with an
        ' empty value.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFCGSTrate"
        __ctrl.Value = ""

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control455 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control455() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 4%-wide cell that holds txtFCGSTrate followed by hidFCGSTrate.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ' The class "cgstigst" differs from the "sgst" class on the next rate cell, so a rule or
        ' selector on either class name reaches only its own column.
        __ctrl.Attributes("class") = "cgstigst"
        __ctrl.Attributes("style") = "width: 4%; text-align: right;"

        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control456())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control457())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control459 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control459() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds txtFSGSTrate with the same behaviour as txtFCGSTrate. It starts disabled, filters
        ' keypresses through NumbersOnly, selects its text on focus and calls callTaxProcess on
        ' blur.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl.Attributes("onblur") = "callTaxProcess(this);"
        __ctrl.Attributes("onfocus") = "this.select()"
        __ctrl.Disabled = True
        __ctrl.Attributes("type") = "text"
        __ctrl.ID = "txtFSGSTrate"
        __ctrl.Attributes("onkeypress") = "return NumbersOnly(event);"
        __ctrl.Attributes("class") = "Mandatory"
        __ctrl.Attributes("style") = "width: 75%; text-align: right;"
        __ctrl.Attributes("autocomplete") = "off"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control460 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control460() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Hidden companion of txtFSGSTrate, starting with an empty value.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFSGSTrate"
        __ctrl.Value = ""

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control458 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control458() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 4%-wide cell that holds txtFSGSTrate and hidFSGSTrate.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ' Of the six cells built in this file, this is the only one given an ID, so it is the only
        ' cell here that server code or client script can look up by an ID.
        __ctrl.ID = "tfSGSTRate"
        __ctrl.Attributes("class") = "sgst"
        __ctrl.Attributes("style") = "width: 4%; text-align: right;"

        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control459())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control460())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control462 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control462() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds txtFtaxAmt, which is read-only rather than disabled. The user cannot edit it, but
        ' it can still take focus, so the select-on-focus and callTaxProcess-on-blur handlers
        ' still run, and its value is sent when the form is posted.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl.Attributes("onblur") = "callTaxProcess(this);"
        __ctrl.Attributes("onfocus") = "this.select()"
        __ctrl.Attributes("onkeypress") = "return NumbersOnly(event);"
        __ctrl.Attributes("type") = "text"
        __ctrl.ID = "txtFtaxAmt"
        ' readonly is a boolean HTML attribute: its presence alone makes the box read-only,
        ' whatever string it holds.
        __ctrl.Attributes("readonly") = "readonly"
        __ctrl.Attributes("class") = ""
        __ctrl.Attributes("style") = "width: 75%; text-align: right;"
        __ctrl.Attributes("autocomplete") = "off"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control463 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control463() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Hidden field hidFtaxAmt, rendered right after txtFtaxAmt in the same cell and starting
        ' empty.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFtaxAmt"
        __ctrl.Value = ""

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control464 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control464() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Hidden field hidFtaxType, starting empty. It has no visible output and only carries a
        ' value through the form post.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFtaxType"
        __ctrl.Value = ""

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control465 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control465() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFPurTaxPer sets no Value at all, unlike hidFtaxAmt and hidFtaxType, which set an
        ' empty string. HtmlInputControl.Value returns an empty string when no value attribute is
        ' present, so server code reads "" either way before anything is posted.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFPurTaxPer"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control466 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control466() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFSaleTaxPer, hidden and without an initial value; it is added between hidFPurTaxPer
        ' and hidFMrpTaxPer.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFSaleTaxPer"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control467 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control467() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFMrpTaxPer, hidden and without an initial value.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFMrpTaxPer"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control468 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control468() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFCGSTratio is built here and added to the cell just before hidFSGSTratio. It holds no
        ' value until script or server code sets one.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFCGSTratio"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control469 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control469() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFSGSTratio, hidden and without an initial value, added straight after hidFCGSTratio.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFSGSTratio"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control470 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control470() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFCGSTper, hidden and without an initial value, added after the two ratio fields.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFCGSTper"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control471 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control471() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFSGSTper, added immediately after hidFCGSTper.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFSGSTper"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control472 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control472() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFAlias, hidden and without an initial value.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFAlias"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control473 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control473() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFFreeQtyTaxRequired, hidden and without an initial value. Because it is hidden, only
        ' script or server code can change what it carries, not the user typing.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFFreeQtyTaxRequired"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control474 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control474() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFAmtSaleTax, hidden and without an initial value.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFAmtSaleTax"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control475 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control475() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFBatchCess, hidden and without an initial value; it is added just before hidFCessPer.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFBatchCess"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control476 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control476() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFCessPer, the last child control added to the tax-amount cell.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFCessPer"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control461 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control461() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 7%-wide cell that holds txtFtaxAmt, hidFtaxAmt and hidFtaxType, then the
        ' twelve hidden fields built by __BuildControl__control465 through
        ' __BuildControl__control476, each separated by a whitespace literal. Hidden inputs take
        ' no space on screen, so the cell's look depends only on txtFtaxAmt and the whitespace.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl.Attributes("style") = "width: 7%; text-align: right;"

        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        ' Each builder call returns a newly made control, so each builder is called once here.
        ' Calling one twice would put two elements with the same ID into the page.
        __parser.AddParsedSubObject(Me.__BuildControl__control462())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control463())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control464())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control465())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control466())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control467())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control468())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control469())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control470())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control471())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control472())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control473())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control474())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control475())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control476())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control478 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control478() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds txtForgMRP, an editable box in the "Mandatory" class with the NumbersOnly
        ' keypress filter, select-on-focus and callTaxProcess on blur. Unlike txtFdisAmt it sets
        ' no MaxLength, so the browser does not cap its length.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl.Attributes("onblur") = "callTaxProcess(this);"
        __ctrl.Attributes("onfocus") = "this.select()"
        __ctrl.Attributes("onkeypress") = "return NumbersOnly(event);"
        __ctrl.Attributes("type") = "text"
        __ctrl.ID = "txtForgMRP"
        __ctrl.Attributes("class") = "Mandatory"
        __ctrl.Attributes("style") = "width: 75%; text-align: right;"
        __ctrl.Attributes("autocomplete") = "off"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control479 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control479() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Hidden companion hidForgMRP, starting empty.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidForgMRP"
        __ctrl.Value = ""

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control477 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control477() As Global.System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 7%-wide cell containing txtForgMRP followed by hidForgMRP.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl.Attributes("style") = "width: 7%; text-align: right;"

        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control478())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        __parser.AddParsedSubObject(Me.__BuildControl__control479())

        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control482 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control482() As Global.System.Web.UI.WebControls.ListItem

        ' Option with value "B" and text "Box"; a posted select sends the option's value, not its
        ' display text.
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem

        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Value = "B"
        __ctrl.Text = "Box"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control483 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control483() As Global.System.Web.UI.WebControls.ListItem

        ' Option with value "P" and text "Pack".
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem

        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Value = "P"
        __ctrl.Text = "Pack"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control484 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control484() As Global.System.Web.UI.WebControls.ListItem

        ' The "N"/"No" option is marked Selected, so it is shown when the page first renders even
        ' though it is added last. Without this, the browser would preselect the first option,
        ' "B".
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem

        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Selected = True
        __ctrl.Value = "N"
        __ctrl.Text = "No"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control481 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control481() As Global.System.Web.UI.HtmlControls.HtmlSelect

        ' Builds the drop-down DRPFMRPqtyUnit. HtmlSelect's AddParsedSubObject accepts ListItem
        ' objects and puts them into its Items collection, so the options render in the order
        ' added: Box, Pack, No.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlSelect

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlSelect
        __ctrl.Name = "DRPFMRPqtyUnit"
        __ctrl.Attributes("onkeypress") = "return NumbersOnly(event);"
        __ctrl.ID = "DRPFMRPqtyUnit"
        __ctrl.Attributes("style") = "width: 40%"

        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)

        ' In Visual Basic a function without parameters may be called without parentheses, so each
        ' of these lines still builds the item and adds it.
        __parser.AddParsedSubObject(Me.__BuildControl__control482)

        __parser.AddParsedSubObject(Me.__BuildControl__control483)

        __parser.AddParsedSubObject(Me.__BuildControl__control484)

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control485 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control485() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFMRPqtyUnit starts at "N", the same value as the preselected option in
        ' DRPFMRPqtyUnit, so the two agree on first render. Nothing in these builders keeps them
        ' in step after that.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.Attributes("onkeypress") = "return NumbersOnly(event);"
        __ctrl.ID = "hidFMRPqtyUnit"
        __ctrl.Value = "N"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control486 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control486() As Global.System.Web.UI.HtmlControls.HtmlInputText

        ' Builds txtFmrp at 48% of its container's width, narrower than the 75% used by the other
        ' text boxes. It has the same NumbersOnly filter, select-on-focus and callTaxProcess on
        ' blur.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl.Attributes("onblur") = "callTaxProcess(this);"
        __ctrl.Attributes("onfocus") = "this.select()"
        __ctrl.Attributes("type") = "text"
        __ctrl.Attributes("onkeypress") = "return NumbersOnly(event);"
        __ctrl.ID = "txtFmrp"
        __ctrl.Attributes("class") = "Mandatory"
        __ctrl.Attributes("style") = "width: 48%; text-align: right;"
        __ctrl.Attributes("autocomplete") = "off"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control487 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control487() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' Hidden companion hidFmrp, starting empty.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFmrp"
        __ctrl.Value = ""

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control488 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control488() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hidFrmrpChanged starts as an empty string, whereas hdnMrpEdited below starts as "N". A
        ' check for "N" therefore matches hdnMrpEdited on first load but not hidFrmrpChanged.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFrmrpChanged"
        __ctrl.Value = ""

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control489 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control489() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' hdnMrpEdited uses the prefix "hdn" where the other hidden fields use "hid", so script
        ' that finds fields by ID must use this exact name. Its starting value "N" is posted back
        ' as it is unless something changes it.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hdnMrpEdited"
        __ctrl.Value = "N"

        Return __ctrl
    End Function
End Class
End Namespace
