Option Strict On
Option Explicit On

' These builders were written from src/GRN.aspx (lines 1-111): the head, ScriptManager1, UpdateProgress1 and the UpdHome header controls.

Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN


    ''' <summary>
    ''' Builds the page title holding the literal text "Item wise Search". Only the head builder
    ''' below calls it, and it adds the returned control as the head's child. Setting
    ''' TemplateControl to this page ties the control to the page for path and resource resolution.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
        Dim result As System.Web.UI.HtmlControls.HtmlTitle
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTitle = New System.Web.UI.HtmlControls.HtmlTitle()
        ctrl.TemplateControl = Me
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        ' Text added through IParserAccessor becomes a LiteralControl child of the title, so the
        ' title renders it between its own tags.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Item wise Search"))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the head control, attaches the title from __BuildControl__control3 and sets
    ''' __Render__control2 as its render delegate. The title must be added before rendering, because
    ''' the render method reads it by position. The head builder returns the control and never
    ''' stores it in a field, so page code reaches it only through the control tree.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
        Dim result As System.Web.UI.HtmlControls.HtmlHead
        Dim ctrl As System.Web.UI.HtmlControls.HtmlHead = New System.Web.UI.HtmlControls.HtmlHead("head")
        ctrl.TemplateControl = Me
        Dim titleCtrl As System.Web.UI.HtmlControls.HtmlTitle
        ' The title is built and added before anything else is put in the head, so it sits at
        ' index 0 of the head's Controls collection, where the render method looks for it.
        titleCtrl = __BuildControl__control3()
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(titleCtrl)
        ' Once a render delegate is set, the head's inner content is whatever __Render__control2
        ' writes. A child added here but not rendered by that method would not appear in the
        ' output. The head and closing tags still come from the head control around the delegate's
        ' output.
        ctrl.SetRenderMethodDelegate(AddressOf __Render__control2)
        result = ctrl
        Return result
    End Function

    ' The head holds <%= %> code blocks, so its literal text is written here and its one child (the title) is rendered in place.
    Private Sub __Render__control2(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        ' The leading line break and indent keep the rendered head readable; they have no effect
        ' on behaviour.
        __w.Write(vbCrLf & "    ")
        ' parameterContainer is the head itself, so Controls(0) is the title added by the builder.
        ' Writing the title through RenderControl lets it render its own tags and literal text at
        ' this point in the stream.
        parameterContainer.Controls(0).RenderControl(__w)
        ' Writes the stylesheet and script references, an inline style block and the opening of an
        ' inline script. The last fragment ends with "var pageFrom = '", so the next write puts
        ' its value inside the quotes. Paths beginning with "../" are resolved by the browser
        ' against the page's own URL, so moving the page to another folder changes which files
        ' load.
        __w.Write(vbCrLf & "    <link href=""../CSS/EMRStyle.css"" rel=""stylesheet"" type=""text/css"" />" &
            vbCrLf & "    <link href=""../CSS/EMRPatientRecord.css"" rel=""stylesheet"" type=""text/css"" />" &
            vbCrLf & "    <script src=""../jqueryui/js/jquery-1.9.0.js"" type=""text/javascript""></script>" &
            vbCrLf & "    <script src=""../jqueryui/js/commonScript.js"" type=""text/javascript""></script>" &
            vbCrLf & "    <script src=""../jqueryui/js/Consultation.js"" type=""text/javascript""></script>" &
            vbCrLf & "    <link href=""../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"" rel=""stylesheet"" type=""text/css"" />" &
            vbCrLf & "    <style type=""text/css"">" &
            vbCrLf & "        .inputamt {" &
            vbCrLf & "            text-align: right;" &
            vbCrLf & "        }" &
            vbCrLf & "        .HoldPendGRN{" &
            vbCrLf & "          background-color:Black;  " &
            vbCrLf & "            color:White;" &
            vbCrLf & "        }" &
            vbCrLf & "    </style>" &
            vbCrLf & "    <link rel=""Stylesheet"" type=""text/css"" href=""css/CommonStyles.css"" />" &
            vbCrLf & "    <script type=""text/javascript"">" &
            vbCrLf & "        var pageFrom = '")
        ' Request("Pagefrom") searches the query string, form, cookies and server variables in
        ' that order and returns the first match. When none holds the key, the result is Nothing,
        ' which writes no text, so the script gets an empty pair of quotes.
        __w.Write(Request("Pagefrom"))
        __w.Write("';" & vbCrLf & vbCrLf & "        function SetItemHospital(paramData) {" & vbCrLf & "            if ('")
        ' ViewState("CentralHospital") is an Object, so its string form is written. The client
        ' compares that text with "True". For example, a stored Boolean True writes True, and the
        ' client takes the mhcode from the ddlHospital dropdown. A missing entry writes nothing,
        ' so the comparison fails and the client uses the session value written below.
        __w.Write(ViewState("CentralHospital"))
        __w.Write("' == ""True"") {" &
            vbCrLf & "                paramData.mhcode = $(""#ddlHospital"").val();" &
            vbCrLf & "            }" &
            vbCrLf & "            else {" &
            vbCrLf & "                paramData.mhcode = '")
        ' Session("HoCode") is fixed into the script text at render time. If the session value
        ' changes later, the client keeps the old value until the head is rendered again.
        __w.Write(Session("HoCode"))
        __w.Write("';" &
            vbCrLf & "            }" &
            vbCrLf & "        }" &
            vbCrLf &
            vbCrLf & "        function SetBatchHospital(paramData) {" &
            vbCrLf & "            if ('")
        ' SetBatchHospital gets the same branch text as SetItemHospital, read from the same
        ' ViewState and Session entries in the same render. The two client functions therefore
        ' always receive identical values, and an edit to one block must be copied to the other to
        ' keep them matched.
        __w.Write(ViewState("CentralHospital"))
        __w.Write("' == ""True"") {" &
            vbCrLf & "                paramData.mhcode = $(""#ddlHospital"").val();" &
            vbCrLf & "            }" &
            vbCrLf & "            else {" &
            vbCrLf & "                paramData.mhcode = '")
        __w.Write(Session("HoCode"))
        __w.Write("';" &
            vbCrLf & "            }" &
            vbCrLf & "        }" &
            vbCrLf &
            vbCrLf & "        var editMode = '")
        ' editmode is read twice from the same request and written into editMode and
        ' editModeOnLoad, so both start with equal text. Any later difference between the two
        ' comes from client script.
        __w.Write(Request("editmode"))
        __w.Write("';" & vbCrLf & "        var editModeOnLoad = '")
        __w.Write(Request("editmode"))
        __w.Write("';" & vbCrLf & "        var blockAdd = '")
        ' BlockAdd comes from the request and StoreCounter from the session. Both are written the
        ' same way as the values above: as raw text between single quotes, read when the head
        ' renders.
        __w.Write(Request("BlockAdd"))
        __w.Write("';" & vbCrLf & "        var storeCounter = '")
        __w.Write(Session("StoreCounter"))
        ' Closes the inline script. This is the last text the delegate writes, and the head
        ' control appends its closing tag after it.
        __w.Write("';" & vbCrLf & "    </script>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Builds the page's ScriptManager and stores it in the ScriptManager1 field, so page code can
    ''' reach it. EnablePageMethods makes the manager emit the client PageMethods proxy, through
    ''' which script calls the page's shared methods marked as web methods. The UpdateProgress and
    ''' any partial postback on this page depend on this manager existing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As System.Web.UI.ScriptManager
        Dim result As System.Web.UI.ScriptManager
        Dim ctrl As System.Web.UI.ScriptManager = New System.Web.UI.ScriptManager()
        ' The field is assigned before the other properties are set, so it refers to this instance
        ' while the control is still being configured.
        ScriptManager1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "ScriptManager1"
        ctrl.EnablePageMethods = True
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Body of the progress template: one literal holding an absolutely positioned div with the
    ''' text "Processing.. Please Wait...". The template builder calls this method with a container
    ''' each time the template is instantiated, so each instance gets its own literal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control4(ByVal __ctrl As System.Web.UI.Control)
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' The literal is added as a parsed sub-object of the container passed in, so it becomes
        ' that container's child, not the page's.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                <div style=""position:absolute; width: 61%; top: 3%;z-index:1;"" class=""divNormalMessage"" >" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "            "))
    End Sub

    ''' <summary>
    ''' Builds the UpdateProgress and links it to the update panel with ID "UpdHome". Its template
    ''' is shown while an asynchronous postback from that panel is in progress. Because the template
    ''' is wrapped in a CompiledTemplateBuilder, __BuildControl__control4 runs only when the control
    ''' instantiates the template, not while this method runs.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlUpdateProgress1() As System.Web.UI.UpdateProgress
        Dim result As System.Web.UI.UpdateProgress
        Dim ctrl As System.Web.UI.UpdateProgress = New System.Web.UI.UpdateProgress()
        UpdateProgress1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "UpdateProgress1"
        ' The panel is looked up by this ID string at run time, so it must stay in step with the
        ' panel's ID if either is renamed.
        ctrl.AssociatedUpdatePanelID = "UpdHome"
        ctrl.ProgressTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control4))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the txtDocNo text input, five em wide with a "Doc#" placeholder, and assigns it to
    ''' its page field. Attributes set through IAttributeAccessor go into the control's Attributes
    ''' collection and are rendered as given.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDocNo() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtDocNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:5em;")
        ctrl.ID = "txtDocNo"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Doc#")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the date input. It is disabled and read-only, and its onclick passes its own ID
    ''' string to GrnDateNewCal. Browsers leave disabled inputs out of form posts, so on postback
    ''' its value is not refreshed from the form while it stays disabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDate() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtDate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:5.5em;")
        ctrl.ID = "txtDate"
        ' Disabled renders the disabled attribute and readonly is added separately, so the field
        ' stays non-editable if client script removes only one of the two.
        ctrl.Disabled = True
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "GrnDateNewCal('txtDate','');")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Date")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' First item for DRPtype: value "C", text "Cash", marked Selected, so the list shows it chosen
    ''' until another selection is made or restored.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As System.Web.UI.WebControls.ListItem
        Dim result As System.Web.UI.WebControls.ListItem
        Dim item As System.Web.UI.WebControls.ListItem = New System.Web.UI.WebControls.ListItem()
        item.Selected = True
        item.Value = "C"
        item.Text = "Cash"
        result = item
        Return result
    End Function

    ''' <summary>
    ''' Second item for DRPtype: value "R", text "Credit", not preselected.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As System.Web.UI.WebControls.ListItem
        Dim result As System.Web.UI.WebControls.ListItem
        Dim item As System.Web.UI.WebControls.ListItem = New System.Web.UI.WebControls.ListItem()
        item.Value = "R"
        item.Text = "Credit"
        result = item
        Return result
    End Function

    ''' <summary>
    ''' Adds Cash and then Credit to the collection passed in, so Cash is at index 0 and Credit at
    ''' index 1. Code that reads SelectedIndex instead of SelectedValue depends on this order.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)
        Dim cashItem As System.Web.UI.WebControls.ListItem = __BuildControl__control11()
        __ctrl.Add(cashItem)
        Dim creditItem As System.Web.UI.WebControls.ListItem = __BuildControl__control12()
        __ctrl.Add(creditItem)
    End Sub

    ''' <summary>
    ''' Builds the DRPtype dropdown list. ApplyStyleSheetSkin runs before the ID and attributes are
    ''' set, so values set here override any skin from a style-sheet theme. Style is set as a raw
    ''' attribute, so it renders as written, apart from the WebControl's own style properties.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDRPtype() As System.Web.UI.WebControls.DropDownList
        Dim result As System.Web.UI.WebControls.DropDownList
        Dim ctrl As System.Web.UI.WebControls.DropDownList = New System.Web.UI.WebControls.DropDownList()
        DRPtype = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DRPtype"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 100%;")
        ' The items come only from __BuildControl__control10. On postback, view state restores the
        ' selection against this same list.
        __BuildControl__control10(ctrl.Items)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the received-on text input. Its onclick passes the element itself to NewCal, whereas
    ''' txtDate passes its ID string to a different function.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtReceivedOn() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtReceivedOn = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "")
        ctrl.ID = "txtReceivedOn"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "NewCal(this);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Received on")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the supplier text input, nearly full width. The empty autofocus attribute asks the
    ''' browser to focus it when the page loads. Setting autocomplete to Off stops the browser from
    ''' offering saved entries. The Mandatory class is shared with txtInvoiceNo and txtBillAmount,
    ''' and divDicEnable with txtManufacturerName.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtSupplierName() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtSupplierName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtSupplierName"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "Off")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory divDicEnable")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 96%;")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Supplier")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autofocus", "")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field built beside the supplier input: type hidden, ID and page field only. Its value
    ''' travels with each form post and is read back into Value on postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSupplierName() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidSupplierName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSupplierName"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden supplier code field, built the same way, so it keeps whatever value is posted with
    ''' the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSupplierCode() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidSupplierCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSupplierCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field, built like the other hidden inputs here, that carries its value through
    ''' postbacks.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidIGSTsupplier() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidIGSTsupplier = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidIGSTsupplier"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field, built like the other hidden inputs here, with no initial value set in this
    ''' method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSupplierGSTtin() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidSupplierGSTtin = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSupplierGSTtin"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field hdnPendPO: type, ID and page field only, with its value carried across
    ''' postbacks.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnPendPO() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnPendPO = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnPendPO"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field hdnPendTempGRN, built the same way as hdnPendPO.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnPendTempGRN() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnPendTempGRN = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnPendTempGRN"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the manufacturer text input with browser autocomplete off and width 86%. It shares
    ''' the divDicEnable class with txtSupplierName, but not the Mandatory class.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtManufacturerName() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtManufacturerName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "divDicEnable")
        ctrl.ID = "txtManufacturerName"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "Off")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 86%;")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Manufacturer")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field built beside the manufacturer input, with no value set here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidManufacturerName() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidManufacturerName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidManufacturerName"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden manufacturer code field, built the same way as the supplier code field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidManufacturerCode() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidManufacturerCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidManufacturerCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the description text area. Rows and Cols give its default size, but the style sets
    ''' width to 98% and resize to none, so the width follows its container and the user cannot drag
    ''' it larger. The maxlength attribute of 80 limits typing in browsers that support it on text
    ''' areas.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDescription() As System.Web.UI.HtmlControls.HtmlTextArea
        Dim result As System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTextArea = New System.Web.UI.HtmlControls.HtmlTextArea()
        txtDescription = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtDescription"
        ctrl.Name = "txtDescription"
        ctrl.Rows = 2
        ctrl.Cols = 20
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Description")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "Off")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 98%; text-align: left; padding-right: 2px; margin-top: 2px;resize:none;")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "80")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the bill-date input. Like txtReceivedOn, it opens the calendar by passing the element
    ''' to NewCal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtBillDate() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtBillDate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "")
        ctrl.ID = "txtBillDate"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "NewCal(this);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Bill Date")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the invoice number input, marked Mandatory. MaxLength 25 renders a maxlength
    ''' attribute, which limits typing in the browser. It does not limit the value the server
    ''' receives.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtInvoiceNo() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtInvoiceNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
        ctrl.ID = "txtInvoiceNo"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Invoice No.")
        ctrl.MaxLength = 25
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field whose Value is set at build time. Posted form data is loaded later in the page
    ''' life cycle, so on postback the posted value replaces it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidInvoiceNo() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidInvoiceNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidInvoiceNo"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds an invisible button (display none). With UseSubmitBehavior set to False it renders as
    ''' an input of type button whose onclick posts back through script. Client script can therefore
    ''' raise its server-side click by calling click() on the element.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBTNfrmPO() As System.Web.UI.WebControls.Button
        Dim result As System.Web.UI.WebControls.Button
        Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
        BTNfrmPO = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNfrmPO"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        ctrl.Text = "FrmPO"
        ctrl.UseSubmitBehavior = False
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Second invisible postback button, built exactly like BTNfrmPO except for its ID and text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBTNfrmTmpGRN() As System.Web.UI.WebControls.Button
        Dim result As System.Web.UI.WebControls.Button
        Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
        BTNfrmTmpGRN = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNfrmTmpGRN"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        ctrl.Text = "FrmTmpGRN"
        ctrl.UseSubmitBehavior = False
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Third invisible postback button, built the same way. Its Text is the same as its ID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBTNfrmHeldGRN() As System.Web.UI.WebControls.Button
        Dim result As System.Web.UI.WebControls.Button
        Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
        BTNfrmHeldGRN = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BTNfrmHeldGRN"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        ctrl.Text = "BTNfrmHeldGRN"
        ctrl.UseSubmitBehavior = False
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the chkCess checkbox. A checkbox is posted only when checked, so after a postback an
    ''' unchecked box reads Checked as False.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkCess() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim result As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputCheckBox = New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        chkCess = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left; margin-top: 0px; margin-left: 5px;")
        ctrl.ID = "chkCess"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the chkGstInterState checkbox. It is built like chkCess, differing only in left
    ''' margin (3px instead of 5px).
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkGstInterState() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim result As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputCheckBox = New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        chkGstInterState = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left; margin-top: 0px; margin-left: 3px;")
        ctrl.ID = "chkGstInterState"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the bill amount input, right aligned and marked Mandatory. Its keypress handler
    ''' returns the result of numOnly, so the key is blocked when that function returns false.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtBillAmount() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtBillAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right;")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
        ctrl.ID = "txtBillAmount"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Bill Amount")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the discount percentage input. Its keypress filter is NumbersOnly, a different
    ''' function from the numOnly used by the bill amount. Each key release calls
    ''' processCommonDiscount with the input element.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtCashDicountPer() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtCashDicountPer = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeyup", "processCommonDiscount(this);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right; float: right; width: 30%;")
        ctrl.ID = "txtCashDicountPer"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the discount amount input. It uses the same NumbersOnly filter, but each key release
    ''' calls processAmount with no arguments. It is twice as wide as the percentage input (60%
    ''' against 30%).
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtCashDicountAmount() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        txtCashDicountAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeyup", "processAmount();")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right; float: right; width: 60%;")
        ctrl.ID = "txtCashDicountAmount"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the LBLtotal label, right floated with the AmtValue class. Its Text is not set here,
    ''' so it renders empty until page code assigns a value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLBLtotal() As System.Web.UI.WebControls.Label
        Dim result As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        LBLtotal = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LBLtotal"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "text-align: right; float: right;")
        ctrl.CssClass = "AmtValue"
        result = ctrl
        Return result
    End Function
End Class
End Namespace
