' Edits one speech-to-text macro action: a new one appended to
' AddMacro.CurrentCommand.MacroActions, or the one selected in AddMacro.dgSubComds. The caller
' sets AddNew and SpeechToText before showing the form. On Shown, the phrase grid's second column
' is rebuilt as a combo box, and when editing, the action's fields are loaded into the controls.
' OK reads them back, maps the combo text to AutoAction codes, stores the action and calls
' AddMacro.UpdateMe. A placeholder context menu inserts text into whichever phrase cell is being
' edited.
Imports System.ComponentModel

Public Class AddSpeechToText

	''' <summary>
	''' Chooses between appending a new action and overwriting the selected one, and also selects
	''' the setup done on Shown.
	''' </summary>
	Public AddNew As Boolean = False
	Public SpeechToText As Main.SpeechToTextAction

	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
		' The file name and phrase list may be empty, but all four command texts are required.
		If txtExitCommand.Text = "" Or
			txtConfirmChat.Text = "" Or
			txtDeleteChat.Text = "" Or
			txtAbortCommand.Text = "" Then
			MsgBox("Exit, Confirm, Delete and Abort can't be empty!", MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
			Exit Sub
		End If

		SpeechToText.SpeechToTextFile = txtTextFileName.Text

		Dim ip As Integer
		' Scans upward for the last row with a non-empty phrase, so trailing blank rows are
		' dropped; blank rows in between are kept. With rows "a", "", "b", "", "", ip ends at 2
		' and three phrases are stored. If every row is blank, the loop finishes with ip = -1 and
		' the ReDim yields an empty array.
		For ip = dgPhrases.Rows.Count - 1 To 0 Step -1
			If dgPhrases(0, ip).Value <> "" Then
				Exit For
			End If
		Next

		ReDim SpeechToText.ttsPhrases(ip)
		For i = 0 To ip
			SpeechToText.ttsPhrases(i).Phrase = dgPhrases(0, i).Value
			' Reverses the mapping in Shown: an empty or unset cell gives 0, "Confirm" gives 1,
			' and "Confirm & Exit" gives 2.
			Select Case dgPhrases(1, i).Value
				Case "", Nothing
					SpeechToText.ttsPhrases(i).AutoAction = 0
				Case "Confirm"
					SpeechToText.ttsPhrases(i).AutoAction = 1
				Case "Confirm & Exit"
					SpeechToText.ttsPhrases(i).AutoAction = 2
			End Select
		Next

		SpeechToText.CommandExit = txtExitCommand.Text
		SpeechToText.CommandConfirm = txtConfirmChat.Text
		SpeechToText.CommandDelete = txtDeleteChat.Text
		SpeechToText.CommandAbort = txtAbortCommand.Text
		SpeechToText.PlaySounds = cbPlaySounds.Checked
		SpeechToText.WriteAll = cbWriteAll.Checked
		SpeechToText.Volume = tbVolume.Value

		If AddNew Then
			' ReDim Preserve to the old Length raises the upper bound by one, so 3 existing
			' actions become 4 and the new action lands at index 3.
			If AddMacro.CurrentCommand.MacroActions Is Nothing Then
				ReDim AddMacro.CurrentCommand.MacroActions(0)
			Else
				ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
			End If
			AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).SpeechToText = SpeechToText
			AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroActionType.SpeechToText
			AddMacro.UpdateMe(True, False)
		Else
			' Uses the first selected row's index directly as the array index, so dgSubComds rows
			' must line up with MacroActions.
			AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SpeechToText = SpeechToText
			AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroActionType.SpeechToText
			AddMacro.UpdateMe(False, False)
		End If

		Me.Close()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

	Private Sub btnBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFile.Click
		OpenFileDialog1.FileName = txtTextFileName.Text
		Dim dr As DialogResult = OpenFileDialog1.ShowDialog(Me)
		If dr = Windows.Forms.DialogResult.Cancel Then Exit Sub
		txtTextFileName.Text = OpenFileDialog1.FileName
	End Sub

	Private Sub AddSpeechToText_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
		If AddNew Then
			Me.Text = "Add speech to text action"

			' Swaps the designer's second column for a combo column holding exactly the three
			' strings that OK maps back to codes.
			dgPhrases.Rows.Clear()
			dgPhrases.Columns.RemoveAt(1)
			Dim col As New DataGridViewComboBoxColumn
			With col
				.HeaderText = "AutoAction"
				.Name = "AutoAction"
				.MaxDropDownItems = 3
				.Items.Add("")
				.Items.Add("Confirm")
				.Items.Add("Confirm & Exit")
			End With
			dgPhrases.Columns.Add(col)

			txtExitCommand.Text = "Exit chat"
		Else
			Me.Text = "Edit speech to text action"

			txtTextFileName.Text = SpeechToText.SpeechToTextFile

			dgPhrases.Rows.Clear()
			dgPhrases.Columns.RemoveAt(1)
			Dim col As New DataGridViewComboBoxColumn
			With col
				.HeaderText = "AutoAction"
				.Name = "AutoAction"
				.MaxDropDownItems = 3
				.Items.Add("")
				.Items.Add("Confirm")
				.Items.Add("Confirm & Exit")
			End With
			dgPhrases.Columns.Add(col)

			' Rows.Add(n) creates n blank rows, which are then filled in order. An AutoAction
			' outside 0–2 leaves the cell unset, and OK turns that into 0.
			If SpeechToText.ttsPhrases.Length > 0 Then
				dgPhrases.Rows.Add(SpeechToText.ttsPhrases.Length)
				For i = 0 To SpeechToText.ttsPhrases.Length - 1
					dgPhrases(0, i).Value = SpeechToText.ttsPhrases(i).Phrase
					Select Case SpeechToText.ttsPhrases(i).AutoAction
						Case 0
							dgPhrases(1, i).Value = ""
						Case 1
							dgPhrases(1, i).Value = "Confirm"
						Case 2
							dgPhrases(1, i).Value = "Confirm & Exit"
					End Select
				Next
			End If

			txtExitCommand.Text = SpeechToText.CommandExit
			txtConfirmChat.Text = SpeechToText.CommandConfirm
			txtDeleteChat.Text = SpeechToText.CommandDelete
			txtAbortCommand.Text = SpeechToText.CommandAbort

			cbWriteAll.Checked = SpeechToText.WriteAll
			cbPlaySounds.Checked = SpeechToText.PlaySounds
			tbVolume.Value = SpeechToText.Volume
		End If

		' The menu is filled here and again on every Opening, so its items reflect the
		' placeholders at the moment it appears.
		ctmPlaceHolders.Items.Clear()
		FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
	End Sub

	Private Sub tbVolume_ValueChanged(sender As Object, e As EventArgs) Handles tbVolume.ValueChanged
		ToolTip1.SetToolTip(tbVolume, "Volume (" & tbVolume.Value.ToString & "%)")
	End Sub

	Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
		' Inserts into the grid's active editing TextBox; the menu is only attached to or shown
		' for TextBox editors.
		HandleTextBoxCTM(CType(dgPhrases.EditingControl, TextBox), e.ClickedItem.Tag, e.ClickedItem.Text)
	End Sub
	Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
		HandleTextBoxCTM(CType(dgPhrases.EditingControl, TextBox), sender.Tag, sender.Text)
	End Sub
	Private Sub ctmPlaceHolders_Opening(sender As Object, e As CancelEventArgs) Handles ctmPlaceHolders.Opening
		ctmPlaceHolders.Items.Clear()
		FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
	End Sub
	Private Sub dgPhrases_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgPhrases.EditingControlShowing
		' Only text cells get the placeholder menu. Clearing ContextMenu leaves ContextMenuStrip
		' as the only menu.
		If TypeOf e.Control Is TextBox Then
			With DirectCast(e.Control, TextBox)
				.ContextMenuStrip = ctmPlaceHolders
				.ContextMenu = Nothing
			End With
		End If
	End Sub
	Private Sub dgPhrases_MouseClick(sender As Object, e As MouseEventArgs) Handles dgPhrases.MouseClick
		' A right-click opens the menu at the cursor only while a text cell is in edit mode.
		If e.Button = Windows.Forms.MouseButtons.Right Then
			If Not dgPhrases.IsCurrentCellInEditMode Then Exit Sub
			If dgPhrases.SelectedCells.Count = 0 Then Exit Sub
			If Not TypeOf dgPhrases.EditingControl Is TextBox Then Exit Sub
			ctmPlaceHolders.Show(MousePosition)
		End If
	End Sub

End Class
