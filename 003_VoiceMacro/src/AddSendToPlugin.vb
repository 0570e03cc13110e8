''' <summary>
''' Creates or edits a send-to-plugin macro action in a dialog. The Shown handler reads AddNew and
''' SendToPluginAction, so both must be set before the dialog is shown. On Shown, the plugin combo
''' is rebuilt from Main._Plugins, and in edit mode the fields are filled from the action. OK copies
''' the fields back and resolves the plugin ID from the chosen display name. It then either appends
''' the action to AddMacro.CurrentCommand.MacroActions or overwrites the row selected in
''' AddMacro.dgSubComds, and refreshes AddMacro. Placeholder menu clicks insert into whichever
''' parameter box has focus.
''' </summary>
Public Class AddSendToPlugin
    Public AddNew As Boolean = False
    Public SendToPluginAction As Main.SendToPluginAction

    Private Sub AddSendToPlugin_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The previous combo text is saved before the list is cleared, so a reopened Add dialog
        ' can reselect the same plugin.
        Dim sLastName As String = cbPlugins.Text

        cbPlugins.Items.Clear()
        txtPluginDescription.Text = ""

        If Not Main._Plugins Is Nothing Then
            For Each kvp As KeyValuePair(Of Main.Plugin, vmAPI.vmInterface) In Main._Plugins
                cbPlugins.Items.Add(kvp.Key.DisplayName)
            Next
        End If

        If AddNew Then
            Me.Text = "Add Send to Plugin action"
            If cbPlugins.Items.Count > 0 Then
                If sLastName <> "" Then
                    cbPlugins.SelectedItem = sLastName
                    ' If the saved name selected nothing and the text is empty, the first plugin
                    ' is used instead.
                    If cbPlugins.Text = "" Then
                        cbPlugins.SelectedIndex = 0
                    End If
                Else
                    cbPlugins.SelectedIndex = 0
                End If
            Else
                txtPluginDescription.Text = "No plugins found!"
            End If
        Else  'editing
            Me.Text = "Edit Send to Plugin action"
            txtParam1.Text = Me.SendToPluginAction.Param1
            txtParam2.Text = Me.SendToPluginAction.Param2
            txtParam3.Text = Me.SendToPluginAction.Param3
            cbSynch.Checked = Me.SendToPluginAction.Synch
            If cbPlugins.Items.Count = 0 Then
                txtPluginDescription.Text = "(No plugins found)"
                ' With no plugins loaded, the stored name is added as its own entry. The action
                ' can then still be shown, and on OK it keeps its stored ID.
                cbPlugins.Items.Add(Me.SendToPluginAction.PluginName)
                cbPlugins.Text = Me.SendToPluginAction.PluginName
            Else
                Dim bFound As Boolean = False
                For Each kvp As KeyValuePair(Of Main.Plugin, vmAPI.vmInterface) In Main._Plugins
                    ' Matching here is by ID rather than display name, so the stored name is used
                    ' only when no loaded plugin has that ID.
                    If kvp.Key.ID = Me.SendToPluginAction.PluginID Then
                        cbPlugins.Text = kvp.Key.DisplayName
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    txtPluginDescription.Text = "(Plugin not found)"
                    cbPlugins.Items.Add(Me.SendToPluginAction.PluginName)
                    cbPlugins.Text = Me.SendToPluginAction.PluginName
                End If
            End If

        End If
        txtParam1.ContextMenu = Nothing
        txtParam2.ContextMenu = Nothing
        txtParam3.ContextMenu = Nothing
        ' The placeholder menu is rebuilt here and again each time it opens.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' With no plugin chosen, nothing is saved and the dialog stays open.
        If cbPlugins.Text = "" Then Exit Sub

        Me.SendToPluginAction.Param1 = txtParam1.Text
        Me.SendToPluginAction.Param2 = txtParam2.Text
        Me.SendToPluginAction.Param3 = txtParam3.Text
        Me.SendToPluginAction.Synch = cbSynch.Checked
        If Not Main._Plugins Is Nothing Then
            For Each kvp As KeyValuePair(Of Main.Plugin, vmAPI.vmInterface) In Main._Plugins
                ' If several plugins share a display name, the last match wins. With no match, the
                ' action keeps whatever ID it already had.
                If kvp.Key.DisplayName = cbPlugins.Text Then
                    Me.SendToPluginAction.PluginID = kvp.Key.ID
                End If
            Next
        End If
        ' An action without a resolved ID is not saved, and the dialog stays open.
        If Me.SendToPluginAction.PluginID = "" Then Exit Sub
        Me.SendToPluginAction.PluginName = cbPlugins.Text

        If AddNew Then   'create a new macro action
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ' The array grows by one slot each add. ReDim x(0) gives length 1, and ReDim
                ' Preserve x(Length) on length 3 gives indices 0..3, so the new action lands at
                ' index 3.
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).SendToPlugin = Me.SendToPluginAction
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = 150
            AddMacro.UpdateMe(True, False)
        Else  'editing
            ' Editing overwrites the action at the index of the first selected row in
            ' AddMacro.dgSubComds, so that row must still be selected.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SendToPlugin = Me.SendToPluginAction
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = 150
            AddMacro.UpdateMe(False, False)
        End If

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cbPlugins_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbPlugins.SelectedIndexChanged
        If Not Main._Plugins Is Nothing Then
            For Each kvp As KeyValuePair(Of Main.Plugin, vmAPI.vmInterface) In Main._Plugins
                If kvp.Key.DisplayName = cbPlugins.Text Then
                    txtPluginDescription.Text = kvp.Key.Description
                End If
            Next
        End If
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        ' Only the focused parameter box receives the placeholder. If none has focus, the click
        ' does nothing.
        If txtParam1.Focused Then
            HandleTextBoxCTM(txtParam1, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtParam2.Focused Then
            HandleTextBoxCTM(txtParam2, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtParam3.Focused Then
            HandleTextBoxCTM(txtParam3, e.ClickedItem.Tag, e.ClickedItem.Text)
        End If
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        If txtParam1.Focused Then
            ' sender is late-bound here, so its Tag and Text are looked up at run time on whatever
            ' item FillToolStrip wired to this handler.
            HandleTextBoxCTM(txtParam1, sender.Tag, sender.Text)
        ElseIf txtParam2.Focused Then
            HandleTextBoxCTM(txtParam2, sender.Tag, sender.Text)
        ElseIf txtParam3.Focused Then
            HandleTextBoxCTM(txtParam3, sender.Tag, sender.Text)
        End If
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Focusing the control the menu was opened on makes the Focused checks in the click
        ' handlers pick that box.
        ctmPlaceHolders.SourceControl.Focus()
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

End Class
