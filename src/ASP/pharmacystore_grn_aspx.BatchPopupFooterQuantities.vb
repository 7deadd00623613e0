' Builds the table cells for one repeater row of an entry line. The cells cover expiry date,
' quantity and free quantity with their units, rate, amount and discount percent. Each cell pairs
' a visible input with hidden inputs that hold per-row values for the page's client script. Every
' cell builder creates its children through their own builder functions and adds them with
' IParserAccessor.AddParsedSubObject, so the call order is the render order, with whitespace
' literals in between. Two DataBinding handlers fill hidden fields from the row's data item, so
' those fields only get values when DataBind runs on a RepeaterItem. The client functions named in
' the event attributes run in the browser and are not defined here.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Data-binding handler for the hidden input built as control414. It copies the IsBSaved field
    ''' of the row being bound into the input's value. Me.Eval reads from the data item the page is
    ''' binding at that moment, which during Repeater binding is this row's item.
    ''' </summary>
    Public Sub __DataBinding__control414(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        ' The CType cast needs the control's binding container to be a RepeaterItem. If the
        ' control is placed outside a Repeater item template, binding throws InvalidCastException
        ' here before the value is read.
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString returns an empty string for Nothing and for DBNull, so a missing field
        ' leaves the hidden value empty instead of failing. Numbers and dates are formatted with
        ' the server's current culture, so 1.5 may be written as "1,5" under a culture that uses a
        ' comma as decimal separator.
        __ctrl.Value = Global.System.Convert.ToString(Me.Eval("IsBSaved"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    
    ''' <summary>
    ''' Builds the hidden hidFQtyEdit input and attaches the handler below, which fills it from the
    ''' row's QtyEdit field.
    ''' </summary>
    Private Function __BuildControl__control415() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFQtyEdit"
        ' No Value is set in this builder, so without this handler the field would render empty.
        ' Its value is assigned only when DataBind reaches the control, not when the control is
        ' created.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control415
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Same pattern as the IsBSaved handler but reads QtyEdit. It has the same RepeaterItem cast
    ''' requirement, and the same rule that Nothing or DBNull becomes an empty string.
    ''' </summary>
    Public Sub __DataBinding__control415(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender,Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Global.System.Convert.ToString(Me.Eval("QtyEdit"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    
    ''' <summary>
    ''' Builds a 7% wide cell holding the controls from control408 through control415, in that
    ''' order; the last two are the data-bound hidden fields. Children render in the order they are
    ''' added, so moving a call here changes the HTML order inside the cell.
    ''' </summary>
    Private Function __BuildControl__control407() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("style", "width: 7%;")
        __parser = __ctrl
        ' These CR LF plus indentation literals only carry the whitespace between elements into
        ' the output. They become text nodes in the cell but have no effect on the values posted
        ' back.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control408())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control409())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control410())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control411())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control412())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control413())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control414())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control415())
        ' The closing literal has less indentation than the others and ends the cell's content
        ' before its closing tag.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the expiry date box txtFexpDate. A click passes the element to the client function
    ''' NewCal, and focus selects the existing text so that typing replaces it rather than appending
    ''' to it.
    ''' </summary>
    Private Function __BuildControl__control417() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "text")
        __ctrl.ID = "txtFexpDate"
        __ctrl1.SetAttribute("onfocus", "this.select()")
        __ctrl1.SetAttribute("onclick", "NewCal(this);")
        __ctrl1.SetAttribute("placeholder", "dd/MM/yyyy")
        ' Ten characters is exactly the length of the dd/MM/yyyy placeholder (2+1+2+1+4). A full
        ' date fits, but no extra characters can be typed; a smaller limit would cut off part of
        ' the year.
        __ctrl.MaxLength = 10
        ' The Mandatory class is given to this box, the rate box and the amount box. The quantity,
        ' free quantity and discount boxes get an empty class instead.
        __ctrl1.SetAttribute("class", "Mandatory")
        __ctrl1.SetAttribute("style", "width: 87%")
        ' Turning autocomplete off keeps the browser's list of earlier entries from covering the
        ' box, which matters here because a click also triggers NewCal.
        __ctrl1.SetAttribute("autocomplete", "off")
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Hidden companion to the date box, starting empty. Nothing in this class copies the typed
    ''' date into it, so any value must come from client script.
    ''' </summary>
    Private Function __BuildControl__control418() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFexpDate"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the 7% expiry cell: the date box, a literal line break, then the hidden date field.
    ''' </summary>
    Private Function __BuildControl__control416() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("style", "width: 7%;")
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control417())
        ' The <br /> is emitted as literal HTML between the date box and its hidden field, not as
        ' a server control, so it has no ID and cannot be found with FindControl.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("<br />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control418())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' First option of the quantity unit list, with value B shown as Box. The value, not the text,
    ''' is what posts back.
    ''' </summary>
    Private Function __BuildControl__control421() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem
        
        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Value = "B"
        __ctrl.Text = "Box"
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Second option, with value P shown as Pack.
    ''' </summary>
    Private Function __BuildControl__control422() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem
        
        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Value = "P"
        __ctrl.Text = "Pack"
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Third option, with value N shown as No. It is the only option marked Selected, so a newly
    ''' built row shows No until the user or script changes it.
    ''' </summary>
    Private Function __BuildControl__control423() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem
        
        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Selected = True
        __ctrl.Value = "N"
        __ctrl.Text = "No"
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the DRPFqtyUnit dropdown. The options appear in the order Box, Pack, No, because that
    ''' is the order they are added here, and No starts selected.
    ''' </summary>
    Private Function __BuildControl__control420() As Global.System.Web.UI.HtmlControls.HtmlSelect
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlSelect
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __ctrl2 As Global.System.Web.UI.IParserAccessor
        Dim __ctlT1 As Global.System.Web.UI.WebControls.ListItem
        Dim __ctlT2 As Global.System.Web.UI.WebControls.ListItem
        Dim __ctlT3 As Global.System.Web.UI.WebControls.ListItem
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlSelect
        __ctrl1 = __ctrl
        __ctrl2 = __ctrl
        ' The ID only needs to be unique inside the row's naming container. Because each
        ' RepeaterItem prefixes the client id and posted name of its children, every row posts its
        ' own unit value.
        __ctrl.Name = "DRPFqtyUnit"
        __ctrl.ID = "DRPFqtyUnit"
        __ctrl1.SetAttribute("style", "width: 100%; text-align: right;")
        __ctlT1 = Me.__BuildControl__control421
        __ctrl2.AddParsedSubObject(__ctlT1)
        __ctlT2 = Me.__BuildControl__control422
        __ctrl2.AddParsedSubObject(__ctlT2)
        __ctlT3 = Me.__BuildControl__control423
        __ctrl2.AddParsedSubObject(__ctlT3)
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' hidFqtyUnit starts at N, the same value as the preselected No option, so the hidden value
    ''' and the dropdown agree until one of them changes. If the default option changes, this value
    ''' should change with it to keep them in step.
    ''' </summary>
    Private Function __BuildControl__control424() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFqtyUnit"
        __ctrl.Value = "N"
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the 5% right-aligned cell holding the quantity unit dropdown, followed by its hidden
    ''' companion.
    ''' </summary>
    Private Function __BuildControl__control419() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("style", "width: 5%; text-align: right;")
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control420())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control424())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the quantity box txtFqty. On keypress the return value of NumbersOnly(event) decides
    ''' whether the key is kept, since returning false from an onkeypress attribute cancels the key.
    ''' On blur the box is passed to callTaxProcess, and focus selects its text.
    ''' </summary>
    Private Function __BuildControl__control426() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("onblur", "callTaxProcess(this); ")
        __ctrl1.SetAttribute("onfocus", "this.select()")
        __ctrl1.SetAttribute("onkeypress", "return NumbersOnly(event);")
        __ctrl1.SetAttribute("type", "text")
        __ctrl.ID = "txtFqty"
        ' The empty class attribute is still rendered, so this box has no Mandatory class, unlike
        ' the rate and amount boxes.
        __ctrl1.SetAttribute("class", "")
        __ctrl1.SetAttribute("style", "width: 75%; text-align: right;")
        __ctrl1.SetAttribute("autocomplete", "off")
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' hidFqty starts empty and belongs to the quantity cell. Nothing on the server side fills it
    ''' here.
    ''' </summary>
    Private Function __BuildControl__control427() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFqty"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' hidFTempPOQty starts empty. The next three builders create the matching unit, free quantity
    ''' and free quantity unit fields for the same cell.
    ''' </summary>
    Private Function __BuildControl__control428() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFTempPOQty"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control429() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        ' The hidden field IDs mix case (hidF and HidF, PO and Po). Client lookups by id are
        ' case-sensitive, so scripts must use each ID exactly as spelled.
        __ctrl.ID = "HidFTempPoQtyUnit"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control430() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "HidFTempPoFreeQty"
        ' This field starts as a single space rather than empty, unlike its neighbours. A client
        ' test that checks for an empty string will treat it as filled until something overwrites
        ' it.
        __ctrl.Value = " "
        
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control431() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "HidFTempPoFreeQtyUnit"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' HidFActualQty starts empty. It is paired with HidFActualFreeQty, built next.
    ''' </summary>
    Private Function __BuildControl__control432() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "HidFActualQty"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' HidFActualFreeQty starts empty and is the last hidden field in the quantity cell.
    ''' </summary>
    Private Function __BuildControl__control433() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "HidFActualFreeQty"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the 5% quantity cell: the quantity box followed by seven hidden fields in a fixed
    ''' order. Adding, removing or reordering calls here changes the cell's child order and the
    ''' rendered sequence of inputs.
    ''' </summary>
    Private Function __BuildControl__control425() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("style", "width: 5%; text-align: right;")
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control426())
        ' This literal holds two line breaks, so there is an extra blank line between the quantity
        ' box and the first hidden field. It affects only the output whitespace.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control427())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control428())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control429())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control430())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control431())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control432())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control433())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' First option of the free quantity unit list, with value B shown as Box, matching the
    ''' quantity unit list.
    ''' </summary>
    Private Function __BuildControl__control436() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem
        
        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Value = "B"
        __ctrl.Text = "Box"
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Second option, with value P shown as Pack.
    ''' </summary>
    Private Function __BuildControl__control437() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem
        
        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Value = "P"
        __ctrl.Text = "Pack"
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Third option, with value N shown as No. It is preselected, so the free quantity unit starts
    ''' as No.
    ''' </summary>
    Private Function __BuildControl__control438() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As Global.System.Web.UI.WebControls.ListItem
        
        __ctrl = New Global.System.Web.UI.WebControls.ListItem
        __ctrl.Selected = True
        __ctrl.Value = "N"
        __ctrl.Text = "No"
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds DRPFfreeQtyUnit with the same three options as DRPFqtyUnit, but from separate
    ''' ListItem instances. Because each list has its own items, selecting an option in one list
    ''' does not change the Selected state of the other.
    ''' </summary>
    Private Function __BuildControl__control435() As Global.System.Web.UI.HtmlControls.HtmlSelect
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlSelect
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __ctrl2 As Global.System.Web.UI.IParserAccessor
        Dim __ctlT1 As Global.System.Web.UI.WebControls.ListItem
        Dim __ctlT2 As Global.System.Web.UI.WebControls.ListItem
        Dim __ctlT3 As Global.System.Web.UI.WebControls.ListItem
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlSelect
        __ctrl1 = __ctrl
        __ctrl2 = __ctrl
        __ctrl.Name = "DRPFfreeQtyUnit"
        __ctrl.ID = "DRPFfreeQtyUnit"
        __ctrl1.SetAttribute("style", "width: 100%; text-align: right;")
        __ctlT1 = Me.__BuildControl__control436
        __ctrl2.AddParsedSubObject(__ctlT1)
        __ctlT2 = Me.__BuildControl__control437
        __ctrl2.AddParsedSubObject(__ctlT2)
        __ctlT3 = Me.__BuildControl__control438
        __ctrl2.AddParsedSubObject(__ctlT3)
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' hidFfreeQtyUnit starts at N to match the preselected No option of the free quantity list, in
    ''' the same way as hidFqtyUnit.
    ''' </summary>
    Private Function __BuildControl__control439() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFfreeQtyUnit"
        __ctrl.Value = "N"
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the 5% right-aligned cell for the free quantity unit dropdown and its hidden
    ''' companion.
    ''' </summary>
    Private Function __BuildControl__control434() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("style", "width: 5%; text-align: right;")
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control435())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control439())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the free quantity box txtFfreeQty. It has the same keypress filter, focus selection
    ''' and blur call to callTaxProcess as the quantity box, so both boxes feed the same client
    ''' routine.
    ''' </summary>
    Private Function __BuildControl__control441() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("onblur", "callTaxProcess(this);")
        __ctrl1.SetAttribute("onfocus", "this.select()")
        __ctrl1.SetAttribute("onkeypress", "return NumbersOnly(event);")
        __ctrl1.SetAttribute("type", "text")
        __ctrl.ID = "txtFfreeQty"
        __ctrl1.SetAttribute("class", "")
        __ctrl1.SetAttribute("style", "width: 75%; text-align: right;")
        __ctrl1.SetAttribute("autocomplete", "off")
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' hidFfreeQty starts empty. It sits in the same cell as the free quantity box.
    ''' </summary>
    Private Function __BuildControl__control442() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFfreeQty"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the 5% cell holding the free quantity box and its hidden field, in that order.
    ''' </summary>
    Private Function __BuildControl__control440() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("style", "width: 5%; text-align: right;")
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control441())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control442())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the rate box txtFrate. callTaxProcess is wired to oninput as well as onblur, so it
    ''' runs on every edit (including a paste) and once more when focus leaves. The quantity boxes
    ''' call it only on blur.
    ''' </summary>
    Private Function __BuildControl__control444() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("onblur", "callTaxProcess(this);")
        __ctrl1.SetAttribute("oninput", "callTaxProcess(this);")
        __ctrl1.SetAttribute("onfocus", "this.select()")
        __ctrl1.SetAttribute("type", "text")
        __ctrl.ID = "txtFrate"
        ' The keypress filter is set after the ID, but attribute order does not matter; every
        ' handler above is active at the same time.
        __ctrl1.SetAttribute("onkeypress", "return NumbersOnly(event);")
        __ctrl1.SetAttribute("class", "Mandatory")
        __ctrl1.SetAttribute("style", "width: 75%; text-align: right;")
        __ctrl1.SetAttribute("autocomplete", "off")
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' hidFrate starts empty and is the rate box's hidden companion.
    ''' </summary>
    Private Function __BuildControl__control445() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFrate"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the 7% right-aligned rate cell holding the rate box and its hidden field.
    ''' </summary>
    Private Function __BuildControl__control443() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("style", "width: 7%; text-align: right;")
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control444())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control445())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the amount box txtFamount. On blur it passes itself to calcAmount instead of
    ''' callTaxProcess, so editing the amount goes through a different client routine than editing
    ''' quantity or rate.
    ''' </summary>
    Private Function __BuildControl__control447() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("onblur", "calcAmount(this);")
        __ctrl1.SetAttribute("onfocus", "this.select()")
        __ctrl1.SetAttribute("type", "text")
        __ctrl.ID = "txtFamount"
        __ctrl1.SetAttribute("onkeypress", "return NumbersOnly(event);")
        ' This is the third box marked Mandatory, after the date and rate boxes.
        __ctrl1.SetAttribute("class", "Mandatory")
        __ctrl1.SetAttribute("style", "width: 75%; text-align: right;")
        __ctrl1.SetAttribute("autocomplete", "off")
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' The amount's hidden field uses the prefix hdn rather than hidF. Client code must use this
    ''' exact ID.
    ''' </summary>
    Private Function __BuildControl__control448() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hdnAmount"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the 7% right-aligned amount cell holding the amount box and hdnAmount.
    ''' </summary>
    Private Function __BuildControl__control446() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("style", "width: 7%; text-align: right;")
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control447())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))
        __parser.AddParsedSubObject(Me.__BuildControl__control448())
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builds the discount percent box txtFdisPer. It uses the NumbersOnly keypress filter, selects
    ''' its text on focus, and passes itself to calculateDiscount on blur.
    ''' </summary>
    Private Function __BuildControl__control450() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "text")
        __ctrl1.SetAttribute("onkeypress", "return NumbersOnly(event);")
        __ctrl1.SetAttribute("onfocus", "this.select()")
        __ctrl1.SetAttribute("onblur", "calculateDiscount(this);")
        __ctrl.ID = "txtFdisPer"
        ' The empty class means this box carries no Mandatory class, so a discount is not marked
        ' as required the way the rate and amount are.
        __ctrl1.SetAttribute("class", "")
        __ctrl1.SetAttribute("style", "width: 75%; text-align: right;")
        __ctrl1.SetAttribute("autocomplete", "off")
        
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' hidFdisPer starts empty and is the hidden companion of the discount percent box.
    ''' </summary>
    Private Function __BuildControl__control451() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl1 As Global.System.Web.UI.IAttributeAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __ctrl
        __ctrl1.SetAttribute("type", "hidden")
        __ctrl.ID = "hidFdisPer"
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
End Class
End Namespace
