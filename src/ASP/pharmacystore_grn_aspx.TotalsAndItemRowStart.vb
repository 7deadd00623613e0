Option Strict On
Option Explicit On


Namespace ASP
Partial Public Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN


    ''' <summary>
    ''' Creates the hidden input held by the page field hidTotBeforeRound. The field is assigned
    ''' before any property is set, so once the control tree is built, code-behind reads and writes
    ''' the same instance that posts back. Value starts as an empty string, so any reader sees ""
    ''' until something assigns it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidTotBeforeRound() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidTotBeforeRound = ctrl
        ctrl.TemplateControl = Me
        ' The type attribute goes through IAttributeAccessor because HtmlInputHidden's Type
        ' property is read-only. This only writes the attribute the control already renders as
        ' hidden.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTotBeforeRound"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the LBLamount label that page code writes an amount into. The label uses the AmtValue
    ''' class and is floated and right-aligned, so figures line up at the right edge of their cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLBLamount() As System.Web.UI.WebControls.Label
        Dim result As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        LBLamount = ctrl
        ctrl.TemplateControl = Me
        ' ApplyStyleSheetSkin runs before ID, CssClass, Style and Text are set. Any
        ' stylesheet-theme skin values are therefore overwritten by the explicit settings below,
        ' not the other way round.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LBLamount"
        ctrl.CssClass = "AmtValue"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "text-align: right; float: right;")
        ' ChrW(160) is a non-breaking space. The span renders with width-holding content instead
        ' of collapsing empty, and keeps it until server code replaces Text with a figure.
        ctrl.Text = ChrW(160)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds LBLtax the same way as LBLamount: skin applied first, then the AmtValue class, right
    ''' float and a non-breaking-space placeholder. Only the field it fills and its ID differ, so
    ''' each total can be written independently.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLBLtax() As System.Web.UI.WebControls.Label
        Dim result As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        LBLtax = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LBLtax"
        ctrl.CssClass = "AmtValue"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "text-align: right; float: right;")
        ctrl.Text = ChrW(160)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds LBLcess on the same pattern as LBLamount and LBLtax. It is assigned to its own field
    ''' so code-behind can set the cess figure on its own.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLBLcess() As System.Web.UI.WebControls.Label
        Dim result As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        LBLcess = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LBLcess"
        ctrl.CssClass = "AmtValue"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "text-align: right; float: right;")
        ctrl.Text = ChrW(160)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds LBLotherAmt on the same right-aligned, AmtValue-styled pattern as the other total
    ''' labels. It starts with a non-breaking space rather than a number.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLBLotherAmt() As System.Web.UI.WebControls.Label
        Dim result As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        LBLotherAmt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LBLotherAmt"
        ctrl.CssClass = "AmtValue"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "text-align: right; float: right;")
        ctrl.Text = ChrW(160)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hidden input behind hidOtherChargeCommon with an empty initial Value. Its posted
    ''' value reaches the server through this field on each postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidOtherChargeCommon() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidOtherChargeCommon = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOtherChargeCommon"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hidden input behind hidITOtherCharge, built exactly like hidOtherChargeCommon.
    ''' The two are separate fields with separate IDs, so their posted values never overwrite each
    ''' other.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidITOtherCharge() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidITOtherCharge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidITOtherCharge"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds DivOfferItem, a clickable div labelled with an F7 key hint. The page field is
    ''' assigned here, so it is only populated once DivFunctionKeys has called this builder.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDivOfferItem() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim result As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        DivOfferItem = ctrl
        ctrl.ID = "DivOfferItem"
        ' The onclick forwards the click to the element whose id is btnForOfferItems by calling
        ' jQuery's click() on it, which runs that element's handlers. If no element with that id
        ' exists, the jQuery call matches nothing and does nothing.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "$('#btnForOfferItems').click();")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "FuctionButtonStyle")
        ' Visible = False stops the server from rendering the div and its child text at all, not
        ' merely hiding it. The onclick and the F7 caption reach the browser only after server
        ' code sets Visible to True on DivOfferItem.
        ctrl.Visible = False
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        ' The single child literal supplies the div's content: a span with the FKey class reading
        ' F7, followed by the caption text, wrapped in whitespace.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    <span class=""FKey"">F7</span>Offer Items" & vbCrLf & "                                                "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the DivFunctionKeys container. Its children are added in render order: a block of
    ''' static markup from the page resource, then the offer-item div, then trailing whitespace.
    ''' Hiding or showing this container therefore affects the offer-item div as well.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDivFunctionKeys() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim result As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        DivFunctionKeys = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivFunctionKeys"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "AmendmendTohide")
        Dim offerItemDiv As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        ' CreateResourceBasedLiteralControl renders a stored block of static markup identified by
        ' the offset and length arguments instead of an inline string. Those two numbers must
        ' match the page's resource exactly, so they are not hand-editable.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(227370, 1522, True))
        ' The offer-item div is built here, between the static block and the trailing literal, so
        ' it renders after the stored markup. The DivOfferItem field is set as a side effect of
        ' this call.
        offerItemDiv = __BuildControlDivOfferItem()
        parser.AddParsedSubObject(offerItemDiv)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                " & vbCrLf & "                                                  " & vbCrLf & "                                                " & vbCrLf & "                                            "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds lblCGSTmain, a fixed caption reading CGST. An inline style gives it small, black,
    ''' normal-weight text, and CssClass is set to an empty string so no class attribute comes from
    ''' this code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblCGSTmain() As System.Web.UI.WebControls.Label
        Dim result As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        lblCGSTmain = ctrl
        ' The skin is applied before the explicit CssClass, Style and Text, so the values below
        ' win over any skin values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblCGSTmain"
        ctrl.CssClass = ""
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "color: #000; font-size: 10px; font-weight: normal;")
        ctrl.Text = "CGST"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds LBLvalueCGST, the right-floated label for the CGST amount. It starts with a
    ''' non-breaking space and has an empty CssClass, unlike the AmtValue total labels.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLBLvalueCGST() As System.Web.UI.WebControls.Label
        Dim result As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        LBLvalueCGST = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LBLvalueCGST"
        ctrl.CssClass = ""
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "text-align: right; float: right;")
        ctrl.Text = ChrW(160)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds LBLvalueSGST, the right-floated label for the SGST amount. It matches LBLvalueCGST
    ''' except that it carries the sgst class, which lets script or CSS target it apart from the
    ''' CGST value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLBLvalueSGST() As System.Web.UI.WebControls.Label
        Dim result As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        LBLvalueSGST = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LBLvalueSGST"
        ctrl.CssClass = "sgst "
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "text-align: right; float: right;")
        ctrl.Text = ChrW(160)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the DivGSTtaxDisplay panel, floated right at 18% width, that shows the CGST caption
    ''' and the CGST and SGST values. Static markup blocks from the page resource and the three
    ''' labels are interleaved by the order of the AddParsedSubObject calls. Moving a call moves
    ''' that label to a different place in the rendered table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDivGSTtaxDisplay() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim result As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        DivGSTtaxDisplay = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivGSTtaxDisplay"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: right;width: 18%;border-radius:0px;padding:0px 32px 0px 0px;margin-top:12px;background-color:transparent;")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "UserName")
        ' Locals hold each label only long enough to add it. The page fields lblCGSTmain,
        ' LBLvalueCGST and LBLvalueSGST are set inside the builders themselves.
        Dim cgstMainLabel, cgstValueLabel, sgstValueLabel As System.Web.UI.WebControls.Label
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        ' The first stored block precedes the CGST caption. The later blocks, at their own offsets
        ' and lengths, sit between the caption and each value label.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(228892, 375, True))
        cgstMainLabel = __BuildControllblCGSTmain()
        parser.AddParsedSubObject(cgstMainLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(229267, 389, True))
        cgstValueLabel = __BuildControlLBLvalueCGST()
        parser.AddParsedSubObject(cgstValueLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(229656, 730, True))
        sgstValueLabel = __BuildControlLBLvalueSGST()
        parser.AddParsedSubObject(sgstValueLabel)
        ' The closing literal ends a td, a tr and a table. The static blocks inserted before it
        ' must open those elements for the panel's markup to stay balanced.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                              </td>" & vbCrLf & "                                                          </tr>" & vbCrLf & "                                                      </table>" & vbCrLf & "                                                   "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hdnMode hidden input with an empty initial Value. Server code reading it on a
    ''' first request sees "".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnMode() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ' Unlike the earlier hidden inputs, this builder does not set TemplateControl. The field
        ' is still assigned before the ID, so code-behind gets the same instance.
        hdnMode = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnMode"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hdnLastEditItem hidden input, initialised to an empty Value like hdnMode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnLastEditItem() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnLastEditItem = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnLastEditItem"
        ctrl.Value = ""
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hdnSavedBatches hidden input. No Value is assigned here, so its content comes
    ''' only from what the browser posts back or from server code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnSavedBatches() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnSavedBatches = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnSavedBatches"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hdnSavedItems hidden input. Like hdnSavedBatches, it gets no initial Value from
    ''' this builder.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnSavedItems() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnSavedItems = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnSavedItems"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hdnpopupbatchmode hidden input with no initial Value. Its field gives
    ''' code-behind access to the posted value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnpopupbatchmode() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnpopupbatchmode = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnpopupbatchmode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hiddenIteCode hidden input. It is built the same way as the other unvalued
    ''' hidden fields, with only the field and ID differing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhiddenIteCode() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hiddenIteCode = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiddenIteCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hiddenItemName hidden input, with no initial Value assigned.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhiddenItemName() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hiddenItemName = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiddenItemName"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds btnshowbatch, a server Button kept out of sight with display: none. Unlike Visible =
    ''' False, this still renders the button into the page, so script can click it and post the form
    ''' back to the server.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnshowbatch() As System.Web.UI.WebControls.Button
        Dim result As System.Web.UI.WebControls.Button
        Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
        btnshowbatch = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnshowbatch"
        ' The style goes through SetAttribute rather than the Style collection, so it is written
        ' as a raw attribute. The skin was applied first and cannot undo it.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the hdnslno hidden input, with no initial Value, reachable from code-behind through
    ''' its field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnslno() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnslno = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnslno"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills whatever container it is given with one block of static markup from the page resource.
    ''' Nothing is created or returned: the passed control receives the literal as a parsed child,
    ''' so the caller decides where the markup renders.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control14(ByVal __ctrl As System.Web.UI.Control)
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(230386, 2017, True))
    End Sub

    ''' <summary>
    ''' Builds the txtForFocus text input placed in each repeater row. It is styled to be
    ''' practically invisible yet still focusable: 1px wide, no border, transparent background, and
    ''' any typed text pushed off-screen by the negative text-indent.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As System.Web.UI.HtmlControls.HtmlInputText
        Dim result As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "forRowChange")
        ' Clicking calls ChangeTxtColor with the input itself, and each key release calls
        ' GotoNextRow with the input and the key event. The trailing return false in onkeyup
        ' cancels the browser's default handling of that event.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "ChangeTxtColor(this);")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeyup", "GotoNextRow(this,event); return false;")
        ' The same ID is reused in every row. Because RepeaterItem is a naming container, each
        ' row's client ID is still unique.
        ctrl.ID = "txtForFocus"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 1px; border:0px none;text-indent:-9999em;background-color:transparent;")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds a 1%-wide table cell that holds the focus input, with whitespace literals before and
    ''' after it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim result As System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableCell = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        ctrl.Width = "1%"
        Dim focusInput As System.Web.UI.HtmlControls.HtmlInputText
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                         "))
        focusInput = __BuildControl__control19()
        parser.AddParsedSubObject(focusInput)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                                    "))
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Creates the literal that shows a row number. DataBoundLiteralControl(2, 1) holds two static
    ''' strings and one bound slot, and renders static 0, then bound 0, then static 1, so the number
    ''' is framed by a newline and indentation on each side.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As System.Web.UI.DataBoundLiteralControl
        Dim result As System.Web.UI.DataBoundLiteralControl
        Dim ctrl As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        ctrl.SetStaticString(0, vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        ' The handler is attached here, so the bound slot stays empty until DataBind runs for the
        ' row.
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control21
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the row-number slot from the repeater item's position, not from the data. ItemIndex is
    ''' zero-based, so the first row shows 1 and the fifth shows 5, even when the data's Slno values
    ''' differ.
    ''' </summary>
    Public Sub __DataBind__control21(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        ' BindingContainer must be a RepeaterItem. If this control is bound anywhere else, CType
        ' throws an InvalidCastException.
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the hidSlno hidden input for a row. It gets its value during data binding rather than
    ''' at build time.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSlno"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control22
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Copies the row's Slno field into the hidden input. Me.Eval evaluates against the data item
    ''' currently being bound, which is this repeater row. Convert.ToString formats with the
    ''' server's current culture and turns Nothing or DBNull into an empty string.
    ''' </summary>
    Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidSaved hidden input, bound per row to the IsSaved field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSaved"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control23
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Writes the row's IsSaved value as text. A Boolean becomes the string Boolean.ToString gives
    ''' ("True" or "False"), and a null or DBNull field becomes an empty value.
    ''' </summary>
    Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("IsSaved"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidRemoved hidden input, bound per row to the IsRemoved field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidRemoved"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control24
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Writes IsRemoved for the current row using the same culture-aware conversion as the other
    ''' row flags.
    ''' </summary>
    Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("IsRemoved"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidEdited hidden input, bound per row to the IsEdited field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidEdited"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control25
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Writes IsEdited for the current row. The cast of BindingContainer requires this input to sit
    ''' inside a repeater item.
    ''' </summary>
    Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("IsEdited"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the 4%-wide row-number cell. It holds the visible 1-based row number followed by
    ''' hidden inputs for Slno, IsSaved, IsRemoved and IsEdited, in that order, each separated by
    ''' whitespace literals. The highlightTR class and pointer cursor mark it as clickable.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim result As System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableCell = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "highlightTR")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 4%; cursor: pointer;")
        ' The number literal is built first and added first, so the visible number renders before
        ' the hidden inputs.
        Dim slnoLiteral As System.Web.UI.DataBoundLiteralControl = __BuildControl__control21()
        Dim slnoHidden, savedHidden, removedHidden, editedHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(slnoLiteral)
        slnoHidden = __BuildControl__control22()
        parser.AddParsedSubObject(slnoHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
        savedHidden = __BuildControl__control23()
        parser.AddParsedSubObject(savedHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
        removedHidden = __BuildControl__control24()
        parser.AddParsedSubObject(removedHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
        editedHidden = __BuildControl__control25()
        parser.AddParsedSubObject(editedHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
        ' Control.DataBind raises the cell's own DataBinding before binding its children. The
        ' data-slno attribute is therefore set before the hidden inputs receive their values.
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control20
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Puts the row's Slno into the cell's data-slno attribute, so the value is available in the
    ''' rendered markup as well as in the hidSlno input.
    ''' </summary>
    Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlTableCell = CType(sender, System.Web.UI.HtmlControls.HtmlTableCell)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("data-slno", System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the literal that displays the row's TypeName. It uses the same two-static, one-bound
    ''' layout as the row-number literal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As System.Web.UI.DataBoundLiteralControl
        Dim result As System.Web.UI.DataBoundLiteralControl
        Dim ctrl As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        ctrl.SetStaticString(0, vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control27
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills the display slot with TypeName, converted with the current culture. A missing or
    ''' DBNull value shows as empty text.
    ''' </summary>
    Public Sub __DataBind__control27(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("TypeName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the hidTypeName hidden input, which carries the same TypeName value that the literal
    ''' displays.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTypeName"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control28
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Sets the input's Value from the row's TypeName, so the displayed name is also posted back
    ''' with the form.
    ''' </summary>
    Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("TypeName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidTypeCode hidden input, bound per row to the TypeCode field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim result As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTypeCode"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control29
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Sets the input's Value from TypeCode. No visible text is shown for the code, so this input
    ''' is the only place it appears in the row.
    ''' </summary>
    Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Me.Eval("TypeCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the 10%-wide type cell: the visible TypeName literal, then the hidden TypeName and
    ''' TypeCode inputs. Like the row-number cell, it is marked with highlightTR and a pointer
    ''' cursor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim result As System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableCell = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "highlightTR")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 10%; cursor: pointer;")
        Dim typeNameLiteral As System.Web.UI.DataBoundLiteralControl = __BuildControl__control27()
        Dim typeNameHidden, typeCodeHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(typeNameLiteral)
        typeNameHidden = __BuildControl__control28()
        parser.AddParsedSubObject(typeNameHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
        typeCodeHidden = __BuildControl__control29()
        parser.AddParsedSubObject(typeCodeHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
        ' This handler fires before the child controls are bound, following the same order as the
        ' row-number cell.
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control26
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Gives this cell the same data-slno attribute as the row-number cell. Every cell built this
    ''' way therefore carries the row's Slno.
    ''' </summary>
    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlTableCell = CType(sender, System.Web.UI.HtmlControls.HtmlTableCell)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("data-slno", System.Convert.ToString(Me.Eval("Slno"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates another row literal with one bound slot between two whitespace strings. The
    ''' __DataBind__control31 handler fills that slot when the row is data-bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As System.Web.UI.DataBoundLiteralControl
        Dim result As System.Web.UI.DataBoundLiteralControl
        Dim ctrl As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        ctrl.SetStaticString(0, vbCrLf & "                                                            ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control31
        result = ctrl
        Return result
    End Function
End Class
End Namespace
