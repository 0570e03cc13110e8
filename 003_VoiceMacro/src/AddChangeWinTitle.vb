''' <summary>
''' Adds or edits a change-window-title action in AddMacro.CurrentCommand.MacroActions. Saving
''' either appends a new action or overwrites the one at the grid row selected in
''' AddMacro.dgSubComds, then refreshes AddMacro through UpdateMe and closes. The caller must set
''' AddNew before showing the form. The placeholder menu is rebuilt on show and on each opening, and
''' its items insert text into txtTitle through HandleTextBoxCTM.
''' </summary>
Public Class AddChangeWinTitle

    Public AddNew As Boolean


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' The upper bound Length grows the array by one, so 3 actions (indexes 0..2)
                ' become 4, and the new slot is index 3, which is Length - 1.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ChangeWindowTitle.Title = txtTitle.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = ActionType.ActionChgWindowTitle
            AddMacro.UpdateMe(True, False)
        Else
            'We have to modify the action
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ChangeWindowTitle.Title = txtTitle.Text
            ' Edit mode needs a selected row, and the first selected row's index is used directly
            ' as the array index.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = ActionType.ActionChgWindowTitle
            AddMacro.UpdateMe(False, False)
        End If

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddChangeWinTitle_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If AddNew Then
            Me.Text = "Add Change window title action"
        Else
            Me.Text = "Edit Change window title action"
        End If

        txtTitle.ContextMenu = Nothing
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)

    End Sub

    Private Sub txtText_MouseDown(sender As Object, e As MouseEventArgs) Handles txtTitle.MouseDown
        txtTitle.Focus()
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(txtTitle, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleTextBoxCTM(txtTitle, sender.Tag, sender.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Clearing the menu first keeps repeated openings from piling up duplicate placeholder
        ' items.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
