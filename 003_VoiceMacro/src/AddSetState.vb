''' <summary>
''' Dialog that builds or edits a "set state" macro action, which targets one command and sets its
''' toggle on/off/flip state and/or its rotate index. Shown fills the profile combo, and selecting a
''' profile fills dgMacros with only the commands whose toggle or rotate action matches the chosen
''' checkbox. Save turns the grid selection into a profile GUID and a command GUID, then appends the
''' action to AddMacro.CurrentCommand or overwrites its selected action. The caller sets AddNew
''' first; for editing it also sets SetState, since Shown reads its fields back into the controls.
''' </summary>
Public Class AddSetState

	Public AddNew As Boolean
	Dim MacroGUID As String
	Public SetState As Main.SetStateAction

	Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        If dgMacros.SelectedRows.Count > 0 Then
            Dim xProfile As Integer
            ' Combo entry 0 is "[Current profile]", so real profiles sit one place later. Entry 3
            ' maps to CurrentProfiles(2).
            If cbProfiles.SelectedIndex = 0 Then
                xProfile = ProfilesMacros.CurrentProfileIndex
            Else
                xProfile = cbProfiles.SelectedIndex - 1
            End If

            SetState.ProfileGUID = ProfilesMacros.CurrentProfiles(xProfile).GUID
            ' The current-profile choice is stored as the marker text, not a GUID, so Shown can
            ' tell it apart when editing.
            If cbProfiles.SelectedIndex = 0 Then SetState.ProfileGUID = "[Current profile]"
            ' The row Tag holds the command's position in the profile's full Commands array,
            ' counted before filtering, so it indexes Commands directly.
            SetState.MacroGUID = ProfilesMacros.CurrentProfiles(xProfile).Commands(CInt(dgMacros.SelectedRows(0).Tag)).GUID
            SetState.ToggleSet = cbSetToggle.Checked
            SetState.RotateSet = cbSetRotate.Checked

            ' ToggleOnOff uses 1 for on and 0 for off. Any other choice is stored as 2, which
            ' Shown maps back to rbToggle.
            If rbToggleOn.Checked Then
                SetState.ToggleOnOff = 1
            ElseIf rbToggleOff.Checked Then
                SetState.ToggleOnOff = 0
            Else
                SetState.ToggleOnOff = 2
            End If
            SetState.RotateSetIndex = CInt(nudRotateIndex.Value)

            If AddNew Then
				If AddMacro.CurrentCommand.MacroActions Is Nothing Then
					ReDim AddMacro.CurrentCommand.MacroActions(0)
				Else
					' ReDim Preserve to the current Length grows the array by one slot, so a
					' 3-action array becomes 4 and the new action goes at index 3.
					ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
				End If
				AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).SetState = SetState
				AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroAction.enuMacroType.macSetState
                AddMacro.UpdateMe(True, False)
            Else
                ' Edit mode overwrites the action at the row selected in AddMacro's sub-command
                ' grid, the same row Shown read from.
                AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SetState = SetState
                AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroAction.enuMacroType.macSetState
                AddMacro.UpdateMe(False, False)
            End If
        Else
            ' With no command selected, the form stays open.
            Exit Sub
        End If
        Me.Close()

	End Sub

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

	Private Sub AddSetState_Shown(sender As Object, e As EventArgs) Handles Me.Shown

		cbProfiles.Items.Clear()
		cbProfiles.Items.Add("[Current profile]")
		' Adding items to the cleared combo builds the list that SelectedIndexChanged relies on
		' for the index offset.
		For i = 0 To ProfilesMacros.CurrentProfiles.Length - 1
			cbProfiles.Items.Add(ProfilesMacros.CurrentProfiles(i).ProfileName)
		Next

		If AddNew Then
			Me.Text = "Add set toggle/rotate state"
			cbProfiles.SelectedIndex = 0
		Else
			Me.Text = "Edit set toggle/rotate state"
			' MacroGUID must be set before the profile is selected, because selecting it fills the
			' grid, and the grid preselects the row with this GUID.
			MacroGUID = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SetState.MacroGUID

			If AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SetState.ProfileGUID = "[Current profile]" Then
				cbProfiles.SelectedIndex = 0
			Else
				' If no profile GUID matches, the combo selection is left unchanged.
				For i = 0 To ProfilesMacros.CurrentProfiles.Length - 1
					If ProfilesMacros.CurrentProfiles(i).GUID = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SetState.ProfileGUID Then
						cbProfiles.SelectedItem = ProfilesMacros.CurrentProfiles(i).ProfileName
						Exit For
					End If
				Next
			End If

			cbSetToggle.Checked = SetState.ToggleSet
			cbSetRotate.Checked = SetState.RotateSet

			If SetState.ToggleOnOff = 1 Then
				rbToggleOn.Checked = True
			ElseIf SetState.ToggleOnOff = 0 Then
				rbToggleOff.Checked = True
			Else
				rbToggle.Checked = True
			End If

			nudRotateIndex.Value = SetState.RotateSetIndex

		End If

	End Sub

	Private Sub cbProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbProfiles.SelectedIndexChanged

		Dim xProfile As Integer
		' f counts every command, including those skipped by the filter, so each row's Tag matches
		' its index in Commands.
		Dim f As Integer = -1
		If cbProfiles.SelectedIndex = 0 Then
			xProfile = ProfilesMacros.CurrentProfileIndex
		Else
			xProfile = cbProfiles.SelectedIndex - 1
		End If

		Dim selectedIndex As Integer
		' The old selected position is kept as a fallback. It defaults to 0 when nothing was
		' selected.
		If dgMacros.Rows.Count > 0 Then
			If dgMacros.SelectedRows.Count > 0 Then
				selectedIndex = dgMacros.SelectedRows(0).Index
			End If
		End If
		dgMacros.Rows.Clear()

		If ProfilesMacros.CurrentProfiles Is Nothing Then Exit Sub
		If ProfilesMacros.CurrentProfiles(xProfile).Commands Is Nothing Then Exit Sub

		For Each xCommands As Main.Commands In ProfilesMacros.CurrentProfiles(xProfile).Commands
			Dim xDo As Boolean = False
			f = f + 1
			If xCommands.MacroActions Is Nothing Then Continue For
			' Only the first toggle or rotate action decides. A command whose first such action is
			' rotate is left out while cbSetToggle is checked, even if it also has a toggle.
			For i = 0 To xCommands.MacroActions.Count - 1
				If xCommands.MacroActions(i).MacroType = Main.MacroAction.enuMacroType.macToggle Or xCommands.MacroActions(i).MacroType = Main.MacroAction.enuMacroType.macRotate Then
					If (xCommands.MacroActions(i).MacroType = Main.MacroAction.enuMacroType.macToggle And cbSetToggle.Checked) Or (xCommands.MacroActions(i).MacroType = Main.MacroAction.enuMacroType.macRotate And cbSetRotate.Checked) Then xDo = True
					Exit For
				End If
			Next
			If xDo = False Then Continue For

			Dim ShortCutText As String
			ShortCutText = ""
			If xCommands.UseRecognition Then
				ShortCutText = xCommands.RecocnitionText
			Else
				' Recognition text that is present but not in use is shown in brackets.
				If xCommands.RecocnitionText <> "" Then ShortCutText = "[" & xCommands.RecocnitionText & "]"
			End If
			If xCommands.UseShortCut Then
				If xCommands.RecocnitionText <> "" Then
					If xCommands.UseRecognition Then
						ShortCutText = ShortCutText & " / " & ProfilesMacros.GetShortCutDesc(xCommands.ShortCut, True)
					Else
						ShortCutText = ShortCutText & " / " & ProfilesMacros.GetShortCutDesc(xCommands.ShortCut, True)
					End If
				Else
					ShortCutText = ProfilesMacros.GetShortCutDesc(xCommands.ShortCut, True)
				End If
			End If

			If ShortCutText Is Nothing Then ShortCutText = ""
			' An empty or "NONE" label becomes "(Disabled)", and a trailing "/ None" from an unset
			' shortcut is removed.
			If ShortCutText = "" Or ShortCutText.ToUpper = "NONE" Then ShortCutText = "(Disabled)"
			ShortCutText = ShortCutText.Replace("/ None", "")

			dgMacros.Rows.Add(ShortCutText)
			dgMacros.Rows(dgMacros.Rows.Count - 1).Tag = f
			If xCommands.GUID = MacroGUID Then selectedIndex = dgMacros.Rows(dgMacros.Rows.Count - 1).Index

			Dim Actions As String
			Actions = ""
			If xCommands.Repeat Then
				If xCommands.RepeatCount = 0 Then
					Actions = "(Repeat Infinitely) "
				Else
					Actions = "(Repeat " & xCommands.RepeatCount & "x) "
				End If
			End If

			If xCommands.MacroActions IsNot Nothing Then
				If xCommands.MacroActions.Length > 1 Then
					Dim x As Integer = xCommands.MacroActions.Length - 1
					' Capping x at 20 lists at most 21 actions. A command with 30 actions shows
					' indices 0 to 20.
					If x > 20 Then x = 20
					For i = 0 To x
						Actions = Actions & ProfilesMacros.GetMacroActionDesc(xCommands.MacroActions(i), False, 0)
						If i < x Then Actions = Actions & "; "
					Next
				Else
					If xCommands.MacroActions.Length > 0 Then Actions = Actions & ProfilesMacros.GetMacroActionDesc(xCommands.MacroActions(0), False, 0)
				End If
			End If

			dgMacros.Item(1, dgMacros.Rows.Count - 1).Value = Actions
			If Main._AppConfig.DarkMode = False Then
				dgMacros.Item(0, dgMacros.Rows.Count - 1).Style.BackColor = Color.Gainsboro
			Else
				dgMacros.Item(0, dgMacros.Rows.Count - 1).Style.BackColor = Main.dmAlterNateDGVColor
			End If
			dgMacros.Item(0, dgMacros.Rows.Count - 1).ToolTipText = xCommands.Description
		Next

		' When the filtered list is shorter than the remembered position, for example empty, no
		' row is selected.
		If selectedIndex < dgMacros.Rows.Count Then
			dgMacros.Rows(selectedIndex).Selected = True
			dgMacros.FirstDisplayedScrollingRowIndex = selectedIndex
		End If

	End Sub

	Private Sub cbSetToggle_CheckedChanged(sender As Object, e As EventArgs) Handles cbSetToggle.CheckedChanged
		' The two checkboxes work as a pair. Unchecking the only checked box re-checks it, and
		' checking one clears the other, whose own handler then refreshes the grid for the new
		' filter.
		If cbSetRotate.Checked = False Then
			cbSetToggle.Checked = True
		Else
			If cbSetToggle.Checked Then cbSetRotate.Checked = False
			If cbProfiles.Items.Count > 0 Then cbProfiles_SelectedIndexChanged(Me, Nothing)
		End If
	End Sub

	Private Sub cbSetRotate_CheckedChanged(sender As Object, e As EventArgs) Handles cbSetRotate.CheckedChanged
		If cbSetToggle.Checked = False Then
			cbSetRotate.Checked = True
		Else
			If cbSetRotate.Checked Then cbSetToggle.Checked = False
			If cbProfiles.Items.Count > 0 Then cbProfiles_SelectedIndexChanged(Me, Nothing)
		End If
	End Sub

	Private Sub dgMacros_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMacros.CellDoubleClick
		' Double-clicking a row has the same effect as Save.
		btnSave_Click(Me, Nothing)
	End Sub
End Class
