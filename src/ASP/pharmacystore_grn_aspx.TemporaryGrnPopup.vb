Option Strict On
Option Explicit On

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Creates the BTNresetTax button and stores it in the page field before returning it.
    ''' Code-behind can then use the field directly, and the returned control is added to the tree
    ''' by whichever parent builds it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBTNresetTax() As Global.System.Web.UI.WebControls.Button
        Dim __ctrl As Global.System.Web.UI.WebControls.Button
        __ctrl = New Global.System.Web.UI.WebControls.Button()
        ' The field is assigned first, so it already points at this instance while the remaining
        ' properties are set.
        Me.BTNresetTax = __ctrl
        __ctrl.TemplateControl = Me
        ' The stylesheet skin is applied before ID, style and Text are set. Any property set after
        ' this line overrides the skin's value for that property.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BTNresetTax"
        ' Inline display:none keeps the button in the rendered form but hides it. With Text set to
        ' an empty string it has no caption either.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        __ctrl.Text = ""
        Return __ctrl
    End Function

    ''' <summary>
    ''' Creates the hidQuantityRound hidden input and exposes it through the page field. It gets no
    ''' Value here, so it renders empty unless code or posted form data sets one.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidQuantityRound() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidQuantityRound = __ctrl
        __ctrl.TemplateControl = Me
        ' HtmlInputHidden already carries a type attribute of hidden. Setting it here overwrites
        ' that entry with the same value, so the output still has a single type attribute.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidQuantityRound"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The close image for the temporary GRN panel. An ImageButton submits the form with the click
    ''' coordinates, so a click on it causes a post back.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnCloseTemporaryGRN() As Global.System.Web.UI.WebControls.ImageButton
        Dim __ctrl As Global.System.Web.UI.WebControls.ImageButton
        __ctrl = New Global.System.Web.UI.WebControls.ImageButton()
        Me.btnCloseTemporaryGRN = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "border: none;")
        __ctrl.ID = "btnCloseTemporaryGRN"
        ' The relative path climbs one folder from the page's own directory. Moving the page to
        ' another folder depth changes which file this points at.
        __ctrl.ImageUrl = "../Img/whiteclose.png"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The select-all checkbox in the temporary GRN header. It is built inside the header template,
    ''' so no page field holds it and it must be found through FindControl on the header item. Its
    ''' fixed class chkAllTmpGRN differs from the per-row checkboxes, whose class is only set at
    ''' bind time.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control565() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "chkAllGrnSelect"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "chkAllTmpGRN")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left; margin-top: 5px; margin-left: 5px;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        Return __ctrl
    End Function

    ''' <summary>
    ''' A hidden flag paired with the select-all checkbox. Its value starts as "N" each time the
    ''' header is instantiated.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control566() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidAllGrnSelect"
        __ctrl.Value = "N"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the header template of rptTemporaryGRN. The repeater passes in the header
    ''' RepeaterItem as __ctrl, and children are added in the order they render.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control564(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim allSelectCheck As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim allSelectHidden As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        ' Emits the opening markup of the header from a block of the page's embedded string
        ' resource, picked by offset and length. Changing either number selects different text and
        ' can break the table markup that the later literals close.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(257118, 923, True))
        allSelectCheck = Me.__BuildControl__control565()
        __parser.AddParsedSubObject(allSelectCheck)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        allSelectHidden = Me.__BuildControl__control566()
        __parser.AddParsedSubObject(allSelectHidden)
        ' These tags close the header cell, row and thead and then open tbody. The table is only
        ' balanced if the item rows and the footer, which closes tbody and table, render after it.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                            </th>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    </thead>" & vbCrLf & "                                    <tbody>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' The literal that opens each temporary GRN row. DataBoundLiteralControl(3, 2) holds three
    ''' static strings and two bound strings and renders them interleaved as static0, bound0,
    ''' static1, bound1, static2. The row number fills the first cell and the GR_NO text starts the
    ''' second, maroon cell.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control568() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(3, 2)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                    <td style=""width: 6%;text-align:right;padding-right:1em;"">" & vbCrLf & "                                        ")
        __ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 15%;color: maroon;"">" & vbCrLf & "                                        ")
        __ctrl.SetStaticString(2, vbCrLf & "                                        ")
        ' Values are filled in on DataBinding, so they come from the row's data item when the
        ' repeater binds, not at build time.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control568
        Return __ctrl
    End Function

    ''' <summary>
    ''' This handler only works while a repeater item is being bound. The cast needs
    ''' BindingContainer to be a RepeaterItem, and Eval needs a current data item.
    ''' </summary>
    Public Sub __DataBind__control568(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' ItemIndex is zero-based, so the shown number is one higher. For example, the third row
        ' has ItemIndex 2 and displays 3.
        target.SetDataBoundString(0, Global.System.Convert.ToString(Container.ItemIndex + 1, Global.System.Globalization.CultureInfo.CurrentCulture))
        ' Eval is called on the page, yet it resolves per row, because binding the repeater item
        ' makes that row's data item the current one for the page.
        target.SetDataBoundString(1, Global.System.Convert.ToString(Me.Eval("GR_NO"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' A per-row hidden copy of GR_NO, so the number can be read from the row's controls on post
    ''' back. Repeating the ID hidGRNNUM in every row works because each RepeaterItem is a naming
    ''' container, which gives every instance its own UniqueID and form name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control569() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidGRNNUM"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control569
        Return __ctrl
    End Function

    Public Sub __DataBinding__control569(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString turns a DBNull field into an empty string. A null GR_NO therefore
        ' yields an empty hidden value rather than an exception.
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Me.Eval("GR_NO"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' A per-row hidden input holding GRC_SLNO. It sits next to hidGRNNUM in the same cell, so a
    ''' posted row carries both values.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control570() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidGRNSLNO"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control570
        Return __ctrl
    End Function

    Public Sub __DataBinding__control570(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' As with GR_NO, a null GRC_SLNO becomes an empty string here.
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Me.Eval("GRC_SLNO"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Closes the GR_NO cell and opens the date cell. With two static strings and one bound string,
    ''' it renders static0, the formatted date, then static1.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control571() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 20%;"">" & vbCrLf & "                                        ")
        __ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control571
        Return __ctrl
    End Function

    Public Sub __DataBind__control571(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' CDate needs GRD_DATE to convert to a date. A DBNull or non-date value throws during
        ' binding and stops the repeater's bind. The converted date goes to
        ' GenFunction.GetDateString with the pattern dd/MM/yyyy, and that result is the text shown
        ' in the cell.
        target.SetDataBoundString(0, Global.System.Convert.ToString(New Global.GenFunction().GetDateString(CDate(Me.Eval("GRD_DATE")), "dd/MM/yyyy"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' A hidden copy of the row's GRD_DATE, placed right after the displayed date inside the same
    ''' cell.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control572() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidGRDDate"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control572
        Return __ctrl
    End Function

    Public Sub __DataBinding__control572(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' The raw value is converted with the server's current culture. Its text therefore follows
        ' that culture's date and time format rather than the dd/MM/yyyy shown in the cell, so
        ' code reading it back must parse it with the same culture.
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Me.Eval("GRD_DATE"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Closes the date cell and opens the wide supplier cell. It renders the supplier name between
    ''' its two static strings.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control573() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 58%;"">" & vbCrLf & "                                        ")
        __ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control573
        Return __ctrl
    End Function

    Public Sub __DataBind__control573(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' SUC_NAME is written into the cell as display text. A null name gives an empty cell.
        target.SetDataBoundString(0, Global.System.Convert.ToString(Me.Eval("SUC_NAME"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' A hidden input holding the row's SU_CODE, which is not displayed anywhere in the row.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control574() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSUCODE"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control574
        Return __ctrl
    End Function

    Public Sub __DataBinding__control574(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Me.Eval("SU_CODE"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' A hidden copy of SUC_NAME. It lets the supplier name be posted with the form, since the
    ''' displayed literal text is not.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control575() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidSUNAME"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control575
        Return __ctrl
    End Function

    Public Sub __DataBinding__control575(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Me.Eval("SUC_NAME"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' The per-row selection checkbox. Unlike the header checkbox it has no fixed class, because
    ''' its class is computed from the row's data when the item binds.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control576() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "chkGrnSelect"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left; margin-top: 5px; margin-left: 5px;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control576
        Return __ctrl
    End Function

    Public Sub __DataBinding__control576(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputCheckBox)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' ConfirmGSTclasses receives "T" together with the row's GRC_IGSTBILL and GRC_GSTSUPPLIER
        ' values, and its result becomes the checkbox's class attribute. CStr throws on a DBNull
        ' field, so both fields must be non-null in every bound row. The same two values are also
        ' kept raw in hidTempGrnIGST and hidTempGrnRegisteredSupplier below.
        CType(dataBindingExpressionBuilderTarget, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", Global.System.Convert.ToString(ConfirmGSTclasses("T", CStr(Me.Eval("GRC_IGSTBILL")), CStr(Me.Eval("GRC_GSTSUPPLIER"))), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' A per-row hidden flag next to the checkbox. It has no binding and starts as "N" in every
    ''' row.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control577() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidGrnSelect"
        __ctrl.Value = "N"
        Return __ctrl
    End Function

    ''' <summary>
    ''' A hidden input holding the row's GRC_IGSTBILL, the first of the two values that also feed
    ''' the checkbox's class.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control578() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidTempGrnIGST"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control578
        Return __ctrl
    End Function

    Public Sub __DataBinding__control578(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString gives an empty string for DBNull here, unlike the CStr call in the
        ' checkbox's binding.
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Me.Eval("GRC_IGSTBILL"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' A hidden input holding the row's GRC_GSTSUPPLIER, the second value that also feeds the
    ''' checkbox's class.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control579() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidTempGrnRegisteredSupplier"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control579
        Return __ctrl
    End Function

    Public Sub __DataBinding__control579(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim dataBindingExpressionBuilderTarget As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Global.System.Convert.ToString(Me.Eval("GRC_GSTSUPPLIER"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the item template. The repeater calls it once per data row with a new RepeaterItem,
    ''' so every row gets a fresh set of controls with its own DataBinding handlers. The add order
    ''' is the render order and interleaves with the tags inside the literals. Reordering moves
    ''' hidden inputs into other cells or breaks the tr and td nesting.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control567(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim rowLiteral As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control568()
        Dim grnSelect, tempGrnIgst, tempGrnSupplier, grnNumber, grnSerial As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim dateLiteral As Global.System.Web.UI.DataBoundLiteralControl
        Dim grnDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim supplierLiteral As Global.System.Web.UI.DataBoundLiteralControl
        Dim supplierCode, supplierName As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim grnSelectCheck As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        ' The row literal opens the tr and the first two cells. The GR_NO and serial hidden inputs
        ' that follow sit inside the second cell until dateLiteral closes it.
        __parser.AddParsedSubObject(rowLiteral)
        grnNumber = Me.__BuildControl__control569()
        __parser.AddParsedSubObject(grnNumber)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        grnSerial = Me.__BuildControl__control570()
        __parser.AddParsedSubObject(grnSerial)
        ' Each of these literals begins by closing the previous cell. The hidden input added after
        ' each one therefore lands in the cell that literal opens.
        dateLiteral = Me.__BuildControl__control571()
        __parser.AddParsedSubObject(dateLiteral)
        grnDate = Me.__BuildControl__control572()
        __parser.AddParsedSubObject(grnDate)
        supplierLiteral = Me.__BuildControl__control573()
        __parser.AddParsedSubObject(supplierLiteral)
        supplierCode = Me.__BuildControl__control574()
        __parser.AddParsedSubObject(supplierCode)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        supplierName = Me.__BuildControl__control575()
        __parser.AddParsedSubObject(supplierName)
        ' Closes the supplier cell and opens the narrow last cell. That cell holds the checkbox,
        ' the selection flag and the two GST hidden inputs.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 1%; text-align: right; padding-right: 2px;"">" & vbCrLf & "                                   " & vbCrLf & "                                        "))
        grnSelectCheck = Me.__BuildControl__control576()
        __parser.AddParsedSubObject(grnSelectCheck)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        grnSelect = Me.__BuildControl__control577()
        __parser.AddParsedSubObject(grnSelect)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        tempGrnIgst = Me.__BuildControl__control578()
        __parser.AddParsedSubObject(tempGrnIgst)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        tempGrnSupplier = Me.__BuildControl__control579()
        __parser.AddParsedSubObject(tempGrnSupplier)
        ' Closes the last cell and the row, so each data item renders exactly one tr.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Builds the footer template. It closes the tbody and table whose opening markup the header
    ''' emits.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control580(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Creates the temporary GRN repeater. Each build method is wrapped in a
    ''' CompiledTemplateBuilder, and the repeater calls it through InstantiateIn with the item
    ''' container it creates: once for the header and footer, and once per data row for the item
    ''' template.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrptTemporaryGRN() As Global.System.Web.UI.WebControls.Repeater
        Dim __ctrl As Global.System.Web.UI.WebControls.Repeater
        __ctrl = New Global.System.Web.UI.WebControls.Repeater()
        ' The page field is set before the templates, so code-behind can bind rptTemporaryGRN
        ' through the field.
        Me.rptTemporaryGRN = __ctrl
        __ctrl.HeaderTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control564))
        __ctrl.ItemTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control567))
        __ctrl.FooterTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control580))
        __ctrl.ID = "rptTemporaryGRN"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The Select button of the temporary GRN panel, exposed through the BTNloadTemporaryGRN field.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBTNloadTemporaryGRN() As Global.System.Web.UI.WebControls.Button
        Dim __ctrl As Global.System.Web.UI.WebControls.Button
        __ctrl = New Global.System.Web.UI.WebControls.Button()
        Me.BTNloadTemporaryGRN = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BTNloadTemporaryGRN"
        ' Both this button and Refresh float right with the same margins. Select is added first,
        ' so it sits at the far right and Refresh lands to its left.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px; width: 100px; margin-bottom: 10px;")
        __ctrl.CssClass = "NewButton"
        __ctrl.Text = "Select"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The Refresh button of the temporary GRN panel. It shares the NewButton class and sizing with
    ''' Select.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBTNRefreshTemporaryGRN() As Global.System.Web.UI.WebControls.Button
        Dim __ctrl As Global.System.Web.UI.WebControls.Button
        __ctrl = New Global.System.Web.UI.WebControls.Button()
        Me.BTNRefreshTemporaryGRN = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BTNRefreshTemporaryGRN"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px; width: 100px; margin-bottom: 10px;")
        __ctrl.CssClass = "NewButton"
        __ctrl.Text = "Refresh"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the temporary GRN panel: a div holding the header markup, the close image, the
    ''' repeater and the Select and Refresh buttons, in that render order.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivTemporaryGRN() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.divTemporaryGRN = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "divTemporaryGRN"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "LGBorder")
        ' The inline display:none makes the panel render hidden. Nothing in this method makes it
        ' visible.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 50%; overflow: hidden; position: absolute; top: 30%; margin-left: 30%;display:none;height:46%;padding:1em; ")
        Dim closeButton As Global.System.Web.UI.WebControls.ImageButton
        Dim temporaryGrnRepeater As Global.System.Web.UI.WebControls.Repeater
        Dim loadButton, refreshButton As Global.System.Web.UI.WebControls.Button
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        ' The panel's opening markup comes from a resource block picked by offset and length, like
        ' the repeater header's.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(258041, 276, True))
        closeButton = Me.__BuildControlbtnCloseTemporaryGRN()
        __parser.AddParsedSubObject(closeButton)
        ' These two closing div tags pair with div markup opened in the resource literal above.
        ' The close image therefore sits inside that markup, and the repeater follows it at panel
        ' level.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                         </div>" & vbCrLf & vbCrLf & "                        "))
        temporaryGrnRepeater = Me.__BuildControlrptTemporaryGRN()
        __parser.AddParsedSubObject(temporaryGrnRepeater)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                        "))
        loadButton = Me.__BuildControlBTNloadTemporaryGRN()
        __parser.AddParsedSubObject(loadButton)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                        "))
        refreshButton = Me.__BuildControlBTNRefreshTemporaryGRN()
        __parser.AddParsedSubObject(refreshButton)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' The close image for the purchase order panel. It uses the same image and border-less style
    ''' as the temporary GRN close image.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnClosePurchaseOrder() As Global.System.Web.UI.WebControls.ImageButton
        Dim __ctrl As Global.System.Web.UI.WebControls.ImageButton
        __ctrl = New Global.System.Web.UI.WebControls.ImageButton()
        Me.btnClosePurchaseOrder = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "border: none;")
        __ctrl.ID = "btnClosePurchaseOrder"
        __ctrl.ImageUrl = "../Img/whiteclose.png"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The select-all checkbox of the purchase order header. Its class chkAllPO keeps it separate
    ''' from the temporary GRN header's chkAllTmpGRN.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control582() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "chkAllpoSelect"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "chkAllPO")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left; margin-top: 5px; margin-left: 5px;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        Return __ctrl
    End Function

    ''' <summary>
    ''' A hidden flag paired with the purchase order select-all checkbox. It starts as "N" whenever
    ''' the header is instantiated.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control583() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidAllpoSelect"
        __ctrl.Value = "N"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the purchase order header template the same way as the temporary GRN header, but with
    ''' its own resource block. Its last literal closes the header row and thead and opens tbody.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control581(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim allPoCheck As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim allPoHidden As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(258317, 879, True))
        allPoCheck = Me.__BuildControl__control582()
        __parser.AddParsedSubObject(allPoCheck)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                            "))
        allPoHidden = Me.__BuildControl__control583()
        __parser.AddParsedSubObject(allPoHidden)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                        </th>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                </thead>" & vbCrLf & "                                <tbody>" & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' The literal that opens each purchase order row. It uses the same three-static, two-bound
    ''' layout as the GRN row literal, so it renders static0, row number, static1, PO_NO, static2.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control585() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(3, 2)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                            <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                <td style=""width: 6%;text-align:right;padding-right:1em;"">" & vbCrLf & "                                    ")
        __ctrl.SetStaticString(1, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 15%; color: maroon;"">" & vbCrLf & "                                    ")
        __ctrl.SetStaticString(2, vbCrLf & "                                    ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control585
        Return __ctrl
    End Function

    Public Sub __DataBind__control585(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.WebControls.RepeaterItem)
        ' The zero-based ItemIndex is shifted by one, so the first purchase order row shows 1.
        target.SetDataBoundString(0, Global.System.Convert.ToString(Container.ItemIndex + 1, Global.System.Globalization.CultureInfo.CurrentCulture))
        ' PO_NO comes from the data item of the row being bound. A DBNull value becomes an empty
        ' string instead of raising an error.
        target.SetDataBoundString(1, Global.System.Convert.ToString(Me.Eval("PO_NO"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

End Class
End Namespace
