' Dialog that adds or edits a "change target window" action in
' AddMacro.CurrentCommand.MacroActions, chosen by AddNew, which the caller sets before showing it.
' On Shown it sets the title, fills the placeholder menu and lists visible window titles in
' cbTarget. Save writes cbTarget.Text into either a newly appended action or the one at the row
' selected in AddMacro.dgSubComds, then calls AddMacro.UpdateMe and closes.
Imports System.ComponentModel

Public Class AddChangeTargetWindow
    Public AddNew As Boolean
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' ReDim takes an upper bound, so passing the current Length adds one slot: 3
                ' actions give bound 3, so 4 elements, and index 3 is filled below.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            With AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1)
                .ChangeTargetWindow.TargetWindow = cbTarget.Text
                .MacroType = Main.MacroActionType.ChangeTargetWindow
            End With
            AddMacro.UpdateMe(True, False)
        Else
            ' Edit mode relies on the grid row index matching the action's index in MacroActions.
            With AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index)
                .ChangeTargetWindow.TargetWindow = cbTarget.Text
                .MacroType = Main.MacroActionType.ChangeTargetWindow
            End With
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddChangeTargetWindow_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Add change target window action"
        Else
            Me.Text = "Edit change target window action"
        End If

        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
        ' Passing Nothing for e makes the list fill choose the initial selection rather than
        ' restoring typed text.
        cbTarget_DropDown(Me, Nothing)
    End Sub

    Private Sub cbTarget_DropDown(sender As Object, e As EventArgs) Handles cbTarget.DropDown
        Dim PreviousText As String = cbTarget.Text
        cbTarget.Items.Clear()
        cbTarget.Text = ""
        Dim CurrentlySelectedItem As String = ""
        If AddNew = False Then
            ' The stored target is listed first and skipped in the window loop so it appears only
            ' once.
            CurrentlySelectedItem = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ChangeTargetWindow.TargetWindow
            cbTarget.Items.Add(CurrentlySelectedItem)
        End If

        Dim TargetWindows As List(Of OpenWins) = getAllVisibleWindows(True, False)
        For Each t As OpenWins In TargetWindows
            If t.Title <> CurrentlySelectedItem Then
                cbTarget.Items.Add(t.Title)
            End If
        Next

        ' A real dropdown passes e, so text typed before the list was rebuilt is restored.
        If e IsNot Nothing Then
            cbTarget.Text = PreviousText
        ElseIf AddNew = False Then
            cbTarget.SelectedText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ChangeTargetWindow.TargetWindow
        Else
            cbTarget.SelectedIndex = 0
        End If
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleComboBoxCTM(cbTarget, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub
    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleComboBoxCTM(cbTarget, sender.Tag, sender.Text)
    End Sub
    Private Sub ctmPlaceHolders_Opening(sender As Object, e As CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Rebuilt on each opening so the menu starts from an empty item list every time.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

End Class
