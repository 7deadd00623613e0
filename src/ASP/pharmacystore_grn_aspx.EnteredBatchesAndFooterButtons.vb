Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Writes the charge name into the only bound slot of this literal. Eval reads from the data
    ''' item being bound. Inside rptItemOtherChargesInBatchRow, that is one element of the parent
    ''' batch row's OtherChargesList, not the batch row itself. The cast of BindingContainer
    ''' requires the literal to sit inside a RepeaterItem. Container is assigned but not read
    ''' further.
    ''' </summary>
    Public Sub __DataBind__control296(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("ChargesName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the hidden field that carries the charge name. Every charge row uses the ID
    ''' hidChargesName, but each RepeaterItem is a naming container, so the rendered IDs and names
    ''' are still distinct per row. TemplateControl ties the field to this page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control297() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hidChargesName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control297

        Return ctrl
    End Function

    ''' <summary>
    ''' Sets the hidden value from ChargesName at bind time. Convert.ToString turns a DBNull into an
    ''' empty string, so a missing name posts back as empty text.
    ''' </summary>
    Public Sub __DataBinding__control297(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidden field for the charge code, made unique per row in the same way as
    ''' hidChargesName.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control298() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hidChargesCode"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control298

        Return ctrl
    End Function

    ''' <summary>
    ''' Sets the hidden value from ChargesCode. The field ID and the data column share a name,
    ''' unlike hidAlias below.
    ''' </summary>
    Public Sub __DataBinding__control298(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidden field with ID hidAlias. Its value is taken from the ChargesAlias column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control299() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hidAlias"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control299

        Return ctrl
    End Function

    ''' <summary>
    ''' Reads ChargesAlias, not a column named Alias; the field ID and the column name differ.
    ''' </summary>
    Public Sub __DataBinding__control299(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("ChargesAlias"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' DataBoundLiteralControl(2, 1) renders static0, then the single bound value, then static1.
    ''' The result is that it closes the cell holding the name and hidden keys, opens a 21%-wide
    ''' cell, and writes the amount into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control300() As System.Web.UI.DataBoundLiteralControl
        Dim ctrl As System.Web.UI.DataBoundLiteralControl

        ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)

        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                                        </td>" & vbCrLf & "                                                                        <td style=""width: 21%;"">" & vbCrLf & "                                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                            ")
        ' When this literal data-binds, the handler below supplies the amount text.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control300

        Return ctrl
    End Function

    ''' <summary>
    ''' Writes Amount as plain text using the current culture. No fixed decimal count and no
    ''' grouping are applied here, unlike the offer rows. A DBNull amount therefore shows as an
    ''' empty cell rather than a zero.
    ''' </summary>
    Public Sub __DataBind__control300(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the hidden field for the amount. It lets the server or client script read each
    ''' charge's amount back without parsing the displayed text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control301() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hidAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control301

        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the hidden field with the same Amount text as the visible cell, so the two match
    ''' whenever they are bound together.
    ''' </summary>
    Public Sub __DataBinding__control301(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("Amount"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template for one other-charge row inside a batch row. It appends the leading literal, a
    ''' hidden field, the name literal, then hidChargesName, hidChargesCode and hidAlias, then the
    ''' amount literal and hidAmount, and finally the markup that closes the row. The literals open
    ''' and close the row's td and tr tags. Reordering these calls moves controls into a different
    ''' cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control293(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        Dim __ctrl1 As System.Web.UI.DataBoundLiteralControl
        __ctrl1 = Me.__BuildControl__control294
        __parser.AddParsedSubObject(__ctrl1)

        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl2 = Me.__BuildControl__control295
        __parser.AddParsedSubObject(__ctrl2)

        Dim __ctrl3 As System.Web.UI.DataBoundLiteralControl
        __ctrl3 = Me.__BuildControl__control296
        __parser.AddParsedSubObject(__ctrl3)

        Dim __ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl4 = Me.__BuildControl__control297
        __parser.AddParsedSubObject(__ctrl4)

        ' Whitespace-only literals between the hidden fields affect only how the HTML is laid out,
        ' not what it shows.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                            "))

        Dim __ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl5 = Me.__BuildControl__control298
        __parser.AddParsedSubObject(__ctrl5)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                            "))

        Dim __ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl6 = Me.__BuildControl__control299
        __parser.AddParsedSubObject(__ctrl6)

        Dim __ctrl7 As System.Web.UI.DataBoundLiteralControl
        __ctrl7 = Me.__BuildControl__control300
        __parser.AddParsedSubObject(__ctrl7)

        Dim __ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl8 = Me.__BuildControl__control301
        __parser.AddParsedSubObject(__ctrl8)

        ' Closes the amount cell opened by the amount literal, then closes this charge row.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                        </td>" & vbCrLf & "                                                                    </tr>" & vbCrLf & "                                                                "))
    End Sub

    ''' <summary>
    ''' Footer for the nested charges repeater. It closes the tbody and table that the header
    ''' template opens.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control302(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                    </tbody> </table>" & vbCrLf & "                                                                "))
    End Sub

    ''' <summary>
    ''' Builds the per-batch charges repeater. It is not stored in a page field, so every batch row
    ''' gets its own instance, reachable only through that row's controls. With Visible = False it
    ''' renders nothing unless code turns it on. It still gets its data through the DataBinding
    ''' handler below.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control291() As System.Web.UI.WebControls.Repeater
        Dim ctrl As System.Web.UI.WebControls.Repeater

        ctrl = New System.Web.UI.WebControls.Repeater

        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control292)
        ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control293)
        ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control302)
        ctrl.ID = "rptItemOtherChargesInBatchRow"
        ctrl.Visible = False
        ' Repeater raises DataBinding before it creates its items. Setting DataSource in this
        ' handler is therefore enough for the nested rows to be built from it.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control291

        Return ctrl
    End Function

    ''' <summary>
    ''' Runs while the enclosing batch row is being bound, so Eval("OtherChargesList") reads that
    ''' batch's own list of charges. The value has to be something a Repeater accepts as a data
    ''' source, such as an enumerable collection.
    ''' </summary>
    Public Sub __DataBinding__control291(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.Repeater = CType(sender, System.Web.UI.WebControls.Repeater)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.DataSource = Me.Eval("OtherChargesList")
    End Sub

    ''' <summary>
    ''' Item template for one entered-batch row. It builds a first cell of bound literals and hidden
    ''' fields, a cell containing a CheckBox, then a long run of bound literals, each usually
    ''' followed by a hidden field that holds the same row's data for postback. After that come a
    ''' server-side table cell, a further group of literals and hidden fields, a Button, and the
    ''' nested charges repeater. The td and tr tags are split between the literals here and the
    ''' bound literals, so one row's HTML only comes out whole if this call order is kept.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control228(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        Dim __ctrl1 As System.Web.UI.DataBoundLiteralControl
        __ctrl1 = Me.__BuildControl__control229
        __parser.AddParsedSubObject(__ctrl1)

        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl2 = Me.__BuildControl__control230
        __parser.AddParsedSubObject(__ctrl2)

        ' Closes the first cell and opens the cell that holds the CheckBox and most of the
        ' per-batch hidden fields.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        </td>" & vbCrLf & "                                                         <td style="""">" & vbCrLf & "                                                            "))

        ' The CheckBox is rebuilt for every batch row. Because RepeaterItem is a naming container,
        ' each row's box posts back under its own name.
        Dim __ctrl3 As System.Web.UI.WebControls.CheckBox
        __ctrl3 = Me.__BuildControl__control231
        __parser.AddParsedSubObject(__ctrl3)

        Dim __ctrl4 As System.Web.UI.DataBoundLiteralControl
        __ctrl4 = Me.__BuildControl__control232
        __parser.AddParsedSubObject(__ctrl4)

        Dim __ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl5 = Me.__BuildControl__control233
        __parser.AddParsedSubObject(__ctrl5)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl6 = Me.__BuildControl__control234
        __parser.AddParsedSubObject(__ctrl6)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl7 = Me.__BuildControl__control235
        __parser.AddParsedSubObject(__ctrl7)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl8 = Me.__BuildControl__control236
        __parser.AddParsedSubObject(__ctrl8)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl9 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl9 = Me.__BuildControl__control237
        __parser.AddParsedSubObject(__ctrl9)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl10 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl10 = Me.__BuildControl__control238
        __parser.AddParsedSubObject(__ctrl10)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                         "))

        Dim __ctrl11 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl11 = Me.__BuildControl__control239
        __parser.AddParsedSubObject(__ctrl11)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                             "))

        Dim __ctrl12 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl12 = Me.__BuildControl__control240
        __parser.AddParsedSubObject(__ctrl12)

        Dim __ctrl13 As System.Web.UI.DataBoundLiteralControl
        __ctrl13 = Me.__BuildControl__control241
        __parser.AddParsedSubObject(__ctrl13)

        Dim __ctrl14 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl14 = Me.__BuildControl__control242
        __parser.AddParsedSubObject(__ctrl14)

        Dim __ctrl15 As System.Web.UI.DataBoundLiteralControl
        __ctrl15 = Me.__BuildControl__control243
        __parser.AddParsedSubObject(__ctrl15)

        Dim __ctrl16 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl16 = Me.__BuildControl__control244
        __parser.AddParsedSubObject(__ctrl16)

        ' A double line break, which is only layout in the HTML output.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                                                "))

        Dim __ctrl17 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl17 = Me.__BuildControl__control245
        __parser.AddParsedSubObject(__ctrl17)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                "))

        Dim __ctrl18 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl18 = Me.__BuildControl__control246
        __parser.AddParsedSubObject(__ctrl18)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                "))

        Dim __ctrl19 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl19 = Me.__BuildControl__control247
        __parser.AddParsedSubObject(__ctrl19)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                "))

        Dim __ctrl20 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl20 = Me.__BuildControl__control248
        __parser.AddParsedSubObject(__ctrl20)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                "))

        Dim __ctrl21 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl21 = Me.__BuildControl__control249
        __parser.AddParsedSubObject(__ctrl21)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                "))

        Dim __ctrl22 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl22 = Me.__BuildControl__control250
        __parser.AddParsedSubObject(__ctrl22)

        Dim __ctrl23 As System.Web.UI.DataBoundLiteralControl
        __ctrl23 = Me.__BuildControl__control251
        __parser.AddParsedSubObject(__ctrl23)

        Dim __ctrl24 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl24 = Me.__BuildControl__control252
        __parser.AddParsedSubObject(__ctrl24)

        Dim __ctrl25 As System.Web.UI.DataBoundLiteralControl
        __ctrl25 = Me.__BuildControl__control253
        __parser.AddParsedSubObject(__ctrl25)

        Dim __ctrl26 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl26 = Me.__BuildControl__control254
        __parser.AddParsedSubObject(__ctrl26)

        Dim __ctrl27 As System.Web.UI.DataBoundLiteralControl
        __ctrl27 = Me.__BuildControl__control255
        __parser.AddParsedSubObject(__ctrl27)

        Dim __ctrl28 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl28 = Me.__BuildControl__control256
        __parser.AddParsedSubObject(__ctrl28)

        Dim __ctrl29 As System.Web.UI.DataBoundLiteralControl
        __ctrl29 = Me.__BuildControl__control257
        __parser.AddParsedSubObject(__ctrl29)

        Dim __ctrl30 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl30 = Me.__BuildControl__control258
        __parser.AddParsedSubObject(__ctrl30)

        Dim __ctrl31 As System.Web.UI.DataBoundLiteralControl
        __ctrl31 = Me.__BuildControl__control259
        __parser.AddParsedSubObject(__ctrl31)

        Dim __ctrl32 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl32 = Me.__BuildControl__control260
        __parser.AddParsedSubObject(__ctrl32)

        Dim __ctrl33 As System.Web.UI.DataBoundLiteralControl
        __ctrl33 = Me.__BuildControl__control261
        __parser.AddParsedSubObject(__ctrl33)

        Dim __ctrl34 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl34 = Me.__BuildControl__control262
        __parser.AddParsedSubObject(__ctrl34)

        Dim __ctrl35 As System.Web.UI.DataBoundLiteralControl
        __ctrl35 = Me.__BuildControl__control263
        __parser.AddParsedSubObject(__ctrl35)

        Dim __ctrl36 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl36 = Me.__BuildControl__control264
        __parser.AddParsedSubObject(__ctrl36)

        ' Closes the cell that held the CheckBox and its hidden fields. The next control is a
        ' server-side table cell, so code can change that cell's attributes or contents per row.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        </td>" & vbCrLf & "                                                        "))

        ' Added as an HtmlTableCell object rather than as literal markup, which is what lets code
        ' reach this cell.
        Dim __ctrl37 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl37 = Me.__BuildControl__control265
        __parser.AddParsedSubObject(__ctrl37)

        Dim __ctrl38 As System.Web.UI.DataBoundLiteralControl
        __ctrl38 = Me.__BuildControl__control268
        __parser.AddParsedSubObject(__ctrl38)

        Dim __ctrl39 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl39 = Me.__BuildControl__control269
        __parser.AddParsedSubObject(__ctrl39)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl40 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl40 = Me.__BuildControl__control270
        __parser.AddParsedSubObject(__ctrl40)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl41 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl41 = Me.__BuildControl__control271
        __parser.AddParsedSubObject(__ctrl41)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl42 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl42 = Me.__BuildControl__control272
        __parser.AddParsedSubObject(__ctrl42)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl43 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl43 = Me.__BuildControl__control273
        __parser.AddParsedSubObject(__ctrl43)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl44 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl44 = Me.__BuildControl__control274
        __parser.AddParsedSubObject(__ctrl44)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl45 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl45 = Me.__BuildControl__control275
        __parser.AddParsedSubObject(__ctrl45)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl46 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl46 = Me.__BuildControl__control276
        __parser.AddParsedSubObject(__ctrl46)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl47 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl47 = Me.__BuildControl__control277
        __parser.AddParsedSubObject(__ctrl47)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl48 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl48 = Me.__BuildControl__control278
        __parser.AddParsedSubObject(__ctrl48)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl49 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl49 = Me.__BuildControl__control279
        __parser.AddParsedSubObject(__ctrl49)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl50 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl50 = Me.__BuildControl__control280
        __parser.AddParsedSubObject(__ctrl50)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl51 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl51 = Me.__BuildControl__control281
        __parser.AddParsedSubObject(__ctrl51)

        Dim __ctrl52 As System.Web.UI.DataBoundLiteralControl
        __ctrl52 = Me.__BuildControl__control282
        __parser.AddParsedSubObject(__ctrl52)

        Dim __ctrl53 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl53 = Me.__BuildControl__control283
        __parser.AddParsedSubObject(__ctrl53)

        Dim __ctrl54 As System.Web.UI.DataBoundLiteralControl
        __ctrl54 = Me.__BuildControl__control284
        __parser.AddParsedSubObject(__ctrl54)

        Dim __ctrl55 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl55 = Me.__BuildControl__control285
        __parser.AddParsedSubObject(__ctrl55)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl56 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl56 = Me.__BuildControl__control286
        __parser.AddParsedSubObject(__ctrl56)

        Dim __ctrl57 As System.Web.UI.DataBoundLiteralControl
        __ctrl57 = Me.__BuildControl__control287
        __parser.AddParsedSubObject(__ctrl57)

        Dim __ctrl58 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl58 = Me.__BuildControl__control288
        __parser.AddParsedSubObject(__ctrl58)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        Dim __ctrl59 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl59 = Me.__BuildControl__control289
        __parser.AddParsedSubObject(__ctrl59)

        ' Closes the preceding cell and opens the last cell of the row, which holds the per-row
        ' Button and the nested charges repeater.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style="""">" & vbCrLf & "                                                            "))

        ' A server Button built afresh in each row. Its postback is tied to the RepeaterItem it
        ' sits in.
        Dim __ctrl60 As System.Web.UI.WebControls.Button
        __ctrl60 = Me.__BuildControl__control290
        __parser.AddParsedSubObject(__ctrl60)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))

        ' The nested repeater is built here for this row only. Its data comes from this row's
        ' OtherChargesList when the row binds.
        Dim __ctrl61 As System.Web.UI.WebControls.Repeater
        __ctrl61 = Me.__BuildControl__control291
        __parser.AddParsedSubObject(__ctrl61)

        ' Closes the last cell and ends the batch row. It must stay after the nested repeater,
        ' because that repeater renders inside this cell.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        </td>" & vbCrLf & "                                                    </tr>" & vbCrLf & "                                                "))
    End Sub

    ''' <summary>
    ''' Footer for rptDisplayEnteredBatch. It closes the tbody and table that the header template
    ''' opens.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control303(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    </tbody> </table>" & vbCrLf & "                                                "))
    End Sub

    ''' <summary>
    ''' Builds the entered-batch repeater and stores it in rptDisplayEnteredBatch. Because the
    ''' method is only called from the UpdatePanel's content template, the page field stays unset
    ''' until updDisplayEnteredBatch instantiates that template. Header, item and footer come from
    ''' three separate builders whose markup must line up into one table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlrptDisplayEnteredBatch() As System.Web.UI.WebControls.Repeater
        Dim ctrl As System.Web.UI.WebControls.Repeater

        ctrl = New System.Web.UI.WebControls.Repeater

        Me.rptDisplayEnteredBatch = ctrl
        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control225)
        ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control228)
        ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control303)
        ctrl.ID = "rptDisplayEnteredBatch"

        Return ctrl
    End Function

    ''' <summary>
    ''' Content template of updDisplayEnteredBatch. It places hdnDisplayEnteredBatchMode before the
    ''' repeater. Both sit inside the panel, so a partial postback that refreshes the panel
    ''' re-renders the hidden field together with the batch list.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control224(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = Me.__BuildControlhdnDisplayEnteredBatchMode
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

        Dim __ctrl2 As System.Web.UI.WebControls.Repeater
        __ctrl2 = Me.__BuildControlrptDisplayEnteredBatch
        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
    End Sub

    ''' <summary>
    ''' Builds the UpdatePanel around the batch list. UpdateMode is left at its default of Always,
    ''' so the panel's contents are refreshed on every asynchronous postback, not only on its own
    ''' triggers.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlupdDisplayEnteredBatch() As System.Web.UI.UpdatePanel
        Dim ctrl As System.Web.UI.UpdatePanel

        ctrl = New System.Web.UI.UpdatePanel

        Me.updDisplayEnteredBatch = ctrl
        ctrl.TemplateControl = Me
        ' The content template is a delegate. The hidden field and repeater are created when the
        ' panel instantiates it, not at the moment this line runs.
        ctrl.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control224)
        ctrl.ID = "updDisplayEnteredBatch"

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a hidden field that is placed directly on the page rather than inside a template. It
    ''' is built once per request, and its Value round-trips with the posted form.
    ''' Attributes("type") has the same effect as the SetAttribute calls used for the other hidden
    ''' fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnLastPurchaseData() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        Me.hdnLastPurchaseData = ctrl
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnLastPurchaseData"

        Return ctrl
    End Function

    ''' <summary>
    ''' Built the same way as hdnLastPurchaseData: a page-level hidden field whose Value round-trips
    ''' with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnPucSlNo() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        Me.hdnPucSlNo = ctrl
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnPucSlNo"

        Return ctrl
    End Function

    ''' <summary>
    ''' Built the same way as hdnLastPurchaseData: a page-level hidden field whose Value round-trips
    ''' with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnHeldPucSlNo() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        Me.hdnHeldPucSlNo = ctrl
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnHeldPucSlNo"

        Return ctrl
    End Function

    ''' <summary>
    ''' Built the same way as hdnLastPurchaseData: a page-level hidden field whose Value round-trips
    ''' with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnGRNapproved() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        Me.hdnGRNapproved = ctrl
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnGRNapproved"

        Return ctrl
    End Function

    ''' <summary>
    ''' Built the same way as hdnLastPurchaseData: a page-level hidden field whose Value round-trips
    ''' with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnStockApprovalParam() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        Me.hdnStockApprovalParam = ctrl
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnStockApprovalParam"

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the Close button in the footer. type button means a click does not submit the form,
    ''' so its action has to come from client script. The spaces around the caption are kept in the
    ''' rendered value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCloseButton() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton

        ctrl = New System.Web.UI.HtmlControls.HtmlInputButton

        Me.CloseButton = ctrl
        ctrl.Name = "BTNclose"
        ctrl.Attributes("type") = "button"
        ctrl.Attributes("class") = "NewButton"
        ctrl.ID = "CloseButton"
        ctrl.Value = " Close[Alt+O] "
        ctrl.Attributes("style") = "padding: 5px; height: 30px;  margin-top: 3px; float: right;"

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the barcode print button. Like the other input buttons it does not submit on its own,
    ''' and unlike Print and Delete it has no access key.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnBarPrint() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton

        ctrl = New System.Web.UI.HtmlControls.HtmlInputButton

        Me.btnBarPrint = ctrl
        ctrl.Name = "btnBarPrint"
        ctrl.Attributes("type") = "button"
        ctrl.Attributes("class") = "NewButton"
        ctrl.ID = "btnBarPrint"
        ctrl.Value = "Print Barcode"
        ctrl.Attributes("style") = "padding: 5px; height: 30px;  margin-top: 3px; float: right;"

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the Print button. accesskey P backs the Alt+P shown in the caption, in browsers that
    ''' use Alt for access keys.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnPrint() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton

        ctrl = New System.Web.UI.HtmlControls.HtmlInputButton

        Me.btnPrint = ctrl
        ctrl.Name = "btnPrint"
        ctrl.Attributes("type") = "button"
        ctrl.Attributes("class") = "NewButton"
        ctrl.ID = "btnPrint"
        ctrl.Value = "Print [Alt+P]"
        ctrl.Attributes("style") = "padding: 5px;height: 30px; margin-top: 3px; float: right;"
        ctrl.Attributes("accesskey") = "P"

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the Delete button. accesskey L backs the Alt+L in its caption, in browsers that use
    ''' Alt for access keys.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnDelete() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton

        ctrl = New System.Web.UI.HtmlControls.HtmlInputButton

        Me.btnDelete = ctrl
        ctrl.Name = "btnDelete"
        ctrl.Attributes("type") = "button"
        ctrl.Attributes("class") = "NewButton"
        ctrl.ID = "btnDelete"
        ctrl.Value = " Delete [Alt+L] "
        ctrl.Attributes("style") = "padding: 5px; height: 30px;margin-top: 3px; float: right;"
        ctrl.Attributes("accesskey") = "L"

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds Save as an HtmlButton, which renders a button element whose caption is its child
    ''' content rather than a Value. Unlike the input buttons above, no type of button is set here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlBTNSave() As System.Web.UI.HtmlControls.HtmlButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlButton

        ctrl = New System.Web.UI.HtmlControls.HtmlButton

        Me.BTNSave = ctrl
        ctrl.Attributes("class") = "NewButton"
        ctrl.ID = "BTNSave"
        ctrl.Attributes("style") = "padding: 5px; height: 30px;margin-top: 3px; float: right;margin-right: 0.5em;"

        Dim __parser As System.Web.UI.IParserAccessor = CType(ctrl, System.Web.UI.IParserAccessor)

        ' The caption is added as a child literal, because a button element shows its inner
        ' content rather than a value attribute.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(" Save [Alt+S] "))

        Return ctrl
    End Function
End Class
End Namespace
