Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN


    ''' <summary>
    ''' Builds the footer's "Convert as Issue" button and stores it in the page field BTNConvert so
    ''' page code can reach it. The type attribute "button" means a click runs only client script
    ''' and never submits the form by itself. It renders disabled until server code sets Disabled
    ''' back to False.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNConvert() As HtmlInputButton
        Dim result As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        BTNConvert = ctrl
        ctrl.Name = "BTNConvert"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.ID = "BTNConvert"
        ctrl.Value = "Convert as Issue"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 5px; height: 30px;margin-top: 3px; float: right;")
        ' The disabled attribute is written into the markup, so the button stays inert in the
        ' browser until a later request renders it enabled.
        ctrl.Disabled = True
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the red label shown in the footer and stores it in lblCancel. Its only child is
    ''' whitespace, so it shows nothing until its content is replaced from code or client script.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllblCancel() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblCancel = ctrl
        ctrl.ID = "lblCancel"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 30%; color: red; font-size: larger;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the supplier terms button and stores it in btnTc. Like BTNConvert, it is a
    ''' non-submitting button that starts disabled.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnTc() As HtmlInputButton
        Dim result As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnTc = ctrl
        ctrl.Name = "btnTc"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "SubButton")
        ctrl.ID = "btnTc"
        ctrl.Value = " Supplier T&C "
        ctrl.Disabled = True
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("tooltip", "View Supplier Terms & conditions")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the hold image button and stores it in IMGhold. Unlike the plain input buttons in
    ''' this footer, an ImageButton submits the form when clicked. The Alt+H in the tooltip is only
    ''' text; no key handling is set up here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlIMGhold() As ImageButton
        Dim result As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        IMGhold = ctrl
        ' The theme skin is applied before the explicit properties below, so the explicit ToolTip,
        ' ID and ImageUrl win over any skin values.
        ctrl.ApplyStyleSheetSkin(Me)
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "float: left; border: none; width: 21px !important; margin-top: 0px; margin-left: 5px;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton holdbtn")
        ctrl.ToolTip = "Hold GRN [Alt+H]"
        ctrl.ID = "IMGhold"
        ctrl.ImageUrl = "Img/L1.png"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the fixed bottom toolbar and stores it in divFooterTools. Each child builder also
    ''' assigns its own page field, so the toolbar and the page fields point to the same instances.
    ''' Children are added in render order: the hidden fields first, then the close, print and
    ''' delete buttons, save, convert, the red label, the terms button, and finally the hold image.
    ''' The whitespace literals between them only keep the markup's layout.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivFooterTools() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divFooterTools = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divFooterTools"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "color:Black; position: fixed;bottom:0px;background-color: rgb(240, 240, 240);width: 100%;text-align: right;padding: 5px;box-sizing: border-box;")
        Dim ctlLastPurchaseData As HtmlInputHidden
        Dim ctlSave As HtmlButton
        Dim ctlConvert As HtmlInputButton
        Dim ctlCancel As HtmlGenericControl
        Dim ctlTc As HtmlInputButton
        Dim ctlHold As ImageButton
        Dim ctlPucSlNo, ctlHeldPucSlNo, ctlGRNapproved, ctlStockApprovalParam As HtmlInputHidden
        Dim ctlCloseButton, ctlBarPrint, ctlPrint, ctlDelete As HtmlInputButton
        ' Adding a child through IParserAccessor appends it to the div's Controls collection, so
        ' the call order below is the order in which the children render.
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ' The hidden fields come before any button, so they are present in the form whichever
        ' button the user clicks.
        ctlLastPurchaseData = __BuildControlhdnLastPurchaseData()
        parser.AddParsedSubObject(ctlLastPurchaseData)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlPucSlNo = __BuildControlhdnPucSlNo()
        parser.AddParsedSubObject(ctlPucSlNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlHeldPucSlNo = __BuildControlhdnHeldPucSlNo()
        parser.AddParsedSubObject(ctlHeldPucSlNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlGRNapproved = __BuildControlhdnGRNapproved()
        parser.AddParsedSubObject(ctlGRNapproved)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlStockApprovalParam = __BuildControlhdnStockApprovalParam()
        parser.AddParsedSubObject(ctlStockApprovalParam)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlCloseButton = __BuildControlCloseButton()
        parser.AddParsedSubObject(ctlCloseButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           "))
        ctlBarPrint = __BuildControlbtnBarPrint()
        parser.AddParsedSubObject(ctlBarPrint)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlPrint = __BuildControlbtnPrint()
        parser.AddParsedSubObject(ctlPrint)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       " & vbCrLf & "                    "))
        ctlDelete = __BuildControlbtnDelete()
        parser.AddParsedSubObject(ctlDelete)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                            "))
        ctlSave = __BuildControlBTNSave()
        parser.AddParsedSubObject(ctlSave)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlConvert = __BuildControlBTNConvert()
        parser.AddParsedSubObject(ctlConvert)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlCancel = __BuildControllblCancel()
        parser.AddParsedSubObject(ctlCancel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlTc = __BuildControlbtnTc()
        parser.AddParsedSubObject(ctlTc)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   "))
        ctlHold = __BuildControlIMGhold()
        parser.AddParsedSubObject(ctlHold)
        ' Closes the toolbar with a block of static markup that the page keeps in its resources
        ' instead of building it from separate literal strings.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(241476, 1386, True))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the close image of the batch popup and stores it in btnBatchClose. Its image path
    ''' starts with "../", while the hold button uses "Img/", so the two images are resolved from
    ''' different folders.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnBatchClose() As ImageButton
        Dim result As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        btnBatchClose = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "border: none !important;")
        ctrl.ID = "btnBatchClose"
        ctrl.ImageUrl = "../Img/whiteclose.png"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a hidden input with no initial value and stores it in txtOrginalAmount. It gets a
    ''' value only from later code or client script.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtOrginalAmount() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        txtOrginalAmount = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtOrginalAmount"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds an empty table cell and stores it in TdItemInformation, so its content can be filled
    ''' from code.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlTdItemInformation() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        TdItemInformation = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "TdItemInformation"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds another empty table cell and stores it in TdLastPurchaseDetails, following the same
    ''' pattern as TdItemInformation.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlTdLastPurchaseDetails() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        TdLastPurchaseDetails = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "TdLastPurchaseDetails"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the hidden field hdnPOPUPMode with an explicit empty value, so a value attribute is
    ''' always rendered even before anything sets it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPOPUPMode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnPOPUPMode = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnPOPUPMode"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the hidden field hdnslnoforOC, starting empty like hdnPOPUPMode.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnslnoforOC() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnslnoforOC = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnslnoforOC"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the hidden field hidFrom without an initial value.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidFrom() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidFrom = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFrom"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a CGST header label. It is not stored in any page field, so code can reach it only by
    ''' searching its container for the ID "lblCGST".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control306() As Label
        Dim result As Label
        Dim ctrl As Label = New Label()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblCGST"
        ctrl.Text = "CGST"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the SGST header cell. The "sgst" class lets client script or CSS target the whole
    ''' column. Like lblCGST, it is not kept in a field.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control307() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("th")
        ctrl.TemplateControl = Me
        ctrl.ID = "thSGSTRate"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "sgst")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 4%; text-align: right;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("SGST" & vbCrLf & "                                                    "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the container it is given instead of returning a new control. It adds static header
    ''' markup, the CGST label, the SGST header cell and more static markup, in that order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control305(ByVal __ctrl As Control)
        Dim cgstLabel As Label
        Dim sgstCell As HtmlTableCell
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(242862, 2248, True))
        cgstLabel = __BuildControl__control306()
        parser.AddParsedSubObject(cgstLabel)
        ' This literal closes the th element that holds lblCGST. That means the resource markup
        ' added before the label must open that th, so the two pieces have to change together.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    </th>" & vbCrLf & "                                                    "))
        sgstCell = __BuildControl__control307()
        parser.AddParsedSubObject(sgstCell)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(245110, 1318, True))
    End Sub

    ''' <summary>
    ''' Builds the start of each data row. It has two static strings and one data-bound slot, and it
    ''' renders as static string 0, then the bound value, then static string 1. The bound value is
    ''' the row number, so it appears inside the first td of the row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control309() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                        <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                            <td style=""width: 2%;"">" & vbCrLf & "                                                " & vbCrLf & "                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                ")
        ' The slot gets its text only when DataBinding fires, so the row number is set during the
        ' repeater's DataBind.
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control309
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the row-number slot. The container is cast to RepeaterItem, so this throws
    ''' InvalidCastException if the control is ever placed outside a repeater item. ItemIndex starts
    ''' at zero and is shifted by one. For example, the third row has ItemIndex 2 and shows "3".
    ''' </summary>
    Public Sub __DataBind__control309(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        ' The number is formatted with the current culture, which does not change small integers
        ' like these.
        target.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control310() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSlno"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control310
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Gives hidSlno the same one-based index that the row displays. For example, the first row
    ''' gets "1", so client code can match the hidden value to the visible number.
    ''' </summary>
    Public Sub __DataBinding__control310(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control311() As CheckBox
        Dim result As CheckBox
        Dim ctrl As CheckBox = New CheckBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "chkofferitem"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onclick", "ItemWiseOfferItem(this)")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control311
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Me.Eval reads from the data item that is currently being bound, which is this row's item
    ''' during repeater binding. CBool throws if offeritem is DBNull or cannot be converted to a
    ''' Boolean, so the source must always supply a value.
    ''' </summary>
    Public Sub __DataBinding__control311(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As CheckBox = DirectCast(sender, CheckBox)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Checked = CBool(Me.Eval("offeritem"))
    End Sub

    ''' <summary>
    ''' Builds the batch number text box. It selects its text on focus, runs AssignThisitemwise when
    ''' it loses focus, and accepts at most 15 characters.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control312() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onblur", "AssignThisitemwise(this);")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 85%;")
        ctrl.ID = "txtbatch"
        ctrl.MaxLength = 15
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control312
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Sets four things from the row data: the CSS class, the value, a data-type attribute and the
    ''' disabled state.
    ''' </summary>
    Public Sub __DataBinding__control312(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputText = DirectCast(sender, HtmlInputText)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        ' A row with BatchRequired equal to "Y" gets the extra "Mandatory" class. Any other value,
        ' including null, gets the plain class.
        DirectCast(target, IAttributeAccessor).SetAttribute("class", Convert.ToString(If(Me.Eval("BatchRequired") = "Y", "input_allocate4 Mandatory", "input_allocate4 "), CultureInfo.CurrentCulture))
        target.Value = Convert.ToString(Me.Eval("BatchNo"), CultureInfo.CurrentCulture)
        ' The data-type attribute exposes PdcType to client script, so scripts can branch on it
        ' without a separate lookup.
        DirectCast(target, IAttributeAccessor).SetAttribute("data-type", Convert.ToString(Me.Eval("PdcType"), CultureInfo.CurrentCulture))
        ' A row whose PdcType is "G" renders the batch box disabled. Browsers do not submit
        ' disabled inputs, so for those rows the batch value is not posted from this box;
        ' hidBatchNo carries the same BatchNo value.
        target.Disabled = If(Me.Eval("PdcType") = "G", True, False)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control313() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBatchNo"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control313
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies BatchNo into hidBatchNo. Convert.ToString turns both null and DBNull into an empty
    ''' string, so a missing batch posts as an empty value rather than raising an error.
    ''' </summary>
    Public Sub __DataBinding__control313(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("BatchNo"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control314() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItcSlno"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control314
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies ItcSlno into hidItcSlno. A missing value becomes an empty string, just as in
    ''' hidBatchNo.
    ''' </summary>
    Public Sub __DataBinding__control314(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("ItcSlno"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control315() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItcFlag"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control315
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies ItcFlag into hidItcFlag, so script can read it together with hidItcSlno.
    ''' </summary>
    Public Sub __DataBinding__control315(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("ItcFlag"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control316() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPdcType"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control316
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies PdcType into hidPdcType. This is the same value that decides whether txtbatch is
    ''' disabled and that fills its data-type attribute.
    ''' </summary>
    Public Sub __DataBinding__control316(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("PdcType"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control317() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBatchRequired"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control317
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies BatchRequired into hidBatchRequired. This is the same value that adds the "Mandatory"
    ''' class to txtbatch and txtexpdate.
    ''' </summary>
    Public Sub __DataBinding__control317(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("BatchRequired"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control318() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnmedstock"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control318
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies the medstockqty column into hdnmedstock. Note that the column name and the control ID
    ''' differ.
    ''' </summary>
    Public Sub __DataBinding__control318(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("medstockqty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control319() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBSaved"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control319
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies the IsBSaved column into hidBSaved.
    ''' </summary>
    Public Sub __DataBinding__control319(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("IsBSaved"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control320() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidQtyEdit"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control320
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies the QtyEdit column into hidQtyEdit.
    ''' </summary>
    Public Sub __DataBinding__control320(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Me.Eval("QtyEdit"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the expiry date text box. It selects its text on focus and calls NewCalItemWise when
    ''' clicked. Unlike txtbatch, it sets no length limit.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control321() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onclick", "NewCalItemWise(this);")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 87%;")
        ctrl.ID = "txtexpdate"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control321
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Sets the expiry box's class and value from the row. Unlike txtbatch, this box is never
    ''' disabled for PdcType "G".
    ''' </summary>
    Public Sub __DataBinding__control321(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As RepeaterItem
        Dim target As HtmlInputText = DirectCast(sender, HtmlInputText)
        item = DirectCast(target.BindingContainer, RepeaterItem)
        ' This uses the same BatchRequired rule as txtbatch: "Y" adds "Mandatory", so the batch
        ' and expiry boxes are always marked together.
        DirectCast(target, IAttributeAccessor).SetAttribute("class", Convert.ToString(If(Me.Eval("BatchRequired") = "Y", "input_allocate4 Mandatory", "input_allocate4 "), CultureInfo.CurrentCulture))
        ' If ExpDate is a DateTime, Convert.ToString uses the general format of the server's
        ' current culture. That format includes the time part and changes with the culture
        ' setting.
        target.Value = Convert.ToString(Me.Eval("ExpDate"), CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
