' Hosts the macro editor dialog's save, cancel, close and show handlers plus the buttons that
' reorder or delete rows in the action grid. Saving checks goto labels and the voice text first,
' then copies the controls into CurrentCommand and stores a Deepclone of it in the current
' profile's Commands array on the ProfilesMacros form. The Shown handler resets CurrentCommand and
' the controls when AddNew is set, so AddNew must be set before the dialog is shown. The
' grid-editing handlers change CurrentCommand.MacroActions, set IsEditing around their work and
' finish with UpdateMe.
Imports VoiceMacro.Main

Partial Public Class AddMacro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validation runs in order (goto labels, then voice text) and any failure exits before
    ''' anything is stored. When onlysave is True the macro is stored but the dialog stays open and
    ''' ProfilesMacros is not asked to save or refresh its search.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs, Optional onlysave As Boolean = False) Handles btnSave.Click
        CloseRecorder()

        ' Commits any cell edit still in progress in the action grid before the actions are
        ' checked.
        dgSubComds.EndEdit()
        'Check for missing labels
        Dim MissingLabel As Integer = 0
        If CurrentCommand.MacroActions IsNot Nothing Then
            For i = 0 To CurrentCommand.MacroActions.Length - 1
                ' Each type-101 action must have some type-100 action whose Label equals its
                ' GotoLabel. With one goto to "A" and only a label "B", MissingLabel becomes 1 and
                ' the save is refused.
                If CurrentCommand.MacroActions(i).MacroType = 101 Then
                    Dim found As Boolean = False
                    For j = 0 To CurrentCommand.MacroActions.Length() - 1
                        If CurrentCommand.MacroActions(j).MacroType = 100 AndAlso CurrentCommand.MacroActions(j).Label = CurrentCommand.MacroActions(i).GotoLabel Then found = True : Exit For
                    Next
                    If found = False Then MissingLabel += 1
                End If
            Next
            If MissingLabel > 0 Then MsgBox("Warning! There are missing labels used by goto action(s)!", MsgBoxStyle.OkOnly, "VoiceMacro - Error!") : Exit Sub
        End If

        If cbVoiceActivated.Checked Then
            'Textbox syntax check
            Dim Error_Text As String = ""
            If txtRecocnitionText.Text <> "" Then
                ' Only one trailing space is removed. "go;  " becomes "go; ", which the "; " test
                ' on the next check still catches.
                If txtRecocnitionText.Text.EndsWith(" ") Then txtRecocnitionText.Text = txtRecocnitionText.Text.Substring(0, txtRecocnitionText.Text.Length - 1)

                If txtRecocnitionText.Text.EndsWith(";") Or txtRecocnitionText.Text.EndsWith("; ") Then Error_Text = "Voice command should not end with a "";"" (semicolon)!"

                ' Later checks overwrite Error_Text, so "a;;" reports the double-semicolon message
                ' instead of the trailing-semicolon one.
                If txtRecocnitionText.Text.Contains(";;") Then Error_Text = "Voice command should not contain double semicolon "";;""!"

                ' failsave against the highest syntax error - if number fromat was ok or what?
                Dim inputwithoutranges As String() = {}
                ' Block parsing only runs when the plain text checks passed.
                If Error_Text = "" Then
                    Try
                        ' If parsing throws, inputwithoutranges stays empty, so the loop below
                        ' does nothing and only the generic message is kept.
                        inputwithoutranges = GetSingleCommandBlocks(txtRecocnitionText.Text)
                    Catch ex As Exception
                        Error_Text = "Voice command syntax is incorrect (unknown error)!"
                    End Try
                    For Each i In inputwithoutranges
                        ' Blocks holding both brackets go through range parsing and ext.Check
                        ' instead of checkSyntax; Continue For skips checkSyntax for them.
                        If (i.Contains("[") And i.Contains("]")) Then
                            Dim ext As New Extraction
                            i = ParseNumberRange(i.ToString)
                            ' The range error does not leave the loop, so ext.Check still runs on
                            ' the parsed text and any non-OK result replaces this message.
                            If i.Contains("ERR!") Then Error_Text = "Error: Voice command Number Range format Is Not valid!"
                            Select Case ext.Check(i)
                                Case Extraction.CheckResult.Error : Error_Text = "Voice command syntax is incorrect (unknown error)!" : Exit For
                                Case Extraction.CheckResult.ExceedsUpperLimit : Error_Text = "Voice commands exceed limit of 10201 per block!" : Exit For
                                Case Extraction.CheckResult.ExceedsBlockLimit : Error_Text = "Voice commands exceed limit of 101 per bracket!" : Exit For
                                Case Extraction.CheckResult.InvalidNumber : Error_Text = "Voice command opening or closing brackets missing!" : Exit For
                                Case Extraction.CheckResult.InvalidOpenClose : Error_Text = "Voice command opening or closing brackets missing!" : Exit For
                                Case Extraction.CheckResult.ContainsEmpty : Error_Text = "Voice command contains empty string! (Remove "";"" at the end)" : Exit For
                            End Select
                            Continue For
                        End If
                        ' checkSyntax returns True for invalid text, so True here stops at the
                        ' first bad block.
                        If checkSyntax(i) = True Then Error_Text = "Voice command syntax is incorrect or resulting in emtpy string!" : Exit For
                    Next
                End If
            Else
                ' A checked voice option with empty text blocks saving; the user must untick it
                ' instead.
                Error_Text = "Voice command is empty string! Deactivate voice command when not used."
            End If
            ' On error the text is selected and focused for correction, and nothing is written to
            ' CurrentCommand or the profile.
            If Error_Text <> "" Then MsgBox(Error_Text, MsgBoxStyle.OkOnly, "VoiceMacro - Error!") : txtRecocnitionText.SelectAll() : txtRecocnitionText.Focus() : Exit Sub
        End If

        ' Control values are copied only after validation passed, so a refused save leaves
        ' CurrentCommand's flags unchanged.
        CurrentCommand.UseRecognition = cbVoiceActivated.Checked
        CurrentCommand.UseShortCut = cbShortcut.Checked
        CurrentCommand.UseScheduler = cbScheduler.Checked
        CurrentCommand.RecocnitionText = txtRecocnitionText.Text
        CurrentCommand.Repeat = cbRepeatMacro.Checked
        CurrentCommand.RepeatCount = nudRepeatCount.Value
        CurrentCommand.OnlyIfTargetWinActive = cbOnlyIfTargetWinActive.Checked
        CurrentCommand.ActivateTargetWin = cbActivateTargetWin.Checked
        CurrentCommand.Description = txtDescription.Text
        CurrentCommand.Group = cbGroup.Text
        ' An empty group box is stored as Nothing, the same value the Shown handler lists as a
        ' blank group.
        If CurrentCommand.Group = "" Then CurrentCommand.Group = Nothing
        CurrentCommand.OnlyOneThread = cbOnlyOneThread.Checked
        CurrentCommand.IgnoreGroupAffixes = cbIgnoreAffixes.Checked

        If AddNew Then
            With ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex)
                If .Commands Is Nothing Then
                    ReDim .Commands(0)
                Else
                    ' The new upper bound equals the old length, so the array grows by one: length
                    ' 3 gives indices 0..3 and the clone goes to index 3.
                    ReDim Preserve .Commands(.Commands.Length)
                End If
                .Commands(.Commands.Length - 1) = CurrentCommand.Deepclone
            End With
            ProfilesMacros.CheckForNewGroups()
            ProfilesMacros.UpdateMacros(True)
        Else
            Dim found = False
            ' The selected row's Tag is used as the index into Commands. If it is missing or out
            ' of range, the command is located by GUID instead. This path needs at least one
            ' selected row in dgMacros.
            If ProfilesMacros.dgMacros.SelectedRows(0).Tag Is Nothing OrElse ProfilesMacros.dgMacros.SelectedRows(0).Tag < 0 Or ProfilesMacros.dgMacros.SelectedRows(0).Tag > ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands.Count - 1 Then
                For i = 0 To ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands.Count - 1
                    If ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(i).GUID = CurrentCommand.GUID Then
                        ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(i) = CurrentCommand.Deepclone
                        ProfilesMacros.CheckForNewGroups()
                        ProfilesMacros.UpdateMacros()
                        found = True : Exit For
                    End If
                Next
                ' If no command has this GUID, the edited macro is appended as a new one so the
                ' edits are kept.
                If found = False Then
                    MsgBox("Existing macro was not found! Adding as new macro", MsgBoxStyle.Information, "VoiceMacro Error")
                    With ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex)
                        If .Commands Is Nothing Then
                            ReDim .Commands(0)
                        Else
                            ReDim Preserve .Commands(.Commands.Length)
                        End If
                        .Commands(.Commands.Length - 1) = CurrentCommand.Deepclone
                    End With
                    ProfilesMacros.CheckForNewGroups()
                    ProfilesMacros.UpdateMacros(True)
                End If
            Else
                ' A valid Tag overwrites that slot directly, without comparing GUIDs.
                ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(ProfilesMacros.dgMacros.SelectedRows(0).Tag) = CurrentCommand.Deepclone
                ProfilesMacros.CheckForNewGroups()
                ProfilesMacros.UpdateMacros()
            End If
        End If
        If onlysave = False Then
            ' Keys.KeyCode Or Keys.Modifiers covers every key bit, so holding Shift, Ctrl or Alt
            ' while clicking also runs the profile-level save on ProfilesMacros.
            If (Control.ModifierKeys And (Keys.KeyCode Or Keys.Modifiers)) <> 0 Then
                ProfilesMacros.btnSave_Click(Me, Nothing)
            Else
                ' The search results are rebuilt only when the search panel (Panel1) is visible.
                If ProfilesMacros.SplitContainer1.Panel1Collapsed = False Then ProfilesMacros.populateSearch()
            End If
            ' Mono ignores Close while another modal window is the active one; a result ends the dialog.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the text is invalid, and only when voice activation is checked. "a;;b"
    ''' splits into "a", "", "b" and returns True, while "a;b" returns False.
    ''' </summary>
    Private Function checkSyntax(text As String)
        If cbVoiceActivated.Checked Then
            If text = "" Then Return True 'Empty strings
            'Semicolon
            If text.Contains(";") Then
                If text.EndsWith(";") Or text.StartsWith(";") Then Return True 'Ends or beginns with ;
                Dim s As String() = text.Split(";")
                If s.Length > 1 Then
                    For j = 0 To s.Length - 1
                        If s(j) = "" Then Return True 'Empty string in text synonym
                    Next
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' With a modifier held, the main form's cancel handler runs as well. Close still goes through
    ''' FormClosing, where CheckChanges can veto it.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        CloseRecorder()
        If (Control.ModifierKeys And (Keys.KeyCode Or Keys.Modifiers)) <> 0 Then
            ProfilesMacros.btnCancel_Click(Me, Nothing)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes the selected main-grid row's Tag, or -1 when no row is selected, to CheckChanges. A
    ''' False result cancels the close, and the recorder is closed only if closing goes ahead.
    ''' </summary>
    Private Sub AddMacro_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer = -1
        If ProfilesMacros.dgMacros.SelectedRows.Count > 0 Then i = ProfilesMacros.dgMacros.SelectedRows(0).Tag
        If CheckChanges(i) = False Then e.Cancel = True : Exit Sub
        CloseRecorder()
    End Sub

    Private Sub AddMacro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Changing Width by one and back raises two resize passes, so size-dependent layout runs
        ' with the final width on load.
        Width = Width + 1
        Width = Width - 1
    End Sub

    Private Sub AddMacro_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SplitContainer1.SplitterDistance = tlpRecorder.Height
        ' shift is cleared on every show. The Up and Down buttons read it to jump the selection to
        ' the top or bottom instead of one step.
        shift = False

        ' Get all groups as combobox items
        cbGroup.Items.Clear()
        If ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Groups IsNot Nothing Then
            For Each iten In ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Groups
                ' A group with a Nothing name becomes an empty combobox item, matching the Nothing
                ' that btnSave_Click stores for an empty group.
                If iten.Name = Nothing Then
                    cbGroup.Items.Add("")
                Else
                    cbGroup.Items.Add(iten.Name)
                End If
            Next
        End If

        'Reset controls for new macro
        If AddNew Then
            ' A new macro starts from a default CurrentCommand with a fresh GUID; that GUID is
            ' what btnSave_Click's fallback search matches on.
            CurrentCommand = Nothing
            CurrentCommand.GUID = Guid.NewGuid.ToString
            dgSubComds.Rows.Clear()
            ' KeepCommand keeps prefilled recognition text for one opening only, because it is
            ' reset right after.
            If KeepCommand = False Then txtRecocnitionText.Clear()
            KeepCommand = False
            cbVoiceActivated.Checked = False
            cbShortcut.Checked = False
            cbController.Checked = False
            cbScheduler.Checked = False
            txtShortCut.Text = "None"
            txtScheduler.Text = "None"
            txtController.Text = "None"
            cbRepeatMacro.Checked = False
            nudRepeatCount.Value = 0
            cbOnlyOneThread.Checked = False
            ' CurrentGroup is a one-shot preset: it fills the group box once and is then cleared.
            cbGroup.Text = CurrentGroup
            CurrentGroup = ""
            GenerateTitle()
            Me.Text = "Add new macro" & Title
            txtRecocnitionText.Focus()
            txtRecocnitionText.DeselectAll()
            txtDescription.Clear()
            ' Next and previous navigation is disabled for an unsaved new macro.
            btnNextMacro.Enabled = False
            btnPrevMacro.Enabled = False
            cbIgnoreAffixes.Checked = False

        Else
            btnNextMacro.Enabled = True
            btnPrevMacro.Enabled = True
            GenerateTitle()
            Me.Text = "Edit macro" & Title
            dgSubComds.Focus()
        End If

        ' Keeps CurrentCommand's flags in step with the checkboxes, which were just reset for a
        ' new macro.
        CurrentCommand.UseRecognition = cbVoiceActivated.Checked
        CurrentCommand.UseShortCut = cbShortcut.Checked
        CurrentCommand.OnlyOneThread = cbOnlyOneThread.Checked

        cbWindowCorner.SelectedIndex = 0
        dgSubComds.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgSubComds.ReadOnly = True
        ' Runs the selection handler once so anything it derives from the grid selection matches
        ' the freshly prepared grid.
        dgSubComds_SelectionChanged(Me, Nothing)

        ' OpenScheduler is a one-shot request, cleared before the scheduler dialog is opened.
        If OpenScheduler Then OpenScheduler = False : btnScheduler_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Profile "Main" with group "Tools" gives " (Main/Tools)". An empty or Nothing group gives "
    ''' (Main)", and an inactive command appends " - Inactive".
    ''' </summary>
    Private Sub GenerateTitle()
        If CurrentCommand.Group = "" Then
            Title = " (" & ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).ProfileName & ")"
        Else
            Title = " (" & ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).ProfileName & "/" & CurrentCommand.Group & ")"
        End If
        If CurrentCommand.Inactive = True Then Title += " - Inactive"
    End Sub

    Private Sub btnDeleteCom_Click(sender As Object, e As EventArgs) Handles btnDeleteCom.Click
        ' p becomes the lowest selected index, because SelectedRows may list rows in either order
        ' depending on how they were selected.
        If dgSubComds.SelectedRows.Count = 0 Or btnStartRecord.Text = "STOP" Then Exit Sub
        IsEditing = True
        Dim p As Integer = dgSubComds.SelectedRows(0).Index
        If dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1).Index < p Then p = dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1).Index
        ' Walks SelectedRows backwards. Each deleted grid row drops out of the collection, so
        ' index i stays valid, and the action array and grid rows are removed at the same index to
        ' stay aligned.
        For i = dgSubComds.SelectedRows.Count - 1 To 0 Step -1
            Dim j = dgSubComds.SelectedRows(i).Index
            CurrentCommand.MacroActions = RemoveAt(CurrentCommand.MacroActions, dgSubComds.SelectedRows(i).Index)
            dgSubComds.Rows.RemoveAt(dgSubComds.SelectedRows(i).Index)
        Next
        dgSubComds.ClearSelection()
        ' Selects the row that moved into p. With 5 rows and rows 3 and 4 deleted, p is 3 but only
        ' 3 rows remain, so the last row (index 2) is selected.
        If p < dgSubComds.Rows.Count Then
            dgSubComds.Rows(p).Selected = True
            dgSubComds.CurrentCell = dgSubComds.Rows(p).Cells(0)
        Else
            If ((p - 1) > 0 And p < dgSubComds.RowCount) And dgSubComds.RowCount > 0 Then
                dgSubComds.Rows(p - 1).Selected = True
                dgSubComds.CurrentCell = dgSubComds.Rows(p - 1).Cells(0)
            ElseIf dgSubComds.RowCount > 0 Then
                dgSubComds.Rows(dgSubComds.RowCount - 1).Selected = True
                dgSubComds.CurrentCell = dgSubComds.Rows(dgSubComds.RowCount - 1).Cells(0)
            End If
        End If
        UpdateMe(False, True)
        IsEditing = False
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' At least one row must be selected, but every action is removed, not just the selected
        ' ones.
        If dgSubComds.SelectedRows.Count = 0 Or btnStartRecord.Text = "STOP" Then Exit Sub
        IsEditing = True
        CurrentCommand.MacroActions = Nothing
        dgSubComds.Rows.Clear()
        IsEditing = False
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If dgSubComds.SelectedRows Is Nothing Then Exit Sub
        If dgSubComds.SelectedRows.Count = 0 Or btnStartRecord.Text = "STOP" Then Exit Sub

        Dim p As Integer = dgSubComds.SelectedRows(0).Index
        If dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1).Index < p Then p = dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1).Index
        ' p is the lowest selected index, so a selection touching the top row cannot move up.
        If p = 0 Then Exit Sub
        Dim rowcollection = dgSubComds.SelectedRows
        IsEditing = True
        SuspendControl(dgSubComds)
        Dim d As MacroAction
        d = Nothing
        ' With shift, selected actions are moved to the top in their order. For a0..a4 with rows 2
        ' and 4 selected, the result is a2,a4,a0,a1,a3, and j is the next free top slot.
        If shift Then
            Dim j = 0
            For i = 0 To dgSubComds.Rows.Count - 1
                If dgSubComds.Rows(i).Selected Then
                    d = CurrentCommand.MacroActions(i)
                    For x = i - 1 To j Step -1
                        CurrentCommand.MacroActions(x + 1) = CurrentCommand.MacroActions(x)
                    Next
                    CurrentCommand.MacroActions(j) = d
                    j = j + 1
                End If
            Next
            dgSubComds.FirstDisplayedScrollingRowIndex = 0
            dgSubComds.ClearSelection()
            For i As Integer = 0 To rowcollection.Count - 1
                dgSubComds.Rows(i).Selected = True
            Next
            UpdateMe()
        Else
            ' Each selected action swaps with the one above it. Going in ascending order moves
            ' adjacent selections as a block: rows 2 and 3 of a0..a3 give a0,a2,a3,a1.
            For i = 0 To dgSubComds.Rows.Count - 1
                If dgSubComds.Rows(i).Selected Then
                    d = CurrentCommand.MacroActions(i)
                    CurrentCommand.MacroActions(i) = CurrentCommand.MacroActions(i - 1)
                    CurrentCommand.MacroActions(i - 1) = d
                End If
            Next
            dgSubComds.ClearSelection()
            For j = 0 To rowcollection.Count - 1
                dgSubComds.Rows(rowcollection(j).Index - 1).Selected = True
            Next
            ' Scrolls up one row when the moved block is within two rows of the top of the view.
            If dgSubComds.FirstDisplayedScrollingRowIndex > 0 And dgSubComds.FirstDisplayedScrollingRowIndex >= p - 2 Then dgSubComds.FirstDisplayedScrollingRowIndex = dgSubComds.FirstDisplayedScrollingRowIndex - 1
            UpdateMe()
        End If
        IsEditing = False
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If dgSubComds.SelectedRows.Count = 0 Or btnStartRecord.Text = "STOP" Then Exit Sub
        Dim p As Integer = dgSubComds.SelectedRows(0).Index
        ' p is the highest selected index, so a selection touching the last row cannot move down.
        If dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1).Index > p Then p = dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1).Index
        If p = dgSubComds.Rows.Count - 1 Then Exit Sub
        Dim rowcollection = dgSubComds.SelectedRows
        IsEditing = True
        SuspendControl(dgSubComds)
        Dim d As MacroAction
        d = Nothing

        If shift Then
            Dim toR() As MacroAction = Nothing
            ' Both branches read the selected rows from highest to lowest index, so removing each
            ' one from the array leaves the lower indices still to be read valid.
            If dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1).Index < dgSubComds.SelectedRows(0).Index Then
                For i = 0 To dgSubComds.SelectedRows.Count - 1
                    If toR Is Nothing Then ReDim toR(0) Else ReDim Preserve toR(i)
                    toR(i) = CurrentCommand.MacroActions(dgSubComds.SelectedRows(i).Index)
                    CurrentCommand.MacroActions = RemoveAt(CurrentCommand.MacroActions, dgSubComds.SelectedRows(i).Index).Clone
                Next
            Else
                For i = 0 To dgSubComds.SelectedRows.Count - 1
                    If toR Is Nothing Then ReDim toR(0) Else ReDim Preserve toR(i)
                    toR(i) = CurrentCommand.MacroActions(dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1 - i).Index)
                    CurrentCommand.MacroActions = RemoveAt(CurrentCommand.MacroActions, dgSubComds.SelectedRows(dgSubComds.SelectedRows.Count - 1 - i).Index).Clone
                Next
            End If
            ' The array grows back by toR.Count. toR(0), the highest original index, goes last,
            ' which keeps the original order: selecting 1 and 3 of a0..a4 gives a0,a2,a4,a1,a3.
            ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length + toR.Count - 1)
            For i = 0 To toR.Count - 1
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1 - i) = toR(i)
            Next
            dgSubComds.FirstDisplayedScrollingRowIndex = 0
            dgSubComds.ClearSelection()
            ' The moved actions now fill the last rowcollection.Count slots, so those rows are the
            ' ones reselected.
            For i As Integer = CurrentCommand.MacroActions.Count - rowcollection.Count To CurrentCommand.MacroActions.Count - 1
                dgSubComds.Rows(i).Selected = True
            Next
            UpdateMe()
        Else
            ' Swapping from the bottom up moves adjacent selected rows down together without
            ' overtaking each other.
            For i = dgSubComds.Rows.Count - 1 To 0 Step -1
                If dgSubComds.Rows(i).Selected Then
                    d = CurrentCommand.MacroActions(i)
                    CurrentCommand.MacroActions(i) = CurrentCommand.MacroActions(i + 1)
                    CurrentCommand.MacroActions(i + 1) = d
                End If
            Next
            dgSubComds.ClearSelection()
            For j = 0 To rowcollection.Count - 1
                dgSubComds.Rows(rowcollection(j).Index + 1).Selected = True
            Next
            ' Scrolls down one row when the lowest moved row is within four rows of the bottom of
            ' the view.
            If dgSubComds.FirstDisplayedScrollingRowIndex + dgSubComds.DisplayedRowCount(True) <= p + 4 Then dgSubComds.FirstDisplayedScrollingRowIndex = dgSubComds.FirstDisplayedScrollingRowIndex + 1
            UpdateMe()
        End If
        IsEditing = False
    End Sub

End Class
