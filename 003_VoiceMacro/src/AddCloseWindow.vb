''' <summary>
''' Dialog that adds a close-window action to AddMacro.CurrentCommand or edits an existing one.
''' AddNew decides the path: on save, add mode appends a new element to MacroActions, while edit
''' mode overwrites the element at the row selected in AddMacro.dgSubComds. Either way
''' AddMacro.UpdateMe is then called with the AddNew flag. On show, the title is set, the
''' placeholder menu is filled and the target list is built by calling the drop-down handler
''' directly.
''' </summary>
Public Class AddCloseWindow
    Public AddNew As Boolean

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ' ReDim with bound 0 creates a one-element array for a command with no actions
                ' yet.
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' Using Length as the new upper bound grows the array by one, e.g. Length 3 gives
                ' indices 0..3, and the new slot 3 is Length - 1.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).CloseWindow.WindowName = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroTypes.CloseWindow
            AddMacro.UpdateMe(True, False)
        Else
            ' Edit mode assumes grid row order matches MacroActions order and that a row is
            ' selected.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).CloseWindow.WindowName = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroTypes.CloseWindow
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddCloseWindow_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Add close window action"
        Else
            Me.Text = "Edit close window action"
        End If
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)

        cbTarget_DropDown(Me, Nothing)
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        ' An empty target is ignored, and a non-empty one closes the window immediately.
        If cbTarget.Text <> "" Then
            CloseWindow(cbTarget.Text)
        End If
    End Sub

    Private Sub cbTarget_DropDown(sender As Object, e As EventArgs) Handles cbTarget.DropDown
        ' Typed text is saved first because clearing the items and text erases it.
        Dim typed As String = cbTarget.Text
        cbTarget.Items.Clear()
        cbTarget.Text = ""
        Dim editText As String = ""
        If AddNew = False Then
            editText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).CloseWindow.WindowName
            cbTarget.Items.Add(editText)
        End If
        If editText <> "[Active window]" Then
            cbTarget.Items.Add("[Active window]")
        End If
        Dim tmpOpenWins As List(Of OpenWins) = getAllVisibleWindows(True, False)
        For Each OpW As OpenWins In tmpOpenWins
            If OpW.Title <> editText Then
                cbTarget.Items.Add(OpW.Title)
            End If
        Next
        ' Only a real drop-down restores typed text, since the Shown handler passes Me as sender.
        If sender Is cbTarget AndAlso typed <> "" Then
            cbTarget.Text = typed
        ElseIf AddNew = False And editText <> "" Then
            cbTarget.SelectedText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).CloseWindow.WindowName
        Else
            ' In add mode index 0 is "[Active window]", the first item added.
            cbTarget.SelectedIndex = 0
        End If
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleComboBoxCTM(cbTarget, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleComboBoxCTM(cbTarget, sender.Tag, sender.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' The menu is rebuilt each time it opens, which keeps its items up to date.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
