' Adds or edits a write-to-log macro action. When the form is shown, it loads the text, label and
' color from WriteToLogAction, creating a fresh one when AddNew is set. OK writes them back into
' AddMacro.CurrentCommand.MacroActions, either appending a slot or overwriting the selected row,
' and then calls AddMacro.UpdateMe. Callers must set AddNew, and for edits also WriteToLogAction,
' before the form is shown. Both text boxes share one placeholder context menu, which is rebuilt
' each time it opens.
Imports System.ComponentModel

Public Class AddWriteToLog
    Public AddNew As Boolean
    Public WriteToLogAction As Main.WriteToLogAction

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' With empty text, OK does nothing and the dialog stays open; an empty label is accepted.
        If txtText.Text = "" Then Exit Sub
        WriteToLogAction.Text = txtText.Text
        WriteToLogAction.Label = txtLabel.Text
        ' Only the red, green and blue channels are stored, so alpha is dropped and Shown rebuilds
        ' an opaque color from them.
        WriteToLogAction.ColorR = btnColor.BackColor.R
        WriteToLogAction.ColorG = btnColor.BackColor.G
        WriteToLogAction.ColorB = btnColor.BackColor.B

        Dim index As Integer
        If AddNew = True Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' Redimensioning to the old Length grows the array by one slot: three actions
                ' (indices 0 to 2) become four, and index 3 is the slot filled below.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            index = AddMacro.CurrentCommand.MacroActions.Length - 1
        Else
            ' Assumes a selected row whose index is the action's position in the array.
            index = AddMacro.dgSubComds.SelectedRows(0).Index
        End If
        AddMacro.CurrentCommand.MacroActions(index).WriteToLog = WriteToLogAction
        AddMacro.CurrentCommand.MacroActions(index).MacroType = Main.MacroType.WriteToLog
        AddMacro.UpdateMe(AddNew, False)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddWriteToLog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If AddNew = True Then
            Me.Text = "Add Write to log action"
            WriteToLogAction = New Main.WriteToLogAction
        Else
            Me.Text = "Edit Write to log action"
        End If
        ' A new action starts empty and black.
        txtText.Text = WriteToLogAction.Text
        txtLabel.Text = WriteToLogAction.Label
        btnColor.BackColor = Color.FromArgb(WriteToLogAction.ColorR, WriteToLogAction.ColorG, WriteToLogAction.ColorB)
        txtText.Focus()
        ' Mono's text box shows its own Cut/Copy/Paste menu, not the placeholder menu, while it
        ' has one.
        txtText.ContextMenu = Nothing
        txtLabel.ContextMenu = Nothing
    End Sub

    Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnColor.Click
        ColorDialog1.Color = btnColor.BackColor
        ' Cancelling the color dialog keeps the previous button color.
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then btnColor.BackColor = ColorDialog1.Color
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(ActiveTextBox(), e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleTextBoxCTM(ActiveTextBox(), sender.Tag, sender.Text)
    End Sub

    ''' <summary>
    ''' Both text boxes share the placeholder menu; it inserts into the box it was opened on.
    ''' </summary>
    Private Function ActiveTextBox() As TextBox
        ' SourceControl is the box the menu was opened on; any other source falls back to txtText.
        If ctmPlaceHolders.SourceControl Is txtLabel Then Return txtLabel
        Return txtText
    End Function

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Clearing before refilling keeps repeated openings from stacking duplicate entries.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    Private Sub txtText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtText.KeyDown
        ' Ctrl+A selects all of txtText. Marking the key handled and suppressed stops the box from
        ' processing it further. Only txtText has this handler.
        If e.Control And e.KeyCode = Keys.A Then
            txtText.SelectAll()
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub
End Class
