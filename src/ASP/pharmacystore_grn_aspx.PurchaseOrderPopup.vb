Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Builds the server control tree for a popup div, divPurchaseOrder, which starts hidden and
    ''' lists data rows in a Repeater table. Each row has a selection checkbox, and the popup has
    ''' Select and Refresh buttons. The file also builds a second row layout: a header with a
    ''' select-all checkbox and numbered item rows. Each __BuildControl__ function creates one
    ''' control, sets its ID and attributes, and attaches a DataBinding handler where the control
    ''' shows data. The template builders add these controls and literal HTML fragments to a parent
    ''' in render order. On DataBind, each handler reads the current row's columns through Eval into
    ''' hidden input values or literal text, so the hidden inputs post the row's values back
    ''' alongside what the user sees.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control586() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidPONUM"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control586
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Eval reads from the data item of the RepeaterItem being bound, so each row's hidden field
    ''' gets that row's PO_NO. Convert.ToString turns DBNull into an empty string, so a missing
    ''' value leaves the field empty instead of failing.
    ''' </summary>
    Public Sub __DataBinding__control586(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("PO_NO"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidden field that stores the row's POC_SLNO. Because RepeaterItem is a naming
    ''' container, the same ID "hidPOSLNO" can repeat on every row, and FindControl on one item
    ''' returns only that row's field.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control587() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidPOSLNO"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control587
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Same pattern as the PO_NO handler, reading POC_SLNO from the row being bound. A DBNull value
    ''' becomes an empty string rather than an error.
    ''' </summary>
    Public Sub __DataBinding__control587(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("POC_SLNO"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control588() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' Holds the row's PO_APPR_USR value so it posts back with the row without being shown in
        ' the table.
        newControl.ID = "hidApprovalUser"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control588
        result = newControl
        Return result
    End Function

    Public Sub __DataBinding__control588(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("PO_APPR_USR"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the literal that closes the first cell, opens the 20% wide date cell and prints the
    ''' formatted date.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control589() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        ' The constructor takes two static strings and one data-bound slot, and rendering
        ' interleaves them. Static 0 (close cell, open next cell) comes first, then bound string 0
        ' (the date), then static 1 (indentation before the next control). Changing the counts
        ' without matching SetStaticString/SetDataBoundString calls would leave empty parts or
        ' fail on index.
        Dim newControl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        newControl.TemplateControl = Me
        newControl.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 20%;"">" & vbCrLf & "                                    ")
        newControl.SetStaticString(1, vbCrLf & "                                    ")
        AddHandler newControl.DataBinding, AddressOf __DataBind__control589
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Formats POD_DATE through GenFunction.GetDateString with the fixed pattern "dd/MM/yyyy", so
    ''' the shown date does not depend on the server culture. CDate needs a value convertible to a
    ''' date, so a DBNull POD_DATE makes this handler throw, and every bound row must carry a date.
    ''' </summary>
    Public Sub __DataBind__control589(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(New Global.GenFunction().GetDateString(CDate(Eval("POD_DATE")), "dd/MM/yyyy"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control590() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidPODDate"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control590
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Stores the raw POD_DATE through Convert.ToString with the current culture, not the fixed
    ''' pattern used for display. Under a culture whose default format differs, the hidden value and
    ''' the visible text can differ; code reading hidPODDate back must parse it with the same
    ''' culture.
    ''' </summary>
    Public Sub __DataBinding__control590(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("POD_DATE"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the literal that closes the date cell, opens the 58% wide name cell and prints
    ''' SUC_NAME as its single bound slot.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control591() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim newControl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        newControl.TemplateControl = Me
        newControl.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 58%;"">" & vbCrLf & "                                    ")
        newControl.SetStaticString(1, vbCrLf & "                                    ")
        AddHandler newControl.DataBinding, AddressOf __DataBind__control591
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' SUC_NAME is written into the literal as text; a DBNull name renders as an empty cell.
    ''' </summary>
    Public Sub __DataBind__control591(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Eval("SUC_NAME"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Keeps SU_CODE for the row. The code is never shown as text, so this hidden field is the only
    ''' place it appears in the row's markup.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control592() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidSUCODE"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control592
        result = newControl
        Return result
    End Function

    Public Sub __DataBinding__control592(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("SU_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control593() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidSUNAME"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control593
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Copies the same SUC_NAME shown in the visible cell into a hidden field, so the name is also
    ''' posted back with the row.
    ''' </summary>
    Public Sub __DataBinding__control593(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("SUC_NAME"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row selection checkbox. Its CSS class is not fixed here but is set during
    ''' data binding from the row's GST columns.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control594() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim newControl As HtmlInputCheckBox = New HtmlInputCheckBox()
        newControl.TemplateControl = Me
        newControl.ID = "chkpoSelect"
        CType(newControl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left; margin-top: 5px; margin-left: 5px;")
        CType(newControl, IAttributeAccessor).SetAttribute("type", "checkbox")
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control594
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' The class attribute comes from ConfirmGSTclasses("P", POC_IGSTBILL, POC_GSTSUPPLIER), so
    ''' rows with different values of those two columns can carry different classes. CStr needs a
    ''' non-null value, so a DBNull in either column makes binding throw.
    ''' </summary>
    Public Sub __DataBinding__control594(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputCheckBox = CType(sender, HtmlInputCheckBox)
        container = CType(target.BindingContainer, RepeaterItem)
        CType(target, IAttributeAccessor).SetAttribute("class", Convert.ToString(ConfirmGSTclasses("P", CStr(Eval("POC_IGSTBILL")), CStr(Eval("POC_GSTSUPPLIER"))), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control595() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidpoSelect"
        newControl.Value = "N"
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Stores POC_IGSTBILL, the same column that feeds the checkbox class, so the posted row
    ''' carries the value the class was derived from.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control596() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidPOIGST"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control596
        result = newControl
        Return result
    End Function

    Public Sub __DataBinding__control596(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("POC_IGSTBILL"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Stores POC_GSTSUPPLIER, the second input to the checkbox class, for the posted row.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control597() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidPORegisteredSupplier"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control597
        result = newControl
        Return result
    End Function

    Public Sub __DataBinding__control597(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("POC_GSTSUPPLIER"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template for rptPurchaseOrder; it runs once per data row with __ctrl being that
    ''' RepeaterItem. The order of AddParsedSubObject calls is the render order, and the literal
    ''' fragments close and open table cells between controls. Moving a control or literal therefore
    ''' moves it into another cell or breaks the row's tr/td nesting. Handlers attached in the
    ''' builders run when the item is data-bound.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control584(ByVal __ctrl As System.Web.UI.Control)
        Dim rowStartLiteral As DataBoundLiteralControl = __BuildControl__control585()
        Dim selectCheckBox As HtmlInputCheckBox
        Dim selectField, igstField, registeredSupplierField, poNumberField, poSerialField, approvalUserField As HtmlInputHidden
        Dim dateLiteral As DataBoundLiteralControl
        Dim poDateField As HtmlInputHidden
        Dim supplierLiteral As DataBoundLiteralControl
        Dim supplierCodeField, supplierNameField As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        ' The row-start literal from __BuildControl__control585 goes first, so the hidden fields
        ' that follow render inside the cells it opens.
        parser.AddParsedSubObject(rowStartLiteral)
        poNumberField = __BuildControl__control586()
        parser.AddParsedSubObject(poNumberField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        poSerialField = __BuildControl__control587()
        parser.AddParsedSubObject(poSerialField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        approvalUserField = __BuildControl__control588()
        parser.AddParsedSubObject(approvalUserField)
        ' The date literal closes the cell holding the three hidden fields above and opens the
        ' date cell; the hidden POD_DATE field then sits in that same cell.
        dateLiteral = __BuildControl__control589()
        parser.AddParsedSubObject(dateLiteral)
        poDateField = __BuildControl__control590()
        parser.AddParsedSubObject(poDateField)
        ' The name literal closes the date cell and opens the name cell, where the SU_CODE and
        ' SUC_NAME hidden fields follow.
        supplierLiteral = __BuildControl__control591()
        parser.AddParsedSubObject(supplierLiteral)
        supplierCodeField = __BuildControl__control592()
        parser.AddParsedSubObject(supplierCodeField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        supplierNameField = __BuildControl__control593()
        parser.AddParsedSubObject(supplierNameField)
        ' Closes the name cell and opens the narrow right-aligned cell holding the checkbox and
        ' its three hidden fields.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 1%; text-align: right; padding-right: 2px;"">" & vbCrLf & "                                    "))
        selectCheckBox = __BuildControl__control594()
        parser.AddParsedSubObject(selectCheckBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        selectField = __BuildControl__control595()
        parser.AddParsedSubObject(selectField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        igstField = __BuildControl__control596()
        parser.AddParsedSubObject(igstField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        registeredSupplierField = __BuildControl__control597()
        parser.AddParsedSubObject(registeredSupplierField)
        ' Closes the last cell and the row opened for this item.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Footer template: closes the tbody and table opened in the header template, so header and
    ''' footer must change together to keep the table well formed.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control598(ByVal __ctrl As System.Web.UI.Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </tbody> </table>" & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Assembles the Repeater from three templates: header (__BuildControl__control581), item
    ''' (control584) and footer (control598). Each template builder runs when the Repeater creates
    ''' that part, and the item builder runs once per data row.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlrptPurchaseOrder() As Repeater
        Dim result As Repeater
        Dim newControl As Repeater = New Repeater()
        ' Assigns the page field before the templates are set, so rptPurchaseOrder refers to this
        ' same instance for the rest of the page's code.
        rptPurchaseOrder = newControl
        newControl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control581))
        newControl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control584))
        newControl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control598))
        newControl.ID = "rptPurchaseOrder"
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Builds the "Select" button and stores it in BTNloadPurchaseOrder.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlBTNloadPurchaseOrder() As Button
        Dim result As Button
        Dim newControl As Button = New Button()
        BTNloadPurchaseOrder = newControl
        ' The skin is applied before the explicit ID, style, CssClass and Text are set, so those
        ' later values override any the theme skin supplies.
        newControl.ApplyStyleSheetSkin(Me)
        newControl.ID = "BTNloadPurchaseOrder"
        CType(newControl, IAttributeAccessor).SetAttribute("Style", "margin-top:1em; float: right; margin-right: 10px; width: 100px; margin-bottom: 10px;")
        newControl.CssClass = "NewButton"
        newControl.Text = "Select"
        result = newControl
        Return result
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlBTNRefreshPurchaseOrder() As Button
        Dim result As Button
        Dim newControl As Button = New Button()
        BTNRefreshPurchaseOrder = newControl
        newControl.ApplyStyleSheetSkin(Me)
        newControl.ID = "BTNRefreshPurchaseOrder"
        CType(newControl, IAttributeAccessor).SetAttribute("Style", "margin-top:1em;float: right; margin-right: 10px; width: 100px; margin-bottom: 10px;")
        newControl.CssClass = "NewButton"
        newControl.Text = "Refresh"
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Builds the popup container. Its inline style sets display: none and absolute positioning at
    ''' half width and height, so the popup stays invisible until its style is changed.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControldivPurchaseOrder() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim newControl As HtmlGenericControl = New HtmlGenericControl("div")
        divPurchaseOrder = newControl
        newControl.TemplateControl = Me
        newControl.ID = "divPurchaseOrder"
        CType(newControl, IAttributeAccessor).SetAttribute("class", "LGBorder loadpo")
        CType(newControl, IAttributeAccessor).SetAttribute("style", "position: absolute; width: 50%; overflow: hidden; height: 50%; left: 30%; display: none;")
        Dim closeButton As ImageButton
        Dim orderRepeater As Repeater
        Dim loadButton, refreshButton As Button
        Dim parser As IParserAccessor = newControl
        ' Inserts a block of static markup taken from the page's resources, ahead of the close
        ' button. That markup opens the containers that the literal after the close button closes.
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(259196, 275, True))
        closeButton = __BuildControlbtnClosePurchaseOrder()
        parser.AddParsedSubObject(closeButton)
        ' Closes the two div elements opened by the resource markup, so the Repeater renders below
        ' that header area and not inside it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
        ' The Repeater is added after the header markup and before both buttons, so the table
        ' renders between the close button and the Select/Refresh buttons.
        orderRepeater = __BuildControlrptPurchaseOrder()
        parser.AddParsedSubObject(orderRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        loadButton = __BuildControlBTNloadPurchaseOrder()
        parser.AddParsedSubObject(loadButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        refreshButton = __BuildControlBTNRefreshPurchaseOrder()
        parser.AddParsedSubObject(refreshButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Builds the borderless close image button and stores it in btnClosePOList.
    ''' ApplyStyleSheetSkin runs first, so the Style attribute and ImageUrl set afterward take
    ''' precedence over the skin.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnClosePOList() As ImageButton
        Dim result As ImageButton
        Dim newControl As ImageButton = New ImageButton()
        btnClosePOList = newControl
        newControl.ApplyStyleSheetSkin(Me)
        CType(newControl, IAttributeAccessor).SetAttribute("Style", "border:0;")
        newControl.ID = "btnClosePOList"
        newControl.ImageUrl = "../Img/whiteclose.png"
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Builds the header's select-all checkbox with the fixed class "chkAllPOitem". It has no
    ''' DataBinding handler, since the header is not tied to any row.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control600() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim newControl As HtmlInputCheckBox = New HtmlInputCheckBox()
        newControl.TemplateControl = Me
        newControl.ID = "chkAllPOitemSelect"
        CType(newControl, IAttributeAccessor).SetAttribute("class", "chkAllPOitem")
        CType(newControl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left; margin-top: 5px; margin-left: 5px;")
        CType(newControl, IAttributeAccessor).SetAttribute("type", "checkbox")
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field paired with the select-all checkbox; it always starts as "N" because nothing
    ''' binds it.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control601() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidAllPOitemSelect"
        newControl.Value = "N"
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Header template for the second row layout. It adds resource-based markup and then the
    ''' select-all checkbox and its hidden field, and finally closes the header cell, row and thead.
    ''' It leaves a tbody open, so the matching footer must close both the tbody and the table.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control599(ByVal __ctrl As System.Web.UI.Control)
        Dim selectAllCheckBox As HtmlInputCheckBox
        Dim selectAllField As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(CreateResourceBasedLiteralControl(259471, 1092, True))
        selectAllCheckBox = __BuildControl__control600()
        parser.AddParsedSubObject(selectAllCheckBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        selectAllField = __BuildControl__control601()
        parser.AddParsedSubObject(selectAllField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </th>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    </thead>" & vbCrLf & "                                    <tbody>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Builds the literal that starts a row in the second layout and fills its first two cells.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control603() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        ' Three static strings and two bound slots render as static 0, bound 0, static 1, bound 1,
        ' static 2. The first cell receives the row number, and the second cell receives PO_NO
        ' followed by the hidden fields added after this literal.
        Dim newControl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
        newControl.TemplateControl = Me
        newControl.SetStaticString(0, vbCrLf & "                                <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                    <td style=""width: 6%"">" & vbCrLf & "                                        ")
        newControl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 6%;"">" & vbCrLf & "                                        ")
        newControl.SetStaticString(2, vbCrLf & "                                        ")
        AddHandler newControl.DataBinding, AddressOf __DataBind__control603
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Uses container here, the RepeaterItem being bound, to number rows from 1.
    ''' </summary>
    Public Sub __DataBind__control603(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        ' ItemIndex is zero-based, so the first data row shows "1" and the fifth shows "5". Only
        ' data items are numbered; header and footer are not counted.
        target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' PO_NO is printed into the second cell; a DBNull value renders as an empty cell.
        target.SetDataBoundString(1, Convert.ToString(Eval("PO_NO"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Hidden copy of the row's PO_NO, under the ID hidPONO, used in the second layout.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control604() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidPONO"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control604
        result = newControl
        Return result
    End Function

    Public Sub __DataBinding__control604(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("PO_NO"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden copy of the row's POC_SLNO, under the ID hidPOCSLNO, for the second layout.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control605() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidPOCSLNO"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control605
        result = newControl
        Return result
    End Function

    Public Sub __DataBinding__control605(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("POC_SLNO"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the literal that closes the PO_NO cell, opens the 15% wide cell and prints NEWDT
    ''' there.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control606() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim newControl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        newControl.TemplateControl = Me
        newControl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 15%;"">" & vbCrLf & "                                        ")
        newControl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler newControl.DataBinding, AddressOf __DataBind__control606
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' NEWDT is shown through Convert.ToString with the current culture and no fixed pattern. Its
    ''' text therefore depends on the value's type and the server culture, unlike the dd/MM/yyyy
    ''' date in the first list.
    ''' </summary>
    Public Sub __DataBind__control606(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Eval("NEWDT"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Hidden field in the second layout that carries NEWDT.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control607() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim newControl As HtmlInputHidden = New HtmlInputHidden()
        newControl.TemplateControl = Me
        CType(newControl, IAttributeAccessor).SetAttribute("type", "hidden")
        newControl.ID = "hidPODDATE"
        AddHandler newControl.DataBinding, AddressOf __DataBinding__control607
        result = newControl
        Return result
    End Function

    ''' <summary>
    ''' Stores NEWDT with the same conversion as the displayed text, so here the hidden value and
    ''' the visible cell always match for a row.
    ''' </summary>
    Public Sub __DataBinding__control607(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Eval("NEWDT"), CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
