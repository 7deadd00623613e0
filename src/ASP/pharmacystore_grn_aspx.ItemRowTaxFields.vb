Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    '''<summary>
    '''__BuildControl__control59 builds the control __control59.
    '''</summary>
    '''<param name="__ctrl">The control to build.</param>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control59(ByVal __ctrl As Global.System.Web.UI.Control)
        ' This method is the ItemTemplate of rptItemBatch, set in __BuildControl__control56, and
        ' it fills one repeater item by appending children to __ctrl one after another. The output
        ' order is the order of the AddParsedSubObject calls. The literal strings between them
        ' carry the closing and opening td and tr tags, so moving a call moves a control into a
        ' different table cell.
        Dim __ctrl1 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control60()
        ' The container is reached through IParserAccessor. For an ordinary Control,
        ' AddParsedSubObject puts the object into its Controls collection. The children therefore
        ' become part of the RepeaterItem and take part in its naming and data binding.
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        ' The first child is a DataBoundLiteralControl, a type that mixes fixed text with strings
        ' set during data binding. The hidden input added next renders in the same cell, directly
        ' after it.
        __parser.AddParsedSubObject(__ctrl1)
        ' No whitespace literal separates this hidden input from the literal before it, so their
        ' markup is adjacent in the output.
        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control61()
        __parser.AddParsedSubObject(__ctrl2)
        ' This literal ends the current cell with </td> and starts the next one with <td>. The CR
        ' LF pairs and the spaces only shape the page source. Everything added before this call
        ' renders in the earlier cell, and everything after it renders in the new cell until the
        ' next </td>.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                            </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                              <td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        ' A CheckBox opens the new cell. It belongs to the same RepeaterItem as the hidden inputs
        ' that follow, so code that looks controls up through the item finds them all together.
        Dim __ctrl3 As Global.System.Web.UI.WebControls.CheckBox = Me.__BuildControl__control62()
        __parser.AddParsedSubObject(__ctrl3)
        Dim __ctrl4 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control63()
        __parser.AddParsedSubObject(__ctrl4)
        Dim __ctrl5 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control64()
        __parser.AddParsedSubObject(__ctrl5)
        ' Whitespace-only literals like this one put a line break and indentation between hidden
        ' inputs. Hidden inputs are not displayed, so these literals change the page source but
        ' not the visible layout.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl6 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control65()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl7 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control66()
        __parser.AddParsedSubObject(__ctrl7)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl8 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control67()
        __parser.AddParsedSubObject(__ctrl8)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl9 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control68()
        __parser.AddParsedSubObject(__ctrl9)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl10 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control69()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl11 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control70()
        __parser.AddParsedSubObject(__ctrl11)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl12 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control71()
        __parser.AddParsedSubObject(__ctrl12)
        ' From here a DataBoundLiteralControl and an HtmlInputHidden alternate with no whitespace
        ' literal between them, for three pairs (control72 to control77).
        Dim __ctrl13 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control72()
        __parser.AddParsedSubObject(__ctrl13)
        Dim __ctrl14 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control73()
        __parser.AddParsedSubObject(__ctrl14)
        Dim __ctrl15 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control74()
        __parser.AddParsedSubObject(__ctrl15)
        Dim __ctrl16 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control75()
        __parser.AddParsedSubObject(__ctrl16)
        Dim __ctrl17 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control76()
        __parser.AddParsedSubObject(__ctrl17)
        Dim __ctrl18 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control77()
        __parser.AddParsedSubObject(__ctrl18)
        ' This separator holds two CR LF pairs, which leaves a blank line in the page source. It
        ' has no effect on the rendered table.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                  "))
        Dim __ctrl19 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control78()
        __parser.AddParsedSubObject(__ctrl19)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                  "))
        Dim __ctrl20 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control79()
        __parser.AddParsedSubObject(__ctrl20)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                  "))
        Dim __ctrl21 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control80()
        __parser.AddParsedSubObject(__ctrl21)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                  "))
        Dim __ctrl22 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control81()
        __parser.AddParsedSubObject(__ctrl22)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                  "))
        Dim __ctrl23 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control82()
        __parser.AddParsedSubObject(__ctrl23)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                  "))
        Dim __ctrl24 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control83()
        __parser.AddParsedSubObject(__ctrl24)
        ' A second run of alternating literal and hidden-input pairs follows, six pairs from
        ' control84 to control95. All of them stay in the same cell, because no </td> appears
        ' until after the last pair.
        Dim __ctrl25 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control84()
        __parser.AddParsedSubObject(__ctrl25)
        Dim __ctrl26 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control85()
        __parser.AddParsedSubObject(__ctrl26)
        Dim __ctrl27 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control86()
        __parser.AddParsedSubObject(__ctrl27)
        Dim __ctrl28 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control87()
        __parser.AddParsedSubObject(__ctrl28)
        Dim __ctrl29 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control88()
        __parser.AddParsedSubObject(__ctrl29)
        Dim __ctrl30 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control89()
        __parser.AddParsedSubObject(__ctrl30)
        Dim __ctrl31 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control90()
        __parser.AddParsedSubObject(__ctrl31)
        Dim __ctrl32 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control91()
        __parser.AddParsedSubObject(__ctrl32)
        Dim __ctrl33 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control92()
        __parser.AddParsedSubObject(__ctrl33)
        Dim __ctrl34 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control93()
        __parser.AddParsedSubObject(__ctrl34)
        Dim __ctrl35 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control94()
        __parser.AddParsedSubObject(__ctrl35)
        Dim __ctrl36 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control95()
        __parser.AddParsedSubObject(__ctrl36)
        ' This literal closes the cell but opens no new td. The next child is an HtmlTableCell,
        ' which writes its own td element together with its attributes.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                             </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                            "))
        ' A server-side cell can carry attributes set during data binding, the way the cells built
        ' further down set data-slno. Cells written as plain literal text cannot.
        Dim __ctrl37 As Global.System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control96()
        __parser.AddParsedSubObject(__ctrl37)
        ' The controls from here on are siblings of the HtmlTableCell, not its children. Their
        ' markup therefore renders after that cell's closing tag.
        Dim __ctrl38 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control99()
        __parser.AddParsedSubObject(__ctrl38)
        Dim __ctrl39 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control100()
        __parser.AddParsedSubObject(__ctrl39)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl40 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control101()
        __parser.AddParsedSubObject(__ctrl40)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl41 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control102()
        __parser.AddParsedSubObject(__ctrl41)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl42 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control103()
        __parser.AddParsedSubObject(__ctrl42)
        ' Unlike its neighbours, this separator starts with a space before the line break. It only
        ' adds whitespace between two hidden inputs.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl43 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control104()
        __parser.AddParsedSubObject(__ctrl43)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl44 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control105()
        __parser.AddParsedSubObject(__ctrl44)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl45 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control106()
        __parser.AddParsedSubObject(__ctrl45)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl46 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control107()
        __parser.AddParsedSubObject(__ctrl46)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl47 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control108()
        __parser.AddParsedSubObject(__ctrl47)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl48 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control109()
        __parser.AddParsedSubObject(__ctrl48)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl49 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control110()
        __parser.AddParsedSubObject(__ctrl49)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl50 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control111()
        __parser.AddParsedSubObject(__ctrl50)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl51 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control112()
        __parser.AddParsedSubObject(__ctrl51)
        ' Two literal and hidden-input pairs (control113 to control116) follow here before the
        ' whitespace separator.
        Dim __ctrl52 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control113()
        __parser.AddParsedSubObject(__ctrl52)
        Dim __ctrl53 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control114()
        __parser.AddParsedSubObject(__ctrl53)
        Dim __ctrl54 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control115()
        __parser.AddParsedSubObject(__ctrl54)
        Dim __ctrl55 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control116()
        __parser.AddParsedSubObject(__ctrl55)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        ' This hidden input and the literal and hidden input after it form one more run without
        ' separators.
        Dim __ctrl56 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control117()
        __parser.AddParsedSubObject(__ctrl56)
        Dim __ctrl57 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control118()
        __parser.AddParsedSubObject(__ctrl57)
        Dim __ctrl58 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control119()
        __parser.AddParsedSubObject(__ctrl58)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl59 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control120()
        __parser.AddParsedSubObject(__ctrl59)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        Dim __ctrl60 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control121()
        __parser.AddParsedSubObject(__ctrl60)
        ' This literal closes the cell that holds the hidden fields and opens the last cell of the
        ' row. That cell receives a Button, a hidden input and a nested Repeater.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                            </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                            <td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        ' A Button inside a RepeaterItem bubbles its Command event up to the containing Repeater
        ' as ItemCommand. A click can therefore be handled per row through the item it came from.
        Dim __ctrl61 As Global.System.Web.UI.WebControls.Button = Me.__BuildControl__control122()
        __parser.AddParsedSubObject(__ctrl61)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        ' This hidden input sits between the Button and the nested Repeater in the same cell.
        Dim __ctrl62 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control123()
        __parser.AddParsedSubObject(__ctrl62)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                                "))
        ' A Repeater is nested in this cell. Because it lives inside this RepeaterItem, it can be
        ' bound from the item's own data, in the same way that rptItemBatch is bound from
        ' BatchList of its outer item.
        Dim __ctrl63 As Global.System.Web.UI.WebControls.Repeater = Me.__BuildControl__control124()
        __parser.AddParsedSubObject(__ctrl63)
        ' This closes the last cell and then the tr, ending the row that this item fills. Any
        ' markup after it comes from the next item or from the footer.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                            </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                        </tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                    "))
    End Sub

    '''<summary>
    '''__BuildControl__control136 builds the control __control136.
    '''</summary>
    '''<param name="__ctrl">The control to build.</param>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control136(ByVal __ctrl As Global.System.Web.UI.Control)
        ' This method is used as the FooterTemplate of rptItemBatch, so it runs after the items
        ' have been created. It adds markup only and no server controls.
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        ' The literal closes the tbody and table elements. The markup rendered before the first
        ' item must open them, or the resulting HTML is unbalanced.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                        </tbody> </table>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                    "))
    End Sub

    '''<summary>
    '''__BuildControl__control56 builds the control __control56.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control56() As Global.System.Web.UI.WebControls.Repeater
        ' This builds the batch repeater that is nested in a cell of the outer row. Each template
        ' wraps a method of this page in a CompiledTemplateBuilder. The Repeater calls that method
        ' with a fresh container: once for the header, once for each element of the data source,
        ' and once for the footer.
        Dim __ctrl As Global.System.Web.UI.WebControls.Repeater
        __ctrl = New Global.System.Web.UI.WebControls.Repeater()
        ' The header, item and footer templates must stay consistent with each other, because the
        ' markup each one emits only forms valid table structure when combined in that order.
        __ctrl.HeaderTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control57))
        ' __BuildControl__control59 runs once per batch element. Every control it adds is
        ' therefore repeated in every batch row.
        __ctrl.ItemTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control59))
        __ctrl.FooterTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control136))
        ' The ID only has to be unique within its naming container. The outer RepeaterItem is one,
        ' so every outer row can hold its own rptItemBatch under the same ID. FindControl on that
        ' item returns the right one.
        __ctrl.ID = "rptItemBatch"
        ' The data source is assigned only in this DataBinding handler. The repeater gets its rows
        ' when DataBind reaches it through the outer item's binding, and it has no items before
        ' that.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control56
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control56 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control56(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This runs when the nested repeater is data bound. Eval reads from the data item
        ' currently being bound, the outer repeater's row, so each outer row feeds its own
        ' BatchList into its own rptItemBatch. The Repeater raises DataBinding before it creates
        ' its items, which is why assigning DataSource here takes effect in the same pass.
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim targetRepeater As Global.System.Web.UI.WebControls.Repeater
        targetRepeater = CType(sender,Global.System.Web.UI.WebControls.Repeater)
        ' CType requires the repeater's BindingContainer to be a RepeaterItem. If this repeater
        ' were placed anywhere else, the cast would throw InvalidCastException during binding.
        Container = CType(targetRepeater.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' Eval throws if the current data item has no BatchList member. The result must be
        ' something a Repeater accepts as a data source, an IEnumerable or IListSource. For
        ' example, a list of three batches yields three item rows.
        targetRepeater.DataSource = Eval("BatchList")
    End Sub

    '''<summary>
    '''__BuildControl__control52 builds the control __control52.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control52() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        ' This builds a clickable cell, 10% wide, with class highlightTR. It holds a data-bound
        ' literal, two hidden inputs, and a hidden div that wraps the nested batch repeater. Each
        ' outer row therefore carries its batch table in the markup even while that table is not
        ' shown.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        ' Attributes set through IAttributeAccessor render exactly as given on the td element. The
        ' DataBinding handler later adds data-slno through the same interface.
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "highlightTR")
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 10%; cursor: pointer;")
        Dim __ctrl1 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control53()
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        ' Two hidden inputs follow the literal, separated only by whitespace, so all three render
        ' at the top of the cell.
        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control54()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                 "))
        Dim __ctrl3 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control55()
        __parser.AddParsedSubObject(__ctrl3)
        ' The div is plain literal markup, not a server control. Its id and its display: none
        ' style are written unchanged for every outer row and cannot be changed from server code.
        ' The batch table inside it starts hidden in the browser.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                            <div id='divItemBatch' style='display: none;'>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                                "))
        ' The nested repeater is added after the div's opening tag and before the closing tag in
        ' the next literal, which is what places the batch table inside the hidden div. Reordering
        ' these three calls would move the table out of the div.
        Dim __ctrl4 As Global.System.Web.UI.WebControls.Repeater = Me.__BuildControl__control56()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                            </div>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                        "))
        ' The handler is attached after the children are added. On DataBind the cell runs its own
        ' handler first and then binds its children, so data-slno is set before the nested
        ' repeater fetches BatchList.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control52
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control52 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control52(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlTableCell
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlTableCell)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' Slno of the row being bound is formatted with the current culture and stored as
        ' data-slno; for example, an integer Slno of 7 renders data-slno="7".
        ' __DataBinding__control137 writes the same attribute from the same field onto its own
        ' cell.
        CType(target,Global.System.Web.UI.IAttributeAccessor).SetAttribute("data-slno", System.Convert.ToString(Eval("Slno"),System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control138 builds the control __control138.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control138() As Global.System.Web.UI.DataBoundLiteralControl
        ' This creates a literal with two fixed strings and one data-bound slot.
        ' DataBoundLiteralControl renders static 0, then bound 0, then static 1. The output is a
        ' line break with indentation, the ItemUnit text, then another line break with
        ' indentation.
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(2,1)
        __ctrl.SetStaticString(0, ""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                            ")
        __ctrl.SetStaticString(1, ""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                            ")
        ' The bound slot stays empty until DataBinding fires. If the control renders without being
        ' bound, only the two whitespace strings appear.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control138
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBind__control138 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBind__control138(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl
        target = CType(sender,Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' Index 0 is the only data-bound slot the constructor's count of 1 allows. The same
        ' ItemUnit value is also written into hidItemUnit in this cell.
        target.SetDataBoundString(0, System.Convert.ToString(Eval("ItemUnit"),System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control139 builds the control __control139.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control139() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' This creates the hidden input that carries ItemUnit back to the server. HtmlInputHidden
        ' takes its Value from the posted form on postback, so the value survives a round trip
        ' even though it is never displayed.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' IDs such as hidItemUnit repeat in every row. The RepeaterItem naming container prefixes
        ' the rendered name, so posted values from different rows do not collide, and FindControl
        ' on each item returns that row's input.
        __ctrl.ID = "hidItemUnit"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control139
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control139 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control139(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' This is the same field as the visible literal in this cell. The literal is only text and
        ' is not posted, so server code that reads the unit after a postback depends on this
        ' input.
        target.Value = System.Convert.ToString(Eval("ItemUnit"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control137 builds the control __control137.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control137() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        ' This builds a narrower clickable cell, 5% wide, that shows the item unit and keeps a
        ' hidden copy of it. It uses the same highlightTR class and the same data-slno attribute
        ' as the cell built by __BuildControl__control52.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "highlightTR")
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 5%; cursor: pointer;")
        ' The literal is added before the hidden input so that the unit text renders first. The
        ' trailing whitespace literal is the last thing before the cell's closing tag.
        Dim __ctrl1 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control138()
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control139()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                        "))
        ' As in the wider cell, this handler runs before the children are bound, so the attribute
        ' is in place before the literal and the hidden input receive their values.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control137
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control137 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control137(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlTableCell
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlTableCell)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' A Slno of 12 gives data-slno="12" on this cell and on the cell built by
        ' __BuildControl__control52, so the two cells can be matched to each other by that value.
        CType(target,Global.System.Web.UI.IAttributeAccessor).SetAttribute("data-slno", System.Convert.ToString(Eval("Slno"),System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control141 builds the control __control141.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control141() As Global.System.Web.UI.DataBoundLiteralControl
        ' This uses the same layout of two static strings and one bound string as the ItemUnit
        ' literal, filled here with the tax type name.
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(2,1)
        __ctrl.SetStaticString(0, ""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                            ")
        __ctrl.SetStaticString(1, ""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control141
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBind__control141 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBind__control141(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl
        target = CType(sender,Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' The name is shown as text and copied into hidTaxTypeName. The two stay equal only
        ' because both read TaxTypeName from the same data item in the same binding pass.
        target.SetDataBoundString(0, System.Convert.ToString(Eval("TaxTypeName"),System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control142 builds the control __control142.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control142() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' This is a hidden input for the tax type name. After a postback only this value comes
        ' back, because the literal text is not posted.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidTaxTypeName"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control142
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control142 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control142(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        target.Value = System.Convert.ToString(Eval("TaxTypeName"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control143 builds the control __control143.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control143() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' This is a hidden input for the tax type code. None of the literals built here shows the
        ' code, so it reaches the page only through this field.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidTaxTypeCode"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control143
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control143 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control143(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' TaxTypeCode is converted with the current culture. A numeric code such as 3 renders as
        ' "3" in any culture, and a text code passes through unchanged.
        target.Value = System.Convert.ToString(Eval("TaxTypeCode"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control144 builds the control __control144.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control144() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' This is a hidden input that holds the PurTaxPer value of the row, one of three
        ' percentage fields bound the same way.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidPurTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control144
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control144 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control144(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' Convert.ToString with CurrentCulture turns a decimal 12.5 into "12.5" under en-US but
        ' "12,5" under a culture with a comma decimal separator. Anything that parses this field
        ' must use the same culture as the server.
        target.Value = System.Convert.ToString(Eval("PurTaxPer"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control145 builds the control __control145.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control145() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' This is a hidden input for SaleTaxPer. It is written once during binding and then kept
        ' across postbacks by the browser's form post.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSaleTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control145
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control145 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control145(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' If SaleTaxPer is a Decimal, its scale is kept in the text. A value stored as 18.00
        ' becomes "18.00", not "18".
        target.Value = System.Convert.ToString(Eval("SaleTaxPer"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control146 builds the control __control146.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control146() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' This is a hidden input for MrpTaxPer. It is bound the same way as the other two
        ' percentage fields, so all three share one culture-dependent number format.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidMrpTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control146
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control146 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control146(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' Eval throws when the row lacks MrpTaxPer. The data items bound to these rows must
        ' therefore expose every field read in these handlers.
        target.Value = System.Convert.ToString(Eval("MrpTaxPer"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control147 builds the control __control147.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control147() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' This is a hidden input for CGSTratio, alongside hidSGSTratio. Each row gets its own copy
        ' of both because they sit inside the RepeaterItem.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidCGSTratio"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control147
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control147 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control147(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' The ratio is stored as formatted text with no rounding. For example, a Double 0.5
        ' becomes "0.5" under en-US.
        target.Value = System.Convert.ToString(Eval("CGSTratio"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control148 builds the control __control148.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control148() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' This is a hidden input for SGSTratio, filled from the field of the same name.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSGSTratio"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control148
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control148 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control148(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' The order in which these hidden fields bind does not matter. Each handler reads only its
        ' own field and writes only its own Value.
        target.Value = System.Convert.ToString(Eval("SGSTratio"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control149 builds the control __control149.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control149() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' The control ID and the field name differ here: hidAlias is filled from the TAlias field.
        ' Renaming either side requires updating this mapping as well.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidAlias"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control149
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control149 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control149(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        target.Value = System.Convert.ToString(Eval("TAlias"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control150 builds the control __control150.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control150() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ' The ID and the field name also differ here: hidFreeQtyTaxRequired takes its value from
        ' TaxRequired.
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidFreeQtyTaxRequired"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control150
        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control150 method.
    '''</summary>
    '''<param name="sender">The source of the event.</param>
    '''<param name="e">An <see cref="System.EventArgs"/> that contains the event data.</param>
    Public Sub __DataBinding__control150(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)

        ' If TaxRequired is a Boolean, Convert.ToString yields "True" or "False" whatever the
        ' culture. Code that reads this field must compare against exactly those strings.
        target.Value = System.Convert.ToString(Eval("TaxRequired"),System.Globalization.CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
