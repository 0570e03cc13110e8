''' <summary>
''' Creates or edits a macro action that finds a window by its title and activates it, stored in
''' AddMacro.CurrentCommand.MacroActions. The caller sets AddNew before showing the form: True
''' appends a new action, and False edits the action at the row selected in AddMacro.dgSubComds. On
''' show, the form fills the placeholder menu and loads the target list. Save writes the combo text
''' with MacroType 4, refreshes AddMacro through UpdateMe and closes the form.
''' </summary>
Public Class AddFindWindowAndActivate
    ''' <summary>
    ''' When False, a row must be selected in AddMacro.dgSubComds, because SelectedRows(0) is read
    ''' on show and on save.
    ''' </summary>
    Public AddNew As Boolean

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' The current Length is used as the new upper bound, so the array grows by one.
                ' For example, with 3 actions the indices become 0..3, and the new slot is index
                ' 3, which is Length - 1 below.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).FindWindowAndActivate = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = 4
            AddMacro.UpdateMe(True, False)
        Else
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).FindWindowAndActivate = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = 4
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddFindWindowAndActivate_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Find a window and activate"
        Else
            Me.Text = "Edit find a window and activate"
        End If
        ctmPlaceHolders.Items.Clear()
        Modules.FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
        ' Passing Me as sender makes the check further down skip restoring typed text, so the
        ' first load shows the stored or first title.
        cbTarget_DropDown(Me, Nothing)
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Modules.FindWindowAndActivate(cbTarget.Text)
    End Sub
    Private Sub cbTarget_DropDown(sender As Object, e As EventArgs) Handles cbTarget.DropDown
        Dim typed = cbTarget.Text
        cbTarget.Items.Clear()
        cbTarget.Text = ""

        Dim win = ""
        If AddNew = False Then
            ' The stored title goes first, and the loop below skips any window with the same title
            ' so it is not listed twice.
            win = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).FindWindowAndActivate
            cbTarget.Items.Add(win)
        End If

        Dim openWindows = getAllVisibleWindows(True, False)
        For Each i In openWindows
            If i.Title = win Then Continue For
            cbTarget.Items.Add(i.Title)
        Next
        ' Only a dropdown opened by the user keeps what was typed, since the item refill above
        ' cleared the text.
        If sender Is cbTarget AndAlso typed <> "" Then
            cbTarget.Text = typed
        ElseIf AddNew = False And win <> "" Then
            cbTarget.SelectedText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).FindWindowAndActivate
        Else
            cbTarget.SelectedIndex = 0
        End If
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        Modules.HandleComboBoxCTM(cbTarget, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        Modules.HandleComboBoxCTM(cbTarget, sender.Tag, sender.Text)
    End Sub
    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' The menu is cleared before it is refilled, so repeated openings don't stack duplicate
        ' entries.
        ctmPlaceHolders.Items.Clear()
        Modules.FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
