''' <summary>
''' A dialog for adding or editing a Send Virtual Keys macro action, working on the SendVirtualKeys
''' object that the caller sets along with AddNew before showing it. When shown, it fills its
''' controls from that object if editing, and fills the placeholder menu. On OK, it copies the
''' controls back into the object and then writes it into AddMacro.CurrentCommand.MacroActions,
''' either appended as a new slot or written over the row selected in AddMacro.dgSubComds. It then
''' refreshes AddMacro.
''' </summary>
Public Class AddSendVirtualKeys
    Public AddNew As Boolean
    Public SendVirtualKeys As Main.SendVirtualKeysAction

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        SendVirtualKeys.KeyCodes = txtText.Text
        SendVirtualKeys.ClickDuration = CInt(nudClickDuration.Value)
        SendVirtualKeys.ClickDelay = CInt(nudClickDelay.Value)
        SendVirtualKeys.SendToAnotherWindow = cbUseTargetWindow.Checked
        SendVirtualKeys.TargetWindow = cbTarget.Text
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' ReDim Preserve to the current Length grows the array by one. For example, length
                ' 3 gives upper bound 3, so the length becomes 4 and the empty slot is index 3.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            ' The new action always sits in the last slot, which the ReDim just created.
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).SendVirtualKeys = SendVirtualKeys
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.Macro_Types.SendVirtualKeys
            AddMacro.UpdateMe(True, False)
        Else
            ' The selected row's index in dgSubComds is used as the position in MacroActions. A
            ' row must be selected, and rows must keep the same order as the actions.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SendVirtualKeys = SendVirtualKeys
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.Macro_Types.SendVirtualKeys
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On add, the controls keep their designer defaults, and only the title changes.
    ''' </summary>
    Private Sub AddText_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If AddNew Then
            Me.Text = "Add Send Virtual Keys action"
        Else
            Me.Text = "Edit Send Virtual Keys action"
            txtText.Text = SendVirtualKeys.KeyCodes
            nudClickDuration.Value = SendVirtualKeys.ClickDuration
            nudClickDelay.Value = SendVirtualKeys.ClickDelay
            cbUseTargetWindow.Checked = SendVirtualKeys.SendToAnotherWindow
            cbTarget.Text = SendVirtualKeys.TargetWindow
        End If

        ' The text box's own context menu is removed, and the placeholder strip is filled in its
        ' place.
        txtText.ContextMenu = Nothing
        ctmPlaceHolders.Items.Clear()

        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)

    End Sub

    Private Sub txtValue_MouseDown(sender As Object, e As MouseEventArgs) Handles txtText.MouseDown
        txtText.Focus()
    End Sub

    ''' <summary>
    ''' Top-level menu items and submenu items both reach HandleTextBoxCTM with the item's Tag and
    ''' Text.
    ''' </summary>
    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(txtText, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As System.EventArgs)
        HandleTextBoxCTM(txtText, sender.Tag, sender.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' The menu is cleared and rebuilt on each opening, so it never holds duplicate or stale
        ' items.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    Private Sub txtText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtText.KeyDown
        ' The = comparison binds tighter than And, so this tests Ctrl held together with the A
        ' key.
        If e.Control And e.KeyCode = Keys.A Then
            txtText.SelectAll()
            ' Suppressing the key press stops the A from reaching the text box after selecting
            ' all.
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub

    Private Sub llVKHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llVKHelp.LinkClicked
        System.Diagnostics.Process.Start("https://docs.example/documentation/#SendVirtualKeys")
    End Sub

    Private Sub cbTarget_DropDown(sender As Object, e As EventArgs) Handles cbTarget.DropDown
        ' The typed text is saved first, because clearing the list and text would lose it.
        Dim typed As String = cbTarget.Text
        cbTarget.Items.Clear()
        ' The list and text are cleared and rebuilt on every drop-down; a typed target is put
        ' back, else the saved target is read back from the macro action.
        cbTarget.Text = ""
        Dim CurrentValue As String = ""

        If AddNew = False Then
            CurrentValue = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SendVirtualKeys.TargetWindow
            cbTarget.Items.Add(CurrentValue)
        End If

        Dim sm = getAllVisibleWindows(True, False)
        For Each sp In sm
            ' The saved target is skipped here because it was already added, and one fixed window
            ' title is also left out.
            If sp.Title <> CurrentValue And sp.Title <> "Wait for a window then continue with actions" & vbNewLine &
                           "(Use ""OnTimeOut"" and ""End OnTimeOut"" with this action)" Then
                cbTarget.Items.Add(sp.Title)
            End If
        Next
        ' A typed value takes priority, then the saved target when editing, and otherwise the
        ' first listed window.
        If typed <> "" Then
            cbTarget.Text = typed
        ElseIf AddNew = False And CurrentValue <> "" Then
            cbTarget.SelectedText = CurrentValue
        Else
            cbTarget.SelectedIndex = 0
        End If
    End Sub

    Private Sub cbUseTargetWindow_CheckedChanged(sender As Object, e As EventArgs) Handles cbUseTargetWindow.CheckedChanged
        ' The target label and combo box are usable only while sending to another window is
        ' checked.
        If cbUseTargetWindow.Checked Then
            lblSendKeyTargetWindow.Enabled = True
            cbTarget.Enabled = True
        Else
            lblSendKeyTargetWindow.Enabled = False
            cbTarget.Enabled = False
        End If
    End Sub
End Class
