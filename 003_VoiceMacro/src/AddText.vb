' Dialog for creating or editing one insert-text macro action. Before showing it, the caller sets
' AddNew and InsertTextAction. In edit mode, Shown loads the action into the controls. OK writes
' the control values back into InsertTextAction, then either appends it to
' AddMacro.CurrentCommand.MacroActions or overwrites the entry for the grid's selected row, and
' refreshes AddMacro through UpdateMe. A placeholder menu inserts tokens into the text box through
' HandleTextBoxCTM.
Imports System.ComponentModel

Public Class AddText
    ''' <summary>
    ''' True means OK appends a new action. False means it replaces the action at the selected grid
    ''' row.
    ''' </summary>
    Public AddNew As Boolean
    ''' <summary>
    ''' Shown reads this in edit mode and OK writes to it, so it must be set before the form is
    ''' shown.
    ''' </summary>
    Public InsertTextAction As InsertTextAction
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Empty text keeps the dialog open and saves nothing.
        If txtText.Text = "" Then Exit Sub
        InsertTextAction.Text = txtText.Text
        InsertTextAction.UseKeyboard = cbUseKeyboard.Checked
        InsertTextAction.UseAlternative = cbUseAlternative.Checked
        InsertTextAction.ClickDuration = nudClickDuration.Value
        InsertTextAction.ClickDelay = nudClickDelay.Value
        If AddNew = True Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' Using the old Length as the new upper bound grows the array by one. For example,
                ' three entries (indices 0 to 2) become four, and the new slot is index 3, which
                ' is Length - 1.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).InsertText = InsertTextAction
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = modePluginActions.InsertText
            AddMacro.UpdateMe(True, False)
        Else
            ' This assumes a grid row is selected and that its index matches the action's array
            ' position.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).InsertText = InsertTextAction
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = modePluginActions.InsertText
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddText_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If AddNew = True Then
            Me.Text = "Add Insert text action"
            cbUseKeyboard.Checked = False
        Else
            Me.Text = "Edit Insert text action"
            txtText.Text = InsertTextAction.Text
            cbUseKeyboard.Checked = InsertTextAction.UseKeyboard
            cbUseAlternative.Checked = InsertTextAction.UseAlternative
            nudClickDuration.Value = InsertTextAction.ClickDuration
            nudClickDelay.Value = InsertTextAction.ClickDelay
        End If

        txtText.ContextMenu = Nothing
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    Private Sub txtValue_MouseDown(sender As Object, e As MouseEventArgs) Handles txtText.MouseDown
        txtText.Focus()
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(txtText, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        ' Sender is late-bound here, so Tag and Text are read from whichever submenu item raised
        ' the click.
        HandleTextBoxCTM(txtText, sender.Tag, sender.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' The menu is cleared before it is refilled, so repeated openings do not stack duplicate
        ' items.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    Private Sub txtText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtText.KeyDown
        If e.Control And e.KeyCode = Keys.A Then
            txtText.SelectAll()
            ' Suppressing the key press keeps Ctrl+A from reaching the text box after the
            ' selection is made.
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub
End Class
