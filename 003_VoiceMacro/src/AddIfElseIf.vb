''' <summary>
''' Dialog that writes one If or Else If step into the macro open in AddMacro. The caller sets
''' AddNew before ShowDialog. Shown then either clears the controls or keeps the ones the caller
''' filled in. Save appends an element to AddMacro.CurrentCommand.MacroActions or overwrites the row
''' selected in AddMacro.dgSubComds, and AddMacro.UpdateMe then refreshes the list. The placeholder
''' menu inserts its entries into the condition box.
''' </summary>
Public Class AddIfElseIf

    Public AddNew As Boolean

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' A blank condition leaves the dialog open and stores nothing; otherwise the trimmed text
        ' is what gets stored.
        If txtCondition.Text.Trim = "" Then Exit Sub

        Dim index As Integer
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' Using the old Length as the new upper bound adds exactly one element: 3 steps
                ' become 4, and index 3 receives the condition.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            index = AddMacro.CurrentCommand.MacroActions.Length - 1
        Else
            index = AddMacro.dgSubComds.SelectedRows(0).Index
        End If
        ' IfOrElseIf True is an If, False an Else If.
        With AddMacro.CurrentCommand.MacroActions(index)
            .IfElseIf.Condition = txtCondition.Text.Trim
            .IfElseIf.IfOrElseIf = rbIf.Checked
            .MacroType = Main.MacroType.IfElseIf
        End With
        AddMacro.UpdateMe(AddNew, False)

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddIfElseIf_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Add If condition"
            txtCondition.Text = ""
            rbIf.Checked = True
        Else
            ' The caller has set the condition and the If / Else If choice.
            Me.Text = "Edit If condition"
        End If
        txtCondition.Focus()
        ' Mono's text box shows its own Cut/Copy/Paste menu, not the placeholder menu, while it
        ' has one.
        txtCondition.ContextMenu = Nothing
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(txtCondition, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleTextBoxCTM(txtCondition, sender.Tag, sender.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Cleared first so entries from an earlier opening are not listed twice.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
