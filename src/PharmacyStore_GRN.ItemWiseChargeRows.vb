Partial Public Class PharmacyStore_GRN
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Add, delete, clear and edit for the item-wise other charges popup. As for the common charges, the
    ''' list is rebuilt from the hidden fields of the rendered rows on each command.
    ''' </summary>
    Protected Sub rptOtherChargesForItem_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles rptOtherChargesForItem.ItemCommand
        Try
            Dim reptr As Repeater = rptOtherChargesForItem
            ' The footer is the last child of the repeater, and its first control holds the entry
            ' fields named txtF… and hidF…. ctlF is read before any DataBind. A rebind rebuilds
            ' the footer, so this reference would then point at the old one.
            Dim ctlF As Control = reptr.Controls(reptr.Controls.Count - 1).Controls(0)
            ' The columns are untyped, so every value is stored as text, Slno included. That is
            ' why the Select filters below quote Slno as a string.
            Dim dt As New DataTable
            Dim dr As DataRow
            dt.Columns.Add("Slno")
            dt.Columns.Add("ChargesName")
            dt.Columns.Add("ChargesCode")
            dt.Columns.Add("ChargesAlias")
            dt.Columns.Add("Amount")
            ' Rows are renumbered from 1; DeleteRow leaves out the row of the command argument.
            For i As Integer = 0 To reptr.Items.Count - 1
                ' Each kept row is numbered from dt.Rows.Count, so skipping the deleted row closes
                ' the gap. For example, deleting row 2 of rows 1, 2 and 3 leaves rows 1 and 2, and
                ' the old row 3 is now numbered 2.
                If e.CommandName = "DeleteRow" AndAlso e.CommandArgument = CType(reptr.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value Then Continue For
                dr = dt.NewRow
                dr.Item("Slno") = dt.Rows.Count + 1
                dr.Item("ChargesName") = CType(reptr.Items(i).FindControl("hidChargesName"), HtmlInputHidden).Value
                dr.Item("ChargesCode") = CType(reptr.Items(i).FindControl("hidChargesCode"), HtmlInputHidden).Value
                dr.Item("ChargesAlias") = CType(reptr.Items(i).FindControl("hidAlias"), HtmlInputHidden).Value
                dr.Item("Amount") = CType(reptr.Items(i).FindControl("hidAmount"), HtmlInputHidden).Value
                dt.Rows.Add(dr)
            Next
            Select Case e.CommandName
                Case "AddRow"
                    ' If either field is blank, a warning shows and the method exits before any
                    ' rebind, so the rows on screen stay as they were rendered.
                    If CType(ctlF.FindControl("txtFChargesName"), HtmlInputText).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Charge cannot be blank');", True)
                        CType(ctlF.FindControl("txtFChargesName"), HtmlInputText).Focus()
                        Exit Sub
                    ElseIf CType(ctlF.FindControl("txtFamount"), HtmlInputText).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Amount cannot be blank');", True)
                        CType(ctlF.FindControl("txtFamount"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    ' hidFitemSlno is filled by EditRow. It is matched against the Slno values
                    ' that the loop above has just renumbered.
                    Dim editRows() As DataRow = dt.Select("Slno='" & CType(ctlF.FindControl("hidFitemSlno"), HtmlInputHidden).Value & "'")
                    ' An edit needs both a matching row and the "E" mode. The mode is cleared
                    ' here, so the next AddRow adds a row instead of editing one.
                    If editRows.Length <> 0 And hdnOtherChargesForItemMode.Value = "E" Then
                        hdnOtherChargesForItemMode.Value = ""
                        dr = editRows(0)
                    ElseIf dt.Select("ChargesName='" & CType(ctlF.FindControl("txtFChargesName"), HtmlInputText).Value.Replace("'", "''") & "'").Count = 0 Then
                        dr = dt.NewRow
                        dr.Item("Slno") = dt.Rows.Count + 1
                        dt.Rows.Add(dr)
                    Else
                        _genFun.RunScript(Me, "ShowError('Warning','Selected charge already added');", False)
                        CType(ctlF.FindControl("txtFChargesName"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    dr.Item("ChargesName") = CType(ctlF.FindControl("txtFChargesName"), HtmlInputText).Value
                    dr.Item("ChargesCode") = CType(ctlF.FindControl("hidFChargesCode"), HtmlInputHidden).Value
                    dr.Item("ChargesAlias") = CType(ctlF.FindControl("hidFAlias"), HtmlInputHidden).Value
                    dr.Item("Amount") = CType(ctlF.FindControl("txtFamount"), HtmlInputText).Value
                    reptr.DataSource = dt
                    reptr.DataBind()
                    ' The footer is looked up again because DataBind replaced the one held in
                    ' ctlF.
                    reptr.Controls(reptr.Controls.Count - 1).Controls(0).FindControl("txtFChargesName").Focus()
                Case "DeleteRow"
                    ' The loop above already left out the deleted row, so rebinding the rebuilt
                    ' table is all this needs.
                    reptr.DataSource = dt
                    reptr.DataBind()
                Case "ClearTxt"
                    ' Only the footer fields are emptied. hdnOtherChargesForItemMode keeps
                    ' whatever value it had.
                    CType(ctlF.FindControl("txtFChargesName"), HtmlInputText).Value = ""
                    CType(ctlF.FindControl("hidFChargesName"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("hidFChargesCode"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("hidFAlias"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("txtFamount"), HtmlInputText).Value = ""
                    CType(ctlF.FindControl("hidFamount"), HtmlInputHidden).Value = ""
                    CType(ctlF.FindControl("hidFitemSlno"), HtmlInputHidden).Value = ""
                Case "EditRow"
                    ' The next AddRow overwrites the row whose Slno is copied into hidFitemSlno.
                    hdnOtherChargesForItemMode.Value = "E"
                    ' Slno values are unique after renumbering, so at most one row matches and
                    ' fills the footer fields.
                    For Each row As DataRow In dt.Select("Slno='" & e.CommandArgument & "'")
                        CType(ctlF.FindControl("txtFChargesName"), HtmlInputText).Value = row("ChargesName")
                        CType(ctlF.FindControl("hidFChargesName"), HtmlInputHidden).Value = row("ChargesName")
                        CType(ctlF.FindControl("hidFChargesCode"), HtmlInputHidden).Value = row("ChargesCode")
                        CType(ctlF.FindControl("hidFAlias"), HtmlInputHidden).Value = row("ChargesAlias")
                        CType(ctlF.FindControl("txtFamount"), HtmlInputText).Value = row("Amount")
                        CType(ctlF.FindControl("hidFamount"), HtmlInputHidden).Value = row("Amount")
                        CType(ctlF.FindControl("hidFitemSlno"), HtmlInputHidden).Value = row("Slno")
                    Next
                    ctlF.FindControl("txtFChargesName").Focus()
            End Select
        Catch ex As Exception
            ' Any exception raised above ends here with one generic warning and a log entry.
            _genFun.RunScript(Me, "ShowError('Warning','Unable to add/update item');", True)
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
