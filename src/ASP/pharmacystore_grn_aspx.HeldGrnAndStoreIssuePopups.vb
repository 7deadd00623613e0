Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN


    ''' <summary>
    ''' Builds two popup panels for the page and sets a hidden field's value from the SUC_NAME
    ''' column of the data item being bound. The held-GRN panel wraps a Repeater whose header, item
    ''' and footer templates are stored as CompiledTemplateBuilder delegates, so the item builder
    ''' runs once per row when the repeater binds. The direct store issue panel holds hospital and
    ''' type lists, outlet and store rows, issued-by and received-by inputs, and save and close
    ''' buttons. Container builders add children with AddParsedSubObject between literal markup, so
    ''' the order of those calls is the render order. Both panels start with Visible False and
    ''' render nothing until server code turns them on.
    ''' </summary>
    Public Sub __DataBinding__control646(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        ' The cast throws InvalidCastException if this handler is attached to anything other than
        ' an HtmlInputHidden.
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        ' BindingContainer must be a RepeaterItem, so the hidden field has to sit directly in a
        ' repeater item template; inside another naming container this cast fails.
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Me.Eval reads from the item currently being data-bound, so this only works while the
        ' repeater is binding. Convert.ToString turns a null or DBNull column into an empty string
        ' rather than throwing, so a row with no SUC_NAME posts back an empty value.
        target.Value = System.Convert.ToString(Me.Eval("SUC_NAME"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the per-row selection checkbox. A new instance is made for every repeater item, and
    ''' because each RepeaterItem is a naming container, the shared ID chkGrnSelect renders as a
    ''' different client id on each row. The chkHeldGRN class is the same on every row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control647() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        ctrl.TemplateControl = Me
        ctrl.ID = "chkGrnSelect"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkHeldGRN")
        ' The style value keeps the embedded line break and indentation exactly as written;
        ' browsers treat them as whitespace inside the CSS.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;" & vbCrLf & "                                            float: left; margin-top: 5px; margin-left: 5px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hidden field that sits next to each row's checkbox. Like the checkbox, it is
    ''' rebuilt for every repeater item, so its ID is unique per row only through the item's naming
    ''' container.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control648() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidHeldGrnSelect"
        ' Every row starts with N. Nothing in this file changes it, so any other value has to come
        ' from the posted form or from other server code.
        ctrl.Value = "N"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Item template builder, run once per RepeaterItem with __ctrl being that item. It creates
    ''' fresh controls on every call, so rows share no control instances. The first cell is filled
    ''' with data-bound literals and hidden fields. A literal then closes that cell and opens a
    ''' narrow right-aligned cell holding the checkbox and its hidden selection field, and the last
    ''' literal closes the row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control637(ByVal __ctrl As Control)
        Dim literal1 As DataBoundLiteralControl = __BuildControl__control638()
        Dim checkBox As HtmlInputCheckBox
        Dim hiddenSelect, hidden1, hidden2, hidden3 As HtmlInputHidden
        Dim literal2 As DataBoundLiteralControl
        Dim hidden4 As HtmlInputHidden
        Dim literal3 As DataBoundLiteralControl
        Dim hidden5, hidden6 As HtmlInputHidden
        ' Control implements IParserAccessor, and AddParsedSubObject appends to the item's
        ' Controls collection in call order. Reordering these calls reorders the row's rendered
        ' HTML.
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal1)
        hidden1 = __BuildControl__control639()
        parser.AddParsedSubObject(hidden1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidden2 = __BuildControl__control640()
        parser.AddParsedSubObject(hidden2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidden3 = __BuildControl__control641()
        parser.AddParsedSubObject(hidden3)
        literal2 = __BuildControl__control642()
        parser.AddParsedSubObject(literal2)
        hidden4 = __BuildControl__control643()
        parser.AddParsedSubObject(hidden4)
        literal3 = __BuildControl__control644()
        parser.AddParsedSubObject(literal3)
        hidden5 = __BuildControl__control645()
        parser.AddParsedSubObject(hidden5)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidden6 = __BuildControl__control646()
        parser.AddParsedSubObject(hidden6)
        ' Closes the data cell and opens the 1%-wide right-aligned cell. The checkbox and
        ' hidSelect field that follow must stay after this literal to land in the right column.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 1%; text-align: right; padding-right: 2px;"">" & vbCrLf & "                                        "))
        checkBox = __BuildControl__control647()
        parser.AddParsedSubObject(checkBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hiddenSelect = __BuildControl__control648()
        parser.AddParsedSubObject(hiddenSelect)
        ' Ends the row with closing td and tr tags, so the markup opened earlier in the template
        ' has to stay balanced with these tags.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Footer template builder: emits only closing tbody and table tags. The repeater renders its
    ''' header, then its items, then its footer, so the matching opening tags must be output before
    ''' this for the table to be valid.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control649(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Builds the held-GRN repeater and assigns it to the RptHeldGrns field before setting
    ''' templates, so page code can reach it. The templates are only builders; no row controls exist
    ''' until DataBind runs. With an empty data source, only the header and footer render, giving an
    ''' empty table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRptHeldGrns() As Repeater
        Dim result As Repeater
        Dim ctrl As Repeater = New Repeater()
        RptHeldGrns = ctrl
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control634))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control637))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control649))
        ctrl.ID = "RptHeldGrns"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the Select button. ApplyStyleSheetSkin runs before the explicit property settings, so
    ''' any stylesheet-theme skin supplies defaults that the CssClass, Text and Style set here
    ''' override. With the default submit behaviour, it posts the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBTNloadHeldGRN() As Button
        Dim result As Button
        Dim ctrl As Button = New Button()
        BTNloadHeldGRN = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNloadHeldGRN"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px;" & vbCrLf & "                        width: 100px; margin-bottom: 10px;")
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Select"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the Refresh button in the same order as Select: skin first, then local values. It
    ''' shares the same inline style, so both buttons float right side by side beneath the list.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBTNRefreshHeldGRN() As Button
        Dim result As Button
        Dim ctrl As Button = New Button()
        BTNRefreshHeldGRN = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNRefreshHeldGRN"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px;" & vbCrLf & "                        width: 100px; margin-bottom: 10px;")
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Refresh"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the held-GRN popup. Visible False means the server omits the whole div and everything
    ''' in it from the response, so client script cannot reveal it; server code must set Visible
    ''' True on a postback. It is absolutely positioned with negative top margin to overlay the page
    ''' and grows from a 200px minimum height.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivHeldGRN() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divHeldGRN = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divHeldGRN"
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 30%; overflow: hidden; height: auto; min-height: 200px; max-height: none;" & vbCrLf & "                    position: absolute; margin-top: -40%; margin-left: 30%;")
        Dim closeButton As ImageButton
        Dim repeater As Repeater
        Dim loadButton, refreshButton As Button
        Dim parser As IParserAccessor = ctrl
        ' Emits a block of static markup stored in the page's string resource, located by position
        ' and length, rather than a literal string written here. Edits to that markup therefore go
        ' through the resource.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(264052, 263, True))
        closeButton = __BuildControlbtnCloseHeldGRN()
        parser.AddParsedSubObject(closeButton)
        ' Closes the header markup and opens a fixed 200px box with vertical scrolling. This box
        ' is what lets a long repeater list scroll inside the panel instead of stretching it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                  </div>" & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & vbCrLf & "                    <div style=""height: 200px; overflow-y: auto;"">" & vbCrLf & "                        "))
        repeater = __BuildControlRptHeldGrns()
        parser.AddParsedSubObject(repeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    "))
        ' The two buttons are added after the scroll box closes, so they stay visible below the
        ' list however many rows it has.
        loadButton = __BuildControlBTNloadHeldGRN()
        parser.AddParsedSubObject(loadButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        refreshButton = __BuildControlBTNRefreshHeldGRN()
        parser.AddParsedSubObject(refreshButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field with no initial value; whatever it posts back comes from the client or from
    ''' server code that sets it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidPucSlno() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidPucSlno = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPucSlno"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Close icon for the store issue panel. As an ImageButton, it posts the form when clicked, so
    ''' closing goes through the server. This matches the panel being hidden by server-side Visible
    ''' rather than by CSS.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnCloseStoreIssue() As ImageButton
        Dim result As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        btnCloseStoreIssue = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "border: none")
        ctrl.ID = "btnCloseStoreIssue"
        ctrl.ImageUrl = "../Img/whiteclose.png"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' The hospital list gets no items here, so server code must fill it before the panel is shown;
    ''' otherwise, it renders empty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlddlHospital() As DropDownList
        Dim result As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        ddlHospital = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlHospital"
        ctrl.CssClass = "FocusNxt Mandatory"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 91%;")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Outlet choice; its value O is what server code sees in SelectedValue.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control651() As ListItem
        Dim result As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "O"
        item.Text = "Outlet"
        result = item
        Return result
    End Function

    ''' <summary>
    ''' Store choice, value S.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control652() As ListItem
        Dim result As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "S"
        item.Text = "Store"
        result = item
        Return result
    End Function

    ''' <summary>
    ''' Adds Outlet before Store. With no explicit selection, a DropDownList reports index 0, so
    ''' Outlet is the default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control650(ByVal __ctrl As ListItemCollection)
        Dim outletItem As ListItem = __BuildControl__control651()
        __ctrl.Add(outletItem)
        Dim storeItem As ListItem = __BuildControl__control652()
        __ctrl.Add(storeItem)
    End Sub

    ''' <summary>
    ''' Builds the type list. AutoPostBack True makes every change post back at once, so the server
    ''' can react before the user continues. The items are added last, after styling, through the
    ''' list's Items collection.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlddltype() As DropDownList
        Dim result As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        ddltype = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddltype"
        ctrl.AutoPostBack = True
        ctrl.CssClass = "FocusNxt Mandatory"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 91%;")
        __BuildControl__control650(ctrl.Items)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Label cell for the outlet row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control654() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 30%; color: black;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <b>Outlet</b>" & vbCrLf & "                                    "))
        result = cell
        Return result
    End Function

    ''' <summary>
    ''' Separator cell holding a bold colon, shared in layout with the store row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control655() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 3%; color: black;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <b>:</b>" & vbCrLf & "                                    "))
        result = cell
        Return result
    End Function

    ''' <summary>
    ''' Outlet text box. Autocomplete off stops the browser from offering its own remembered entries
    ''' in this field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtOutLet() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtOutLet = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 87%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "divDicEnable Mandatory")
        ctrl.ID = "txtOutLet"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Empty hidden field posted with the outlet row. Server or client code fills it together with
    ''' the outlet text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidOuCode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidOuCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOuCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Second empty hidden field for the outlet row, filled the same way as hidOuCode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidOucType() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidOucType = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOucType"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Input cell for the outlet row: the visible text box followed by its two hidden companions.
    ''' Because they share one cell, hiding the row hides all three.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control656() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 50%")
        Dim outletText As HtmlInputText
        Dim outletCode, outletType As HtmlInputHidden
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        outletText = __BuildControltxtOutLet()
        parser.AddParsedSubObject(outletText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        outletCode = __BuildControlhidOuCode()
        parser.AddParsedSubObject(outletCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        outletType = __BuildControlhidOucType()
        parser.AddParsedSubObject(outletType)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        result = cell
        Return result
    End Function

    ''' <summary>
    ''' Adds label, colon and input cells in that order, giving the 30% / 3% / 50% column layout.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control653(ByVal __ctrl As HtmlTableCellCollection)
        Dim cell1 As HtmlTableCell = __BuildControl__control654()
        __ctrl.Add(cell1)
        Dim cell2 As HtmlTableCell = __BuildControl__control655()
        __ctrl.Add(cell2)
        Dim cell3 As HtmlTableCell = __BuildControl__control656()
        __ctrl.Add(cell3)
    End Sub

    ''' <summary>
    ''' The outlet row starts visible. This matches Outlet being the type list's default item.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltroutlet() As HtmlTableRow
        Dim result As HtmlTableRow
        Dim row As HtmlTableRow = New HtmlTableRow()
        troutlet = row
        row.ID = "troutlet"
        __BuildControl__control653(row.Cells)
        result = row
        Return result
    End Function

    ''' <summary>
    ''' Label cell for the store row, styled like the outlet label.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control658() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 30%; color: black;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <b>Store</b>" & vbCrLf & "                                    "))
        result = cell
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control659() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 3%; color: black;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <b>:</b>" & vbCrLf & "                                    "))
        result = cell
        Return result
    End Function

    ''' <summary>
    ''' Store text box, configured like txtOutLet, including autocomplete off.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtStore() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtStore = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 87%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "divDicEnable Mandatory")
        ctrl.ID = "txtStore"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field paired with txtStore; it starts empty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidStore() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidStore = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidStore"
        result = ctrl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control660() As HtmlTableCell
        Dim result As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "width: 50%")
        Dim storeText As HtmlInputText
        Dim storeHidden As HtmlInputHidden
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        storeText = __BuildControltxtStore()
        parser.AddParsedSubObject(storeText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        storeHidden = __BuildControlhidStore()
        parser.AddParsedSubObject(storeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        result = cell
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control657(ByVal __ctrl As HtmlTableCellCollection)
        Dim cell1 As HtmlTableCell = __BuildControl__control658()
        __ctrl.Add(cell1)
        Dim cell2 As HtmlTableCell = __BuildControl__control659()
        __ctrl.Add(cell2)
        Dim cell3 As HtmlTableCell = __BuildControl__control660()
        __ctrl.Add(cell3)
    End Sub

    ''' <summary>
    ''' The store row starts with Visible False, so neither txtStore nor hidStore is rendered or
    ''' posted until server code shows the row, for example after ddltype's auto postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltrStore() As HtmlTableRow
        Dim result As HtmlTableRow
        Dim row As HtmlTableRow = New HtmlTableRow()
        trStore = row
        row.ID = "trStore"
        row.Visible = False
        __BuildControl__control657(row.Cells)
        result = row
        Return result
    End Function

    ''' <summary>
    ''' Issued-by input. MaxLength is rendered as the maxlength attribute, so the 30-character limit
    ''' is applied in the browser.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtIssuedBy() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtIssuedBy = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 87%;")
        ctrl.MaxLength = 30
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        ctrl.ID = "txtIssuedBy"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Received-by input with the same 30-character browser limit and Mandatory class as issued-by.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtReceivedBy() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtReceivedBy = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 87%;")
        ctrl.MaxLength = 30
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        ctrl.ID = "txtReceivedBy"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Save button. UseSubmitBehavior False renders it as a plain button that posts back through
    ''' script. Pressing Enter in the panel's text boxes therefore does not choose it as the form's
    ''' submit button.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtsSaveDirectStoreIssue() As Button
        Dim result As Button
        Dim ctrl As Button = New Button()
        BtsSaveDirectStoreIssue = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtsSaveDirectStoreIssue"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 22%;height:33px;")
        ctrl.Text = "Save"
        ctrl.CssClass = "NewButton"
        ctrl.UseSubmitBehavior = False
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Close button rendered as type=button, so clicking it does not submit the form on its own.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnCloseConv() As HtmlInputButton
        Dim result As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        BtnCloseConv = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "BtnCloseConv"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 22%;height:33px;")
        ctrl.Value = "Close"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the direct store issue popup, hidden server-side at first like the held-GRN panel.
    ''' Controls are interleaved with stored markup blocks and literal tags. The outlet and store
    ''' rows are inserted between the table's literal markup, and the final literal closes the
    ''' table, so the server-built rows render inside it. Moving any AddParsedSubObject call shifts
    ''' where its control appears in that table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivDIrectIssue() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        DivDIrectIssue = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivDIrectIssue"
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 39%; position: absolute; margin-top: -33%; margin-left: 30%;")
        Dim slnoHidden As HtmlInputHidden
        Dim closeConvButton As HtmlInputButton
        Dim closeIssueButton As ImageButton
        Dim hospitalList, typeList As DropDownList
        Dim outletRow, storeRow As HtmlTableRow
        Dim issuedByText, receivedByText As HtmlInputText
        Dim saveButton As Button
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ' The hidden field is the panel's first child, ahead of any visible markup, so it is
        ' posted whenever the panel is rendered.
        slnoHidden = __BuildControlhidPucSlno()
        parser.AddParsedSubObject(slnoHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(264315, 286, True))
        closeIssueButton = __BuildControlbtnCloseStoreIssue()
        parser.AddParsedSubObject(closeIssueButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(264601, 717, True))
        hospitalList = __BuildControlddlHospital()
        parser.AddParsedSubObject(hospitalList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(265318, 570, True))
        typeList = __BuildControlddltype()
        parser.AddParsedSubObject(typeList)
        ' Closes the type row before the outlet and store rows are added as separate server-built
        ' rows.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & vbCrLf & "                                "))
        outletRow = __BuildControltroutlet()
        parser.AddParsedSubObject(outletRow)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        storeRow = __BuildControltrStore()
        parser.AddParsedSubObject(storeRow)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(265888, 486, True))
        issuedByText = __BuildControltxtIssuedBy()
        parser.AddParsedSubObject(issuedByText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(266374, 570, True))
        receivedByText = __BuildControltxtReceivedBy()
        parser.AddParsedSubObject(receivedByText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(266944, 433, True))
        saveButton = __BuildControlBtsSaveDirectStoreIssue()
        parser.AddParsedSubObject(saveButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        closeConvButton = __BuildControlBtnCloseConv()
        parser.AddParsedSubObject(closeConvButton)
        ' Closes the last cell, row and table, completing the table markup emitted earlier in the
        ' panel.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    "))
        result = ctrl
        Return result
    End Function
End Class
End Namespace
