Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    '''<summary>
    '''__BuildControl__control480 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control480() As System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds one cell of the footer entry row, 10% wide and right-aligned. Children are
        ' appended through IParserAccessor, so they render in the order added: a select first,
        ' then a text box placed among four hidden inputs.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")

        __ctrl.Attributes("style") = "width: 10%; text-align: right;"

        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' These whitespace literals only reproduce the indentation of the rendered HTML. Removing
        ' them changes no behaviour, but it does change the output text.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlSelect
        ' Each builder call returns a new control, so every instantiation of the footer gets its
        ' own select rather than one shared across rows or requests.
        __ctrl1 = __BuildControl__control481()
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl2 = __BuildControl__control485()
        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl3 = __BuildControl__control486()
        __parser.AddParsedSubObject(__ctrl3)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl4 = __BuildControl__control487()
        __parser.AddParsedSubObject(__ctrl4)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl5 = __BuildControl__control488()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl6 = __BuildControl__control489()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control491 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control491() As System.Web.UI.HtmlControls.HtmlInputText

        ' Builds a read-only text box. Read-only inputs are still submitted with the form, unlike
        ' disabled ones, so server code can read whatever value script has placed in it.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputText

        '<input onblur="callTaxProcess(this);" onfocus="this.select()" type="text" id="txtFcalculatedValue" readonly="readonly" class="" style="width: 75%; text-align: right;" autocomplete="off" />
        __ctrl.Attributes("onblur") = "callTaxProcess(this);"
        ' A read-only input can still take focus, so the onfocus select and the onblur call to
        ' callTaxProcess fire when the user tabs through it, even though they cannot type. The
        ' script function must exist on the page, or the blur raises a script error.
        __ctrl.Attributes("onfocus") = "this.select()"
        __ctrl.Attributes("type") = "text"
        ' This ID is local to the footer RepeaterItem, which is a naming container, so server code
        ' reaches the box through that item's FindControl rather than through the page.
        __ctrl.ID = "txtFcalculatedValue"
        __ctrl.Attributes("readonly") = "readonly"
        __ctrl.Attributes("class") = ""
        __ctrl.Attributes("style") = "width: 75%; text-align: right;"
        ' autocomplete off stops the browser from offering earlier entries for this box.
        __ctrl.Attributes("autocomplete") = "off"
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control492 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control492() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        '<input type="hidden" id="hidFcalculatedValue" value="" />
        __ctrl.Attributes("type") = "hidden"
        ' This is the server ID only; the rendered name is prefixed by the naming containers above
        ' it, and on each postback the posted value replaces the empty starting Value.
        __ctrl.ID = "hidFcalculatedValue"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control493 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control493() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        '<input type="hidden" id="hidFOtherChargesCalculated" value="" />
        __ctrl.Attributes("type") = "hidden"
        ' Starts empty like hidFcalculatedValue, and sits in the same cell as the read-only box,
        ' so all three are created together for the footer item.
        __ctrl.ID = "hidFOtherChargesCalculated"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control490 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control490() As System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the 7%-wide, right-aligned cell that groups the read-only calculated-value box
        ' with its two hidden fields, in that order.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")

        __ctrl.Attributes("style") = "width: 7%; text-align: right;"

        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl1 = __BuildControl__control491()
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        '<input type="hidden" id="hidFcalculatedValue" value="" />

        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl2 = __BuildControl__control492()
        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        '<input type="hidden" id="hidFOtherChargesCalculated" value="" />
        Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl3 = __BuildControl__control493()
        __parser.AddParsedSubObject(__ctrl3)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control495 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control495() As System.Web.UI.WebControls.Button

        ' Builds the "OC" button. Because it is a server Button inside a repeater template, a
        ' click bubbles up as the repeater's ItemCommand with CommandName "CallOtherCharge", which
        ' is how a handler tells it apart from the AddRow and ClearTxt image buttons.
        Dim __ctrl As System.Web.UI.WebControls.Button
        __ctrl = New System.Web.UI.WebControls.Button
        ' The style-sheet skin is applied before the explicit properties below, so each value set
        ' here overrides the same property from the skin.
        __ctrl.ApplyStyleSheetSkin(Me)
        ' The command name string is the only link to the handling code; renaming it stops the
        ' click from matching any branch that compares CommandName.
        __ctrl.CommandName = "CallOtherCharge"
        __ctrl.ID = "BTNaddOtherCharges"
        __ctrl.Attributes("Style") = "cursor: pointer;"
        __ctrl.CssClass = "NewButton"
        __ctrl.Text = "OC"
        __ctrl.ToolTip = "Other Charges"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control494 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control494() As System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds a narrow, centred 1% cell that holds only the OC button between indentation
        ' literals.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")

        '<td class="" style="width: 1%; text-align: center;">
        '                                                <asp:Button CommandName="CallOtherCharge" ID="BTNaddOtherCharges" 
        'Style="cursor: pointer;"
        '                                                    CssClass="NewButton" Text="OC" ToolTip="Other Charges" runat="server" Font-Bold="True">
        '                                                </asp:Button>
        '                                            </td>
        __ctrl.Attributes("class") = ""
        __ctrl.Attributes("style") = "width: 1%; text-align: center;"

        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.WebControls.Button
        __ctrl1 = __BuildControl__control495()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control497 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control497() As System.Web.UI.HtmlControls.HtmlInputHidden

        ' Unlike the other hidden fields in this row, no Value is assigned, so it has no value
        ' until script or posted data supplies one.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        '<input type="hidden" id="hidFitemSlno" />
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFitemSlno"
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control498 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control498() As System.Web.UI.WebControls.ImageButton

        ' Builds the "Add Item" image button. Its click posts back with CommandName "AddRow",
        ' delivered through the repeater's ItemCommand together with the footer item that contains
        ' it, so the handler can find the row's inputs from that item.
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton
        __ctrl.ApplyStyleSheetSkin(Me)

        '<asp:ImageButton ImageUrl="../Img/OK.png" Style="padding: 1px" CommandName="AddRow"
        '                                                    CssClass="NewButton" ID="imgAdd" runat="server" ToolTip="Add Item">
        '                                                </asp:ImageButton>
        __ctrl.ImageUrl = "../Img/OK.png"
        __ctrl.Attributes("Style") = "padding: 1px"
        __ctrl.CommandName = "AddRow"
        __ctrl.CssClass = "NewButton"
        __ctrl.ID = "imgAdd"
        __ctrl.ToolTip = "Add Item"
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control496 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control496() As System.Web.UI.HtmlControls.HtmlTableCell

        ' Places hidFitemSlno ahead of the AddRow button inside one centred 1% cell.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")

        '<td class="" style="width: 1%; text-align: center;">
        '                                                <input type="hidden" id="hidFitemSlno" />
        '                                                <asp:ImageButton ImageUrl="../Img/OK.png" Style="padding: 1px" CommandName="AddRow"
        '                                                    CssClass="NewButton" ID="imgAdd" runat="server" ToolTip="Add Item">
        '                                                </asp:ImageButton>
        '                                            </td>
        __ctrl.Attributes("class") = ""
        __ctrl.Attributes("style") = "width: 1%; text-align: center;"
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __BuildControl__control497()
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        Dim __ctrl2 As System.Web.UI.WebControls.ImageButton
        __ctrl2 = __BuildControl__control498()
        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control500 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control500() As System.Web.UI.WebControls.ImageButton

        ' Builds the Clear image button. Its "ClearTxt" command arrives through the repeater's
        ' ItemCommand in the same way as AddRow and is told apart only by CommandName.
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton
        __ctrl.ApplyStyleSheetSkin(Me)

        '<asp:ImageButton ImageUrl="../Img/Clear.png" Style="padding: 1px" CommandName="ClearTxt"
        '                                                    CssClass="NewButton" ID="ImageButton4" ToolTip="Clear" runat="server">
        '                                                </asp:ImageButton>
        __ctrl.ImageUrl = "../Img/Clear.png"
        __ctrl.Attributes("Style") = "padding: 1px"
        __ctrl.CommandName = "ClearTxt"
        __ctrl.CssClass = "NewButton"
        ' The ID ImageButton4 is the only handle server code has for finding this button with
        ' FindControl in the footer item.
        __ctrl.ID = "ImageButton4"
        __ctrl.ToolTip = "Clear"
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control499 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control499() As System.Web.UI.HtmlControls.HtmlTableCell

        ' Builds the last cell of the footer row, which holds only the clear button.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")

        '<td class="" style="width: 1%; text-align: center;">
        '                                                <asp:ImageButton ImageUrl="../Img/Clear.png" Style="padding: 1px" CommandName="ClearTxt"
        '                                                    CssClass="NewButton" ID="ImageButton4" ToolTip="Clear" runat="server">
        '                                                </asp:ImageButton>
        '                                            </td>
        __ctrl.Attributes("class") = ""
        __ctrl.Attributes("style") = "width: 1%; text-align: center;"
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.WebControls.ImageButton
        __ctrl1 = __BuildControl__control500()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control403 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control403(ByVal __ctrl As System.Web.UI.HtmlControls.HtmlTableCellCollection)

        ' Fills the footer row's cell collection. Cells render left to right in the order of the
        ' Add calls, and that order sets the column positions, not the numbering of the local
        ' variables or builders.
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTableCell

        ' Twenty-one cells are added in total. Their count and order must stay in step with the
        ' header and item rows, or the columns of the entry row will not line up with the batch
        ' rows above it.
        __ctrl1 = __BuildControl__control404()
        __ctrl.Add(__ctrl1)

        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl2 = __BuildControl__control405()
        __ctrl.Add(__ctrl2)

        Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl3 = __BuildControl__control407()
        __ctrl.Add(__ctrl3)

        Dim __ctrl4 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl4 = __BuildControl__control416()
        __ctrl.Add(__ctrl4)

        Dim __ctrl11 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl11 = __BuildControl__control419()
        __ctrl.Add(__ctrl11)

        Dim __ctrl22 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl22 = __BuildControl__control425()
        __ctrl.Add(__ctrl22)

        Dim __ctrl5 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl5 = __BuildControl__control434()
        __ctrl.Add(__ctrl5)

        Dim __ctrl6 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl6 = __BuildControl__control440()
        __ctrl.Add(__ctrl6)


        Dim __ctrl7 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl7 = __BuildControl__control443()
        __ctrl.Add(__ctrl7)

        Dim __ctrl8 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl8 = __BuildControl__control446()
        __ctrl.Add(__ctrl8)

        Dim __ctrl0 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl0 = __BuildControl__control449()
        __ctrl.Add(__ctrl0)

        Dim __ctrl9 As System.Web.UI.HtmlControls.HtmlTableCell


        __ctrl9 = __BuildControl__control452()
        __ctrl.Add(__ctrl9)

        Dim __ctrl10 As System.Web.UI.HtmlControls.HtmlTableCell


        __ctrl10 = __BuildControl__control455()
        __ctrl.Add(__ctrl10)

        Dim __ctrl13 As System.Web.UI.HtmlControls.HtmlTableCell


        __ctrl13 = __BuildControl__control458()
        __ctrl.Add(__ctrl13)

        Dim __ctrl12 As System.Web.UI.HtmlControls.HtmlTableCell


        __ctrl12 = __BuildControl__control461()
        __ctrl.Add(__ctrl12)

        Dim __ctrl14 As System.Web.UI.HtmlControls.HtmlTableCell

        __ctrl14 = __BuildControl__control477()
        __ctrl.Add(__ctrl14)

        Dim __ctrl16 As System.Web.UI.HtmlControls.HtmlTableCell
        ' The last five cells are built in this file: the select and hidden fields, the calculated
        ' value, the OC button, the add button and the clear button.
        __ctrl16 = __BuildControl__control480()
        __ctrl.Add(__ctrl16)

        Dim __ctrl15 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl15 = __BuildControl__control490()
        __ctrl.Add(__ctrl15)

        Dim __ctrl17 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl17 = __BuildControl__control494()
        __ctrl.Add(__ctrl17)

        Dim __ctrl111 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl111 = __BuildControl__control496()
        __ctrl.Add(__ctrl111)

        Dim __ctrl112 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl112 = __BuildControl__control499()
        __ctrl.Add(__ctrl112)


    End Sub

    '''<summary>
    '''__BuildControl__control402 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control402() As System.Web.UI.HtmlControls.HtmlTableRow

        ' Builds the single entry row placed in the repeater footer. It is a server HtmlTableRow,
        ' so its cells and their children can be reached from code.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableRow
        __ctrl = New System.Web.UI.HtmlControls.HtmlTableRow

        ' Setting TemplateControl to the page ties relative URL resolution and data-binding
        ' lookups inside the row to this page.
        __ctrl.TemplateControl = Me
        __ctrl.BgColor = "#f0efef"
        ' This ID is unique only within the footer item, which is itself a naming container.
        __ctrl.ID = "lsterow"
        ' Cells go straight into the row's Cells collection rather than through
        ' AddParsedSubObject, because a table row takes only cells as children.
        Call Me.__BuildControl__control403(__ctrl.Cells)
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control401 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control401(ByVal __ctrl As System.Web.UI.Control)

        ' This is the footer template body. The repeater calls it once per binding, passing the
        ' footer RepeaterItem as __ctrl, after all item rows have been created.
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))

        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTableRow
        __ctrl1 = __BuildControl__control402()
        __parser.AddParsedSubObject(__ctrl1)

        ' The footer writes the closing tbody and table tags, so the header template must open
        ' them; without the matching opening tags the rendered table is unbalanced.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </tbody> </table>" & vbCrLf & "                                    "))

    End Sub

    '''<summary>
    '''__BuildControlrptPOPUPGrnBatches control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlrptPOPUPGrnBatches() As System.Web.UI.WebControls.Repeater

        ' Builds the batch repeater. On data binding it renders the header once, one item per data
        ' row, and then the footer containing the entry row.
        Dim __ctrl As System.Web.UI.WebControls.Repeater
        __ctrl = New System.Web.UI.WebControls.Repeater

        ' The page field is assigned before the other settings, so code behind can reach the
        ' repeater as soon as the update panel's content is instantiated.
        Me.rptPOPUPGrnBatches = __ctrl

        __ctrl.TemplateControl = Me
        ' Each template is a delegate to a builder method, so none of the controls inside it exist
        ' until the repeater instantiates them. In particular, the footer controls cannot be found
        ' before DataBind.
        __ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control305)
        __ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control308)
        __ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control401)
        __ctrl.ID = "rptPOPUPGrnBatches"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControlBTNselectBatches control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlBTNselectBatches() As System.Web.UI.HtmlControls.HtmlInputButton

        ' Builds a plain HTML button. With type="button" the browser does not submit the form on
        ' click, so any effect comes from client script rather than from a server event.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputButton

        Me.BTNselectBatches = __ctrl

        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "button"
        __ctrl.ID = "BTNselectBatches"
        __ctrl.Attributes("style") = "margin-top: 10px; float: right; margin-right: 10px; width: 115px;"
        ' accesskey B matches the "[Alt+B]" hint in the button's label; changing one without the
        ' other leaves the shortcut and the label out of step.
        __ctrl.Attributes("accesskey") = "B"
        __ctrl.Attributes("class") = "NewButton"
        __ctrl.Value = "Add Batch[Alt+B]"
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control304 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control304(ByVal __ctrl As System.Web.UI.Control)

        ' This is the content of the popup update panel: an information table with two rows, three
        ' hidden fields, then the scrolling batch area with the repeater and the Add Batch button.
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' The outer table is literal markup, not a server control; only the two cells inside it
        ' are server controls.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            <table style=""width: 98%; color: black; padding: 0.1em; margin: 0 auto;margin-top:3em;"">" & vbCrLf & "                                <tr>" & vbCrLf & "                                    "))

        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl1 = __BuildControlTdItemInformation()
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    "))

        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl2 = __BuildControlTdLastPurchaseDetails()
        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                            </table>" & vbCrLf & vbCrLf & "                            "))

        ' These hidden fields sit outside the repeater, so their names are not prefixed by a
        ' repeater item and each appears once in the panel.
        Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl3 = __BuildControlhdnPOPUPMode()
        __parser.AddParsedSubObject(__ctrl3)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))

        Dim __ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl4 = __BuildControlhdnslnoforOC()
        __parser.AddParsedSubObject(__ctrl4)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("                            " & vbCrLf & "                            "))

        Dim __ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl5 = __BuildControlhidFrom()
        __parser.AddParsedSubObject(__ctrl5)

        ' Opens the 400px-high scrollable div that the repeater renders into; its closing tag is
        ' written after the Add Batch button.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            <div style=""height:400px !important;overflow-y: auto;"" id=""divBatchScroll"">" & vbCrLf & "                                "))

        Dim __ctrl6 As System.Web.UI.WebControls.Repeater
        __ctrl6 = __BuildControlrptPOPUPGrnBatches()
        __parser.AddParsedSubObject(__ctrl6)

        ' The markup between the repeater and the button comes from the page's resource block
        ' rather than an inline string, so it cannot be edited through this method's string
        ' literals.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(248846, 268, True))

        Dim __ctrl7 As System.Web.UI.HtmlControls.HtmlInputButton
        __ctrl7 = __BuildControlBTNselectBatches()
        __parser.AddParsedSubObject(__ctrl7)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                            </div>" & vbCrLf & "                        "))

    End Sub

    '''<summary>
    '''__BuildControlupdPOPUP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlupdPOPUP() As System.Web.UI.UpdatePanel

        ' Builds the popup's update panel; during an asynchronous postback, only its content is
        ' re-rendered.
        Dim __ctrl As System.Web.UI.UpdatePanel
        __ctrl = New System.Web.UI.UpdatePanel

        ' The page field is assigned before the ID and template are set, so code behind refers to
        ' the same instance that ends up in the control tree.
        Me.updPOPUP = __ctrl

        ' The panel's content is the builder method above, wrapped as a compiled template. Under
        ' the panel's default settings, postbacks from controls inside it, such as the repeater's
        ' buttons, become partial updates.
        __ctrl.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control304)
        __ctrl.ID = "updPOPUP"
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControldivBatchInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControldivBatchInfo() As System.Web.UI.HtmlControls.HtmlGenericControl

        ' Builds the outer batch-information container, which holds the close button, the
        ' txtOrginalAmount hidden field and the update panel.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
        __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")

        Me.divBatchInfo = __ctrl

        __ctrl.TemplateControl = Me
        __ctrl.ID = "divBatchInfo"
        ' With Visible set to False, the server renders nothing for this div or anything inside
        ' it, update panel included, until code sets Visible to True on a postback. Client script
        ' alone cannot show it.
        __ctrl.Visible = False
        __ctrl.Attributes("class") = "LGBorder"
        __ctrl.Attributes("style") = "width: 98%;overflow: auto;margin: 0 auto; border-width: 2px;position:absolute;"

        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' The leading markup of the div comes from the page's resource block rather than an inline
        ' string.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(249114, 518, True))

        Dim __ctrl1 As System.Web.UI.WebControls.ImageButton
        __ctrl1 = __BuildControlbtnBatchClose()
        __parser.AddParsedSubObject(__ctrl1)

        ' The two closing div tags here end divs opened in the resource markup written before the
        ' close button; divBatchInfo renders its own closing tag separately.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    " & vbCrLf & "                        </div>" & vbCrLf & "                    "))

        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl2 = __BuildControltxtOrginalAmount()
        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    "))

        Dim __ctrl3 As System.Web.UI.UpdatePanel
        __ctrl3 = __BuildControlupdPOPUP()
        __parser.AddParsedSubObject(__ctrl3)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControlImgOtherChargesClose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlImgOtherChargesClose() As System.Web.UI.WebControls.ImageButton

        ' Builds the close image for the other-charges area and assigns it to the page field, so
        ' code behind can handle its click.
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton

        Me.ImgOtherChargesClose = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        ' An empty Style attribute is still rendered, as style="", on the image input.
        __ctrl.Attributes("Style") = ""
        __ctrl.ID = "ImgOtherChargesClose"
        __ctrl.ImageUrl = "../Img/whiteclose.png"
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControlhdnOtherChargesForItemMode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnOtherChargesForItemMode() As System.Web.UI.HtmlControls.HtmlInputHidden

        ' A hidden mode field for the other-charges area. It starts empty, and on each postback
        ' the posted value overwrites it.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ' The field assignment lets code behind read or set this Value through the page field,
        ' without FindControl.
        Me.hdnOtherChargesForItemMode = __ctrl

        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hdnOtherChargesForItemMode"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control502 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control502(ByVal __ctrl As System.Web.UI.Control)

        ' This builder's entire content is one resource-based literal. It holds no server
        ' controls, so nothing inside it can be found or changed from code.
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(249632, 1292, True))

    End Sub

    '''<summary>
    '''__BuildControl__control504 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control504() As System.Web.UI.DataBoundLiteralControl

        ' The literal holds two static strings and one data-bound slot, and renders static 0, then
        ' the bound value, then static 1. With Slno 3, the output is the row and cell opening
        ' tags, then "3", then indentation.
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)

        __ctrl.TemplateControl = Me

        '<tr bgcolor="#f0efef" id="lstrow">
        '    <td style="width: 2%;">
        '        <%#Eval("Slno")%>
        __ctrl.SetStaticString(0, vbCrLf & "                                        <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                            <td style=""width: 2%;"">" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                ")

        ' The bound value is filled in only when DataBinding fires; if DataBind is never called on
        ' the container, the literal shows just its static text.
        AddHandler __ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control504)

        Return __ctrl
    End Function

    ''' <summary>
    ''' This handler runs during data binding. Me.Eval reads the current data item from the page's
    ''' binding context, so it fails when called outside a DataBind call, and it throws if the item
    ''' has no Slno field.
    ''' </summary>
    Public Sub __DataBind__control504(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)

        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString turns a null or DBNull Slno into an empty string, and formats numbers
        ' with the server's current culture.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub


    '''<summary>
    '''__BuildControl__control505 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control505() As System.Web.UI.HtmlControls.HtmlInputHidden

        ' A hidden copy of Slno. It is bound from the same data item as the visible literal, so
        ' the two carry the same value at binding time.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        '<input type="hidden" id="hidSlno" value='<%#Eval("Slno")%>' />
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidSlno"

        AddHandler __ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control505)

        Return __ctrl
    End Function

    ''' <summary>
    ''' Uses the same lookup as the literal handler but stores the result in Value. After a postback
    ''' the field therefore holds whatever the browser sent, not the bound value, until binding runs
    ''' again.
    ''' </summary>
    Public Sub __DataBinding__control505(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub


    '''<summary>
    '''__BuildControl__control506 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control506() As System.Web.UI.DataBoundLiteralControl

        ' The second literal of the row closes the Slno cell and opens the 75%-wide name cell,
        ' with ChargesName placed between its two static strings.
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)

        __ctrl.TemplateControl = Me

        '<td style="width: 75%;">
        '    <%#Eval("ChargesName")%>
        __ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 75%;"">" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                ")

        AddHandler __ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control506)

        Return __ctrl
    End Function

    Public Sub __DataBind__control506(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)

        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' If the data item has no ChargesName field, the binding lookup raises an error rather
        ' than rendering a blank cell.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("ChargesName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub


    '''<summary>
    '''__BuildControl__control507 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control507() As System.Web.UI.HtmlControls.HtmlInputHidden

        ' A hidden copy of ChargesName, bound from the same item, so the name is posted back with
        ' the form.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        '<input type="hidden" id="hidChargesName" value='<%#Eval("ChargesName")%>' />
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidChargesName"

        AddHandler __ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control507)

        Return __ctrl
    End Function

    Public Sub __DataBinding__control507(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub


    '''<summary>
    '''__BuildControl__control508 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control508() As System.Web.UI.HtmlControls.HtmlInputHidden

        ' Carries ChargesCode in a hidden field; the code has no visible cell among the literals
        ' of this row.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        '<input type="hidden" id="hidChargesCode" value='<%#Eval("ChargesCode")%>' />

        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidChargesCode"

        AddHandler __ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control508)

        Return __ctrl
    End Function

    Public Sub __DataBinding__control508(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub


    '''<summary>
    '''__BuildControl__control509 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control509() As System.Web.UI.HtmlControls.HtmlInputHidden

        ' The field's ID is hidAlias while the bound column is ChargesAlias, so searching for one
        ' name will not find the other.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        '<input type="hidden" id="hidAlias" value='<%#Eval("ChargesAlias")%>' />

        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidAlias"

        AddHandler __ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control509)

        Return __ctrl
    End Function

    Public Sub __DataBinding__control509(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesAlias"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub


    '''<summary>
    '''__BuildControl__control510 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control510() As System.Web.UI.DataBoundLiteralControl

        ' The third literal closes the name cell and opens a right-aligned 21% amount cell. With
        ' widths of 2%, 75% and 21%, the three cells take 98% of the row.
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)

        __ctrl.TemplateControl = Me

        '<td style="width: 21%; text-align: right; padding-right: 2px;">
        '    <%#Eval("Amount")%>
        __ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 21%; text-align: right; padding-right: 2px;"">" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                ")

        AddHandler __ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control510)

        Return __ctrl
    End Function

    ''' <summary>
    ''' Amount is formatted with CurrentCulture, so 1234.5 renders as "1234.5" under a culture that
    ''' uses a point and "1234,5" under one that uses a comma. Any script that parses this text must
    ''' expect the same culture.
    ''' </summary>
    Public Sub __DataBind__control510(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)

        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' A null or DBNull Amount renders as an empty cell, not as zero.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

End Class
End Namespace
