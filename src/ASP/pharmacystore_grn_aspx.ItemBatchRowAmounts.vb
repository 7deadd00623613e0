' Builds part of a Repeater row template and fills it from the row's data item when the row is
' data-bound. There are two kinds of builder. One creates a DataBoundLiteralControl whose two
' static strings close one table cell and open the next around a single bound slot. The other
' creates an HtmlInputHidden with a fixed ID. Every builder attaches a DataBinding handler that
' reads one field of the current data item through Eval and writes it, formatted with the current
' culture, either into the literal's slot for display or into the hidden input's value so the
' figure travels back with the form. Cell order across the row is set where these builders are
' added to the template; __BuildControl__control96 is the builder here that assembles its own
' children.
Option Explicit On
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Namespace ASP
Partial Class pharmacystore_grn_aspx
    Inherits Global.PharmacyStore_GRN

    ''' <summary>
    ''' Runs when its hidden input is data-bound and stores the row's ActualFreeQty as the input's
    ''' value. The CType of BindingContainer to RepeaterItem throws InvalidCastException if the
    ''' input is ever bound under a different container, so the input has to stay inside the
    ''' Repeater's item template. Eval resolves against the data item of the row currently being
    ''' bound and throws InvalidOperationException outside a data-binding context.
    ''' </summary>
    Public Sub __DataBinding__control83(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString with CurrentCulture formats by the request thread's culture, so 12.5 is
        ' written as "12,5" under a culture whose decimal separator is a comma. A DBNull or
        ' Nothing field yields an empty string, which leaves the hidden value blank rather than
        ' failing.
        target.Value = System.Convert.ToString(Eval("ActualFreeQty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the literal that shows FreeQtyUnit. DataBoundLiteralControl(2, 1) reserves two
    ''' static strings and one data-bound string and renders them alternately: static 0, then bound
    ''' 0, then static 1. DebuggerNonUserCode makes the debugger step over this builder.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control84() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        Dim __output As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' Static string 0 renders before the value. It holds line breaks, the closing </td> of the
        ' preceding cell and the opening <td> of a new one, so the FreeQtyUnit text lands inside
        ' the new cell.
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        ' Static string 1 follows the value and is only whitespace, so whatever the template
        ' places next stays inside the same cell until the next literal closes it.
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        ' Until this handler runs, the bound slot is empty and only the surrounding markup
        ' renders; the value appears only after the Repeater data-binds the row.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control84
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Fills slot 0, the only slot the constructor reserved, with the FreeQtyUnit text. If the data
    ''' item has no FreeQtyUnit member, DataBinder.Eval throws HttpException instead of producing an
    ''' empty string.
    ''' </summary>
    Public Sub __DataBind__control84(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("FreeQtyUnit"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input with ID hidFreeQtyUnit. RepeaterItem is a naming container, so the
    ''' rendered id and name gain a per-row prefix; the same ID repeats in every row without
    ''' clashing, and a posted value can be matched to its row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control85() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFreeQtyUnit"
        ' The handler sets Value during data-binding; on a postback where the Repeater is not
        ' re-bound, the value instead comes from the posted form or view state.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control85
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Copies FreeQtyUnit into the hidden value. Only form fields post back and the literal's
    ''' displayed text does not, so the hidden copy carries the figure to the server.
    ''' </summary>
    Public Sub __DataBinding__control85(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("FreeQtyUnit"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the literal that shows FreeQty. It has the same shape as the FreeQtyUnit literal,
    ''' except that static string 0 starts with one line break instead of two and indents the new
    ''' &lt;td&gt; differently, which affects only whitespace.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control86() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        Dim __output As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' Closes the cell opened by the previous literal before opening the FreeQty cell. Moving
        ' this literal ahead of that one in the template would misnest the table cells.
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control86
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Writes FreeQty as display text into slot 0. It uses the same culture-dependent formatting as
    ''' the hidden copy, so the two strings match for any given request.
    ''' </summary>
    Public Sub __DataBind__control86(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("FreeQty"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidFreeQty, which carries the same FreeQty value as the display
    ''' literal so that the number posts back.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control87() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidFreeQty"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control87
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds FreeQty into hidFreeQty. A Decimal keeps its scale through Convert.ToString, so 5.00
    ''' is written as "5.00", not "5".
    ''' </summary>
    Public Sub __DataBinding__control87(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("FreeQty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the literal that shows Rate, opening a fresh cell after closing the FreeQty cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control88() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        Dim __output As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control88
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Writes Rate into slot 0. For example, a Decimal rate of 125.50 renders as "125.50" under a
    ''' culture using a dot and as "125,50" under one using a comma. Code that parses the posted
    ''' hidden copy has to use the same culture.
    ''' </summary>
    Public Sub __DataBind__control88(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("Rate"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidRate, which holds the Rate value so that it posts back with its
    ''' row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control89() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidRate"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control89
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds Rate into hidRate with the same formatting as the displayed text.
    ''' </summary>
    Public Sub __DataBinding__control89(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("Rate"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the literal that shows DisPer. The extra leading space before its &lt;td&gt; is
    ''' whitespace only and does not change the rendered table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control90() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        Dim __output As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                 <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control90
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Writes DisPer into slot 0 of the literal.
    ''' </summary>
    Public Sub __DataBind__control90(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("DisPer"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidDisPer, which holds the DisPer value for postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control91() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidDisPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control91
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds DisPer into hidDisPer; an empty DBNull field yields an empty value.
    ''' </summary>
    Public Sub __DataBinding__control91(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("DisPer"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the literal that shows DisAmt, closing the DisPer cell and opening its own cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control92() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        Dim __output As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control92
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Writes DisAmt into slot 0 of the literal.
    ''' </summary>
    Public Sub __DataBind__control92(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("DisAmt"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidDisAmt, which holds the DisAmt value for postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control93() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidDisAmt"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control93
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds DisAmt into hidDisAmt.
    ''' </summary>
    Public Sub __DataBinding__control93(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("DisAmt"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the literal that shows CGSTrate. The cell it opens carries class="cgstigst", which
    ''' gives stylesheets or scripts a selector for it. Because the cell is plain markup with no
    ''' server ID, server code cannot reach the cell itself, only the controls inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control94() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        Dim __output As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' The doubled quotes are Visual Basic's escape for a quote inside a string, so the HTML
        ' receives class="cgstigst".
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            <td class=""cgstigst"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                               ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                               ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control94
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Writes CGSTrate into slot 0 of the literal.
    ''' </summary>
    Public Sub __DataBind__control94(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("CGSTrate"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidCGSTrate, which holds the CGSTrate value for postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control95() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidCGSTrate"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control95
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds CGSTrate into hidCGSTrate.
    ''' </summary>
    Public Sub __DataBinding__control95(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("CGSTrate"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the literal for SGSTrate that sits inside the server-side cell tdSGSTRate. Its
    ''' static strings hold no &lt;/td&gt; or &lt;td&gt;, because that cell renders its own tags.
    ''' The leading space keeps the rate text separated from the preceding markup.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control97() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        Dim __output As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.SetStaticString(0, " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                               ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                               ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control97
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Writes SGSTrate into slot 0 of the literal inside tdSGSTRate.
    ''' </summary>
    Public Sub __DataBind__control97(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("SGSTrate"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidSGSTrate, which __BuildControl__control96 places inside
    ''' tdSGSTRate after the rate text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control98() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidSGSTrate"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control98
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds SGSTrate into hidSGSTrate.
    ''' </summary>
    Public Sub __DataBinding__control98(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("SGSTrate"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the SGST rate cell as an HtmlTableCell rather than as literal markup. The cell is
    ''' therefore an object in the control tree that renders its own opening and closing td tags,
    ''' with a per-row-prefixed id derived from tdSGSTRate and class "sgst". Server code can reach
    ''' it per row through the RepeaterItem.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control96() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        Dim __parser As System.Web.UI.IParserAccessor
        Dim __output As System.Web.UI.HtmlControls.HtmlTableCell
        ' Passing "td" makes the cell render as a data cell rather than as a header cell.
        __ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        __ctrl.TemplateControl = Me
        __ctrl.ID = "tdSGSTRate"
        __ctrl.Attributes("class") = "sgst"
        ' Children are added as the rate literal, then the hidden input, then trailing whitespace.
        ' They render in that order, so the visible SGSTrate text comes before its hidden copy
        ' inside the cell.
        Dim __ctrl2 As System.Web.UI.DataBoundLiteralControl
        __ctrl2 = __BuildControl__control97()
        __parser = __ctrl
        __parser.AddParsedSubObject(__ctrl2)
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = __BuildControl__control98()
        __parser = __ctrl
        ' Adding the hidden input to the cell makes it a child of the cell. Its naming container
        ' is still the RepeaterItem, so its client id keeps the same per-row prefix as the other
        ' hidden inputs.
        __parser.AddParsedSubObject(__ctrl1)
        __parser = __ctrl
        ' This trailing LiteralControl is not data-bound. It only supplies the indentation that
        ' renders before the cell's own closing tag.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                            "))
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Creates the literal that shows TaxAmt. Unlike the earlier literals, its static string 0
    ''' opens a cell without closing one. It therefore relies on whatever precedes it in the row
    ''' having closed its own cell, as the server-side tdSGSTRate cell does.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control99() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        Dim __output As System.Web.UI.DataBoundLiteralControl
        __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' The empty style attribute renders literally as style="" and has no effect on layout.
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                <td style="""">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control99
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Writes TaxAmt into slot 0 of the literal.
    ''' </summary>
    Public Sub __DataBind__control99(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("TaxAmt"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidTaxAmt, which holds the TaxAmt value so that it posts back
    ''' alongside the displayed amount.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control100() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidTaxAmt"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control100
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds TaxAmt into hidTaxAmt.
    ''' </summary>
    Public Sub __DataBinding__control100(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("TaxAmt"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidPurTaxPer. PurTaxPer reaches the page only as this hidden value;
    ''' none of the literals here display it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control101() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidPurTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control101
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds PurTaxPer into hidPurTaxPer.
    ''' </summary>
    Public Sub __DataBinding__control101(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("PurTaxPer"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidSaleTaxPer. SaleTaxPer is carried per row without a visible copy
    ''' among these controls.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control102() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidSaleTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control102
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds SaleTaxPer into hidSaleTaxPer.
    ''' </summary>
    Public Sub __DataBinding__control102(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("SaleTaxPer"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidMrpTaxPer, which holds MrpTaxPer for the row with no displayed
    ''' counterpart here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control103() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidMrpTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control103
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds MrpTaxPer into hidMrpTaxPer.
    ''' </summary>
    Public Sub __DataBinding__control103(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("MrpTaxPer"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidCGSTratio, which holds CGSTratio as a hidden-only per-row value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control104() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidCGSTratio"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control104
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds CGSTratio into hidCGSTratio.
    ''' </summary>
    Public Sub __DataBinding__control104(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("CGSTratio"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidSGSTratio, which holds SGSTratio as a hidden-only per-row value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control105() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidSGSTratio"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control105
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds SGSTratio into hidSGSTratio.
    ''' </summary>
    Public Sub __DataBinding__control105(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("SGSTratio"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidCGSTper, which holds CGSTper as a hidden-only per-row value,
    ''' separate from the displayed CGSTrate.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control106() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidCGSTper"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control106
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds CGSTper into hidCGSTper.
    ''' </summary>
    Public Sub __DataBinding__control106(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("CGSTper"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidSGSTper, which holds SGSTper as a hidden-only per-row value,
    ''' separate from the displayed SGSTrate.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control107() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidSGSTper"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control107
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds SGSTper into hidSGSTper.
    ''' </summary>
    Public Sub __DataBinding__control107(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Eval("SGSTper"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the hidden input hidAlias. Unlike the other hidden inputs, its ID does not repeat
    ''' the name of the field it carries, so code reading the posted form must look for hidAlias,
    ''' not TAlias.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control108() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __output As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidAlias"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control108
        __output = __ctrl
        Return __output
    End Function

    ''' <summary>
    ''' Binds the data item's TAlias member into hidAlias. Renaming either the field or the control
    ''' ID without the other breaks the link between them.
    ''' </summary>
    Public Sub __DataBinding__control108(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' TAlias goes through the same culture-aware Convert.ToString as the numeric fields. A
        ' string value passes through unchanged, and DBNull becomes an empty value.
        target.Value = System.Convert.ToString(Eval("TAlias"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
