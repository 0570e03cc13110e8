' Adds or edits a wait-for-window step in the command being edited in AddMacro. The step stores a
' window title, whether to abort on timeout, and a timeout in milliseconds. AddNew, set before the
' form is shown, chooses between appending a new action and rewriting the action at the selected
' row of AddMacro.dgSubComds. On showing, the form fills the title list from visible windows and
' builds the placeholder menu. Saving writes the values back, then calls AddMacro.UpdateMe and
' closes.
Imports System.ComponentModel

Public Class AddWaitForWindow
    ''' <summary>
    ''' True appends a new action on save; False edits the action at the selected row of
    ''' AddMacro.dgSubComds, so a row must be selected.
    ''' </summary>
    Public AddNew As Boolean
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If AddNew Then
            ' A Nothing array becomes one element via ReDim (0); otherwise ReDim Preserve to the
            ' old Length grows it by one, e.g. 3 actions become 4, and the last slot is filled
            ' below.
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).WaitForWindow.WindowName = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).WaitForWindow.AbortTimeOut = cbTimeout.Checked
            ' The box holds seconds, stored as milliseconds, so 2.5 becomes 2500.
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).WaitForWindow.Timeout = nudTimeout.Value * 1000
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = MacroAction.MacroTypes.WaitForWindow
            AddMacro.UpdateMe(True, False)
        Else
            ' The grid's selected row index is used directly as the position in MacroActions.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).WaitForWindow.WindowName = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).WaitForWindow.AbortTimeOut = cbTimeout.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).WaitForWindow.Timeout = nudTimeout.Value * 1000
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).MacroType = MacroAction.MacroTypes.WaitForWindow
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddWaitForWindow_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Add wait for window action"
        Else
            Me.Text = "Edit wait for window action"
        End If
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
        ' Passing Me rather than cbTarget makes the list builder ignore typed text and show the
        ' stored title or the first entry.
        cbTarget_DropDown(Me, Nothing)
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        If cbTarget.Text <> "" Then
            FindWindowAndActivate(cbTarget.Text)
        End If
    End Sub

    Private Sub cbTarget_DropDown(sender As Object, e As EventArgs) Handles cbTarget.DropDown
        ' Saved before the clear so text the user typed survives opening the list.
        Dim typed As String = cbTarget.Text
        cbTarget.Items.Clear()
        ' The text is cleared so the box then shows the typed text, the stored title or the first
        ' list entry.
        cbTarget.Text = ""
        Dim origText As String = ""
        If AddNew = False Then
            'Add current target as first entry
            origText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).WaitForWindow.WindowName
            cbTarget.Items.Add(origText)
        End If
        Dim winlist As Collections.Generic.List(Of OpenWins) = getAllVisibleWindows(True, False)
        For Each win As OpenWins In winlist
            ' Skips the stored title, which is already first, and any window whose title is this
            ' fixed text. In add mode origText is empty, so untitled windows are skipped too.
            If win.Title <> origText And win.Title <> "Wait for a window then continue with actions" & vbCrLf & "(Use ""OnTimeOut"" and ""End OnTimeOut"" with this action)" Then cbTarget.Items.Add(win.Title)
        Next
        If sender Is cbTarget AndAlso typed <> "" Then
            cbTarget.Text = typed
        ElseIf AddNew = False And origText <> "" Then
            cbTarget.SelectedText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).WaitForWindow.WindowName
        Else
            cbTarget.SelectedIndex = 0
        End If
    End Sub
    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleComboBoxCTM(cbTarget, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub
    Private Sub PlaceHoldersSubMenu_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        HandleComboBoxCTM(cbTarget, sender.Tag, sender.Text)
    End Sub
    Private Sub ctmPlaceHolders_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' The menu is refilled through FillToolStrip each time it opens, not kept from an earlier
        ' fill.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
