Option Strict On
Option Explicit On

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Builds the hidden input that carries one charge row's alias to the browser. The returned
    ''' control is not yet in any tree: the item template that calls this builder adds it to its
    ''' parent. Its value is filled only when the enclosing repeater data-binds. The
    ''' DebuggerNonUserCode attribute makes the debugger step over this builder by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control397() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        ' A new instance is made on every call, so each repeater item that instantiates the
        ' template gets its own hidden field rather than sharing one.
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        ' Assigning this page as the template control ties the field to the page, whichever
        ' repeater item ends up holding it.
        ctrl.TemplateControl = Me
        ' The type attribute is written through IAttributeAccessor, so it appears among the
        ' rendered attributes exactly as declared.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' The same ID is reused in every repeater item. RepeaterItem is a naming container, so the
        ' rendered client IDs still differ per row. Server code must find the field with
        ' FindControl on a specific item, not on the page.
        ctrl.ID = "hidAlias"
        ' The value is not set here. It is assigned in the handler below when DataBind reaches
        ' this control, so a field that is created but never bound renders an empty value.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control397
        result = ctrl
        ' The caller decides where the control goes. Calling the builder without adding the result
        ' leaves a detached control that neither renders nor binds.
        Return result
    End Function

    ''' <summary>
    ''' Runs when DataBind reaches the alias field inside a repeater item and copies the current
    ''' row's ChargesAlias into it.
    ''' </summary>
    Public Sub __DataBinding__control397(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        ' The cast requires the field's binding container to be a RepeaterItem. If the field sits
        ' in any other templated container, CType throws InvalidCastException during binding.
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Me.Eval reads the data item currently being bound, which is the repeater's row while
        ' that item binds; outside a binding pass it throws InvalidOperationException.
        ' Convert.ToString turns Nothing or DBNull into an empty string instead of failing, and
        ' formats values with the server's current culture.
        target.Value = System.Convert.ToString(Me.Eval("ChargesAlias"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the literal that closes the alias cell, opens a cell 21% wide, and renders the bound
    ''' amount inside that cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control398() As System.Web.UI.DataBoundLiteralControl
        Dim result As System.Web.UI.DataBoundLiteralControl
        ' The constructor reserves two static strings and one data-bound string. Rendering
        ' interleaves them as static 0, bound 0, static 1, so the amount lands between the cell
        ' opening and the trailing indentation.
        Dim ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' Static slot 0 ends the previous cell and opens the amount cell. This literal must
        ' therefore stay directly after the alias field in the item template, or the columns
        ' shift.
        ctrl.SetStaticString(0, vbCrLf & "                                                                </td>" & vbCrLf & "                                                                <td style=""width: 21%;"">" & vbCrLf & "                                                                    ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                    ")
        ' Until the handler below fills bound slot 0, the literal renders only its two static
        ' strings with nothing between them.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control398
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the visible amount text for one charge row when its repeater item binds.
    ''' </summary>
    Public Sub __DataBind__control398(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The amount is formatted with CurrentCulture. For example, 1234.5 renders as "1234.5"
        ' under en-US but as "1234,5" under a culture with a comma decimal separator. Any client
        ' script that parses this text sees the culture-specific form.
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the hidden twin of the visible amount, so the value can be read back from the posted
    ''' form; the literal text above is not posted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control399() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' hidAmount sits directly after the amount literal in the same cell. Both evaluate Amount
        ' with the same culture, so for one row they render the same text.
        ctrl.ID = "hidAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control399
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies the row's Amount into the hidden field. Like the alias handler, it needs a
    ''' RepeaterItem binding container and turns a null amount into an empty value.
    ''' </summary>
    Public Sub __DataBinding__control399(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Uses the same CurrentCulture conversion as the visible literal, so the posted value
        ' matches the displayed one, e.g. both read "1234,5" under a comma-decimal culture.
        target.Value = System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template for the other-charges repeater. Each call fills one RepeaterItem with the
    ''' controls of one charge row, ending with the closing tags of its last cell and its row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control391(ByVal __ctrl As System.Web.UI.Control)
        ' This first literal is built at declaration, before the parser accessor exists. It is
        ' still added first below, so declaring it early does not change render order.
        Dim ctrl392 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control392()
        Dim ctrl393 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl394 As System.Web.UI.DataBoundLiteralControl
        Dim ctrl395 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl396 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl397 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl398 As System.Web.UI.DataBoundLiteralControl
        Dim ctrl399 As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Adding children through IParserAccessor appends them to the container's Controls in call
        ' order, which is also their render order. Moving any call moves that field within the
        ' row's HTML.
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(ctrl392)
        ctrl393 = Me.__BuildControl__control393()
        parser.AddParsedSubObject(ctrl393)
        ctrl394 = Me.__BuildControl__control394()
        parser.AddParsedSubObject(ctrl394)
        ctrl395 = Me.__BuildControl__control395()
        parser.AddParsedSubObject(ctrl395)
        ' Whitespace literals between fields only keep the output indented and carry no data.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                    "))
        ctrl396 = Me.__BuildControl__control396()
        parser.AddParsedSubObject(ctrl396)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                    "))
        ' The alias field, the amount literal and the amount hidden field must stay in this
        ' sequence. The literal closes the alias cell and opens the amount cell, so reordering
        ' would put the hidden fields in the wrong cell.
        ctrl397 = Me.__BuildControl__control397()
        parser.AddParsedSubObject(ctrl397)
        ctrl398 = Me.__BuildControl__control398()
        parser.AddParsedSubObject(ctrl398)
        ctrl399 = Me.__BuildControl__control399()
        parser.AddParsedSubObject(ctrl399)
        ' This literal ends the amount cell and the table row, so each bound charge produces one
        ' complete tr element.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                </td>" & vbCrLf & "                                                            </tr>" & vbCrLf & "                                                        "))
    End Sub

    ''' <summary>
    ''' Footer template for the other-charges repeater. It emits only the closing tbody and table
    ''' tags, so the matching opening tags must come from output rendered before the items.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control400(ByVal __ctrl As System.Web.UI.Control)
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' The footer is rendered once after all items, so these closing tags appear however many
        ' rows were bound.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            </tbody> </table>" & vbCrLf & "                                                        "))
    End Sub

    ''' <summary>
    ''' Builds the repeater that lists one row per item-wise other charge, wiring the header, item
    ''' and footer builders in as its templates.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control389() As System.Web.UI.WebControls.Repeater
        Dim result As System.Web.UI.WebControls.Repeater
        Dim ctrl As New System.Web.UI.WebControls.Repeater()
        ctrl.TemplateControl = Me
        ' CompiledTemplateBuilder wraps a build method so the repeater can call it on each
        ' instantiation. The header, the footer and every item each get a fresh set of controls.
        ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control390))
        ' The item builder runs once per data row when the repeater binds. It also runs when items
        ' are rebuilt from view state on postback, so it must create the same controls in the same
        ' order every time for posted values to reach the right fields.
        ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control391))
        ' The footer builder uses no bound data, so its output is identical on every request.
        ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control400))
        ' No DataSource is set here. Items appear only after a DataSource is assigned and DataBind
        ' is called on this repeater or an ancestor; only then do the handlers above run for each
        ' row.
        ctrl.ID = "rptotherchargesitemwise"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Template that builds one batch row of a table. The row is a run of cells holding a checkbox,
    ''' text inputs, drop-down lists and many hidden fields. It ends in a hidden div that nests two
    ''' repeaters for the row's charges.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control308(ByVal __ctrl As System.Web.UI.Control)
        ' All child variables are declared up front, but only the first is built at declaration.
        ' Each of the rest is built just before it is added, so creation order matches render
        ' order.
        Dim ctrl309 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control309()
        Dim ctrl310 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl311 As System.Web.UI.WebControls.CheckBox
        Dim ctrl312 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl313 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl314 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl315 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl316 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl317 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl318 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl319 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl320 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl321 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl322 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl323 As System.Web.UI.WebControls.DropDownList
        Dim ctrl324 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl325 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl326 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl327 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl328 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl329 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl330 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl331 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl332 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl333 As System.Web.UI.WebControls.DropDownList
        Dim ctrl334 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl335 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl336 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl337 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl338 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl339 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl340 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl341 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl342 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl343 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl344 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl345 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl346 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl347 As System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl350 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl351 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl352 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl353 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl354 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl355 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl356 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl357 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl358 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl359 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl360 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl361 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl362 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl363 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl364 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl365 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl366 As System.Web.UI.WebControls.DropDownList
        Dim ctrl367 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl368 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl369 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl370 As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl371 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl372 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl373 As System.Web.UI.WebControls.Button
        Dim ctrl374 As System.Web.UI.WebControls.ImageButton
        Dim ctrl375 As System.Web.UI.WebControls.ImageButton
        Dim ctrl376 As System.Web.UI.WebControls.Button
        Dim ctrl377 As System.Web.UI.WebControls.Repeater
        Dim ctrl389 As System.Web.UI.WebControls.Repeater
        ' Each AddParsedSubObject call below appends to the template container in order, so the
        ' sequence of builder calls defines the column order of the rendered row.
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(ctrl309)
        ctrl310 = Me.__BuildControl__control310()
        parser.AddParsedSubObject(ctrl310)
        ' Each literal like this closes the current cell and opens the next one with its inline
        ' width. Widths live only in these strings, so changing a column's width means editing the
        ' literal, not the control.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 3%;"">" & vbCrLf & "                                                "))
        ctrl311 = Me.__BuildControl__control311()
        parser.AddParsedSubObject(ctrl311)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 7%;"">" & vbCrLf & "                                                "))
        ctrl312 = Me.__BuildControl__control312()
        parser.AddParsedSubObject(ctrl312)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl313 = Me.__BuildControl__control313()
        parser.AddParsedSubObject(ctrl313)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl314 = Me.__BuildControl__control314()
        parser.AddParsedSubObject(ctrl314)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl315 = Me.__BuildControl__control315()
        parser.AddParsedSubObject(ctrl315)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl316 = Me.__BuildControl__control316()
        parser.AddParsedSubObject(ctrl316)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl317 = Me.__BuildControl__control317()
        parser.AddParsedSubObject(ctrl317)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl318 = Me.__BuildControl__control318()
        parser.AddParsedSubObject(ctrl318)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl319 = Me.__BuildControl__control319()
        parser.AddParsedSubObject(ctrl319)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl320 = Me.__BuildControl__control320()
        parser.AddParsedSubObject(ctrl320)
        ' From here, most cells hold one visible input or drop-down followed by hidden fields in
        ' the same td. The hidden values render and post back alongside the visible one.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 7%;"">" & vbCrLf & "                                                "))
        ctrl321 = Me.__BuildControl__control321()
        parser.AddParsedSubObject(ctrl321)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl322 = Me.__BuildControl__control322()
        parser.AddParsedSubObject(ctrl322)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl323 = Me.__BuildControl__control323()
        parser.AddParsedSubObject(ctrl323)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl324 = Me.__BuildControl__control324()
        parser.AddParsedSubObject(ctrl324)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ' This cell holds one text input followed by seven hidden fields, ctrl326 through ctrl332,
        ' all inside the same td.
        ctrl325 = Me.__BuildControl__control325()
        parser.AddParsedSubObject(ctrl325)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl326 = Me.__BuildControl__control326()
        parser.AddParsedSubObject(ctrl326)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl327 = Me.__BuildControl__control327()
        parser.AddParsedSubObject(ctrl327)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl328 = Me.__BuildControl__control328()
        parser.AddParsedSubObject(ctrl328)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl329 = Me.__BuildControl__control329()
        parser.AddParsedSubObject(ctrl329)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl330 = Me.__BuildControl__control330()
        parser.AddParsedSubObject(ctrl330)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl331 = Me.__BuildControl__control331()
        parser.AddParsedSubObject(ctrl331)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl332 = Me.__BuildControl__control332()
        parser.AddParsedSubObject(ctrl332)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl333 = Me.__BuildControl__control333()
        parser.AddParsedSubObject(ctrl333)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl334 = Me.__BuildControl__control334()
        parser.AddParsedSubObject(ctrl334)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl335 = Me.__BuildControl__control335()
        parser.AddParsedSubObject(ctrl335)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl336 = Me.__BuildControl__control336()
        parser.AddParsedSubObject(ctrl336)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl337 = Me.__BuildControl__control337()
        parser.AddParsedSubObject(ctrl337)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl338 = Me.__BuildControl__control338()
        parser.AddParsedSubObject(ctrl338)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl339 = Me.__BuildControl__control339()
        parser.AddParsedSubObject(ctrl339)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl340 = Me.__BuildControl__control340()
        parser.AddParsedSubObject(ctrl340)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl341 = Me.__BuildControl__control341()
        parser.AddParsedSubObject(ctrl341)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl342 = Me.__BuildControl__control342()
        parser.AddParsedSubObject(ctrl342)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl343 = Me.__BuildControl__control343()
        parser.AddParsedSubObject(ctrl343)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl344 = Me.__BuildControl__control344()
        parser.AddParsedSubObject(ctrl344)
        ' Unlike its neighbours, this cell carries a class attribute, which gives stylesheet rules
        ' or client script a way to select this column across all rows.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class=""cgstigst"" style=""width: 4%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl345 = Me.__BuildControl__control345()
        parser.AddParsedSubObject(ctrl345)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl346 = Me.__BuildControl__control346()
        parser.AddParsedSubObject(ctrl346)
        ' The literal ends without opening a new cell because the next control is itself a table
        ' cell that renders its own td tags.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            "))
        ' The cell is built as a server control rather than literal markup, so it writes its own
        ' opening and closing td around its contents.
        ctrl347 = Me.__BuildControl__control347()
        parser.AddParsedSubObject(ctrl347)
        ' This literal opens a fresh td directly, because the server-built cell before it has
        ' already closed itself.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl350 = Me.__BuildControl__control350()
        parser.AddParsedSubObject(ctrl350)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl351 = Me.__BuildControl__control351()
        parser.AddParsedSubObject(ctrl351)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl352 = Me.__BuildControl__control352()
        parser.AddParsedSubObject(ctrl352)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl353 = Me.__BuildControl__control353()
        parser.AddParsedSubObject(ctrl353)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl354 = Me.__BuildControl__control354()
        parser.AddParsedSubObject(ctrl354)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl355 = Me.__BuildControl__control355()
        parser.AddParsedSubObject(ctrl355)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl356 = Me.__BuildControl__control356()
        parser.AddParsedSubObject(ctrl356)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl357 = Me.__BuildControl__control357()
        parser.AddParsedSubObject(ctrl357)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl358 = Me.__BuildControl__control358()
        parser.AddParsedSubObject(ctrl358)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl359 = Me.__BuildControl__control359()
        parser.AddParsedSubObject(ctrl359)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl360 = Me.__BuildControl__control360()
        parser.AddParsedSubObject(ctrl360)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl361 = Me.__BuildControl__control361()
        parser.AddParsedSubObject(ctrl361)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl362 = Me.__BuildControl__control362()
        parser.AddParsedSubObject(ctrl362)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl363 = Me.__BuildControl__control363()
        parser.AddParsedSubObject(ctrl363)
        ' Closes the cell that holds one text input followed by thirteen hidden fields, ctrl351
        ' through ctrl363, then opens the next 5% cell.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl364 = Me.__BuildControl__control364()
        parser.AddParsedSubObject(ctrl364)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl365 = Me.__BuildControl__control365()
        parser.AddParsedSubObject(ctrl365)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 9%; text-align: right;"">" & vbCrLf & "                                                "))
        ' This drop-down list shares its 9% cell with a text input and two hidden fields that
        ' follow it.
        ctrl366 = Me.__BuildControl__control366()
        parser.AddParsedSubObject(ctrl366)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                                "))
        ctrl367 = Me.__BuildControl__control367()
        parser.AddParsedSubObject(ctrl367)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl368 = Me.__BuildControl__control368()
        parser.AddParsedSubObject(ctrl368)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl369 = Me.__BuildControl__control369()
        parser.AddParsedSubObject(ctrl369)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                                "))
        ctrl370 = Me.__BuildControl__control370()
        parser.AddParsedSubObject(ctrl370)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl371 = Me.__BuildControl__control371()
        parser.AddParsedSubObject(ctrl371)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl372 = Me.__BuildControl__control372()
        parser.AddParsedSubObject(ctrl372)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class='' style=""width: 1%; text-align: right;"">" & vbCrLf & "                                                "))
        ' A Button and an ImageButton share this 1% cell. Unlike the plain HTML inputs in earlier
        ' cells, these are server web controls.
        ctrl373 = Me.__BuildControl__control373()
        parser.AddParsedSubObject(ctrl373)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ctrl374 = Me.__BuildControl__control374()
        parser.AddParsedSubObject(ctrl374)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class='' style=""width: 1%; text-align: left;"">" & vbCrLf & "                                                "))
        ctrl375 = Me.__BuildControl__control375()
        parser.AddParsedSubObject(ctrl375)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                "))
        ' This Button sits in the last cell, directly before the hidden div that holds the row's
        ' charge repeaters.
        ctrl376 = Me.__BuildControl__control376()
        parser.AddParsedSubObject(ctrl376)
        ' The div is hidden by an inline display: none. Both repeaters inside it still render
        ' their full markup for every row; nothing shows until that style changes on the client.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                <div id=""divItemOtherChargesInBatchRow"" style=""display: none;"">" & vbCrLf & "                                                    "))
        ' This repeater is nested inside a template item. A DataBind that reaches the outer row
        ' also binds this repeater, and Eval then reads the nested repeater's current item.
        ctrl377 = Me.__BuildControl__control377()
        parser.AddParsedSubObject(ctrl377)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        ' The other-charges repeater is added after the first nested repeater, so within each
        ' batch row it renders second inside the hidden div.
        ctrl389 = Me.__BuildControl__control389()
        parser.AddParsedSubObject(ctrl389)
        ' Closes the hidden div, the last cell and the row, so each instantiation of this template
        ' yields exactly one tr.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                </div>" & vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
    End Sub

    ''' <summary>
    ''' Builds a narrow spacer cell whose only content is a non-breaking space, which keeps the cell
    ''' from collapsing when it has nothing else to show.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control404() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim result As System.Web.UI.HtmlControls.HtmlTableCell
        ' Passing "td" to the constructor sets the tag name. The style is then written as a raw
        ' attribute, so it renders exactly as given.
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 2%;")
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("&nbsp;" & vbCrLf & "                                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a checkbox with a fixed ID. This method only creates it; the 3% cell builder below
    ''' places it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control406() As System.Web.UI.WebControls.CheckBox
        Dim result As System.Web.UI.WebControls.CheckBox
        Dim ctrl As New System.Web.UI.WebControls.CheckBox()
        ' The stylesheet skin is applied before any property is set, so values assigned here or
        ' later override the theme's skin values, not the reverse.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "chkFofferitem"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the 3% cell that wraps the checkbox. The whitespace literals on either side only keep
    ''' the markup indented.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control405() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim result As System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 3%;")
        Dim ctrl406 As System.Web.UI.WebControls.CheckBox
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ' The checkbox is created and added between the two literals, so it is the cell's only
        ' non-text child.
        ctrl406 = Me.__BuildControl__control406()
        parser.AddParsedSubObject(ctrl406)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the batch number input. It has no data-binding handler, so its value comes only from
    ''' what the browser posts or what server code assigns.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control408() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputText()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' When the user leaves the field, the browser calls the client function AssignThis with
        ' the input element. When the user enters it, this.select() highlights the existing text
        ' so typing replaces it instead of appending.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onblur", "AssignThis(this);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        ctrl.ID = "txtFbatchNo"
        ' The Mandatory class is the only marker set here; nothing in this builder checks that a
        ' value was entered.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 85%")
        ' autocomplete off stops the browser from suggesting earlier entries for this field.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        ' MaxLength renders as the maxlength attribute, so the browser stops input at 15
        ' characters. This setting does not truncate the posted value on the server.
        ctrl.MaxLength = 15
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden partner for the batch number. It has no binding handler, so it holds only what the
    ''' client sets or what posts back.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control409() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFbatchNo"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a hidden field that takes the current row's ItcSlno when its container binds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control410() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFItcSlno"
        ' The value comes from the handler below, so the field is empty until a data-binding pass
        ' reaches it.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control410
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Like the charge-row handlers above, this needs a RepeaterItem binding container. A null or
    ''' DBNull ItcSlno yields an empty value.
    ''' </summary>
    Public Sub __DataBinding__control410(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ItcSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds a hidden field that takes the current row's ItcFlag when bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control411() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFItcFlag"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control411
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control411(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Whatever type ItcFlag has, its string form under the current culture is stored. A
        ' Boolean would read True or False, and a missing value reads as empty.
        target.Value = System.Convert.ToString(Me.Eval("ItcFlag"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds a hidden field that takes the current row's PdcType when bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control412() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFPdcType"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control412
        result = ctrl
        Return result
    End Function

    Public Sub __DataBinding__control412(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The same Eval and Convert.ToString path as the other bound fields applies, so PdcType
        ' must be a field or property of the row being bound, or Eval throws.
        target.Value = System.Convert.ToString(Me.Eval("PdcType"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' This hidden field has no binding handler, so it stays empty until the client or server code
    ''' sets it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control413() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFBatchRequired"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Unlike hidFBatchRequired, this field wires a DataBinding handler, so its value is set when
    ''' the enclosing container binds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control414() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFBSaved"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control414
        result = ctrl
        Return result
    End Function
End Class
End Namespace
