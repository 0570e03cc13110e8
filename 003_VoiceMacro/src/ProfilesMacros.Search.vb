' Drives the macro grid's button states, the unsaved-changes prompt on close, and a text search
' over the macros of the current profile. The search panel is the first pane of SplitContainer1:
' opening it from the menu refills and focuses cbSearch, and closing the form collapses it again.
' btnNext and btnPrev walk dgMacros from the row after or before the current selection and pass
' each candidate string to checkfound, which keeps a running found flag so that a row stops being
' tested once any field matches. Each grid row's Tag holds either -1 or an index into the current
' profile's Commands, and both the button logic and the search branch on that tag.
Partial Public Class ProfilesMacros
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    ''' <summary>
    ''' Recomputes each button's Enabled state from the row count and then from the selection count;
    ''' the second block overrides the first, so their order matters. For example, with rows present
    ''' and one selected row tagged -1, btnActive keeps True from the first block because that
    ''' branch never sets it, while edit, copy and both auto buttons turn off.
    ''' </summary>
    Private Sub dgMacros_SelectionChanged(sender As Object, e As EventArgs) Handles dgMacros.SelectionChanged
        If dgMacros.Rows.Count = 0 Then
            btnActive.Enabled = False
            btnExport.Enabled = False
        Else
            btnExport.Enabled = True
            btnActive.Enabled = True
        End If
        If dgMacros.SelectedRows.Count = 0 Then
            btnEditMacro.Enabled = False
            btnDeleteMacro.Enabled = False
            btnCopy.Enabled = False
            btnAuto.Enabled = False
            btnAutoEx.Enabled = False
            btnUp.Enabled = False
            btnDown.Enabled = False
            btnActive.Enabled = False
        ElseIf dgMacros.SelectedRows.Count = 1 Then
            ' A -1 tag is not an index into Commands, so the actions that need a command (edit,
            ' copy, auto) are disabled, while delete and moving up or down stay available.
            If dgMacros.SelectedRows(0).Tag = "-1" Then
                btnEditMacro.Enabled = False
                btnDeleteMacro.Enabled = True
                btnCopy.Enabled = False
                btnAuto.Enabled = False
                btnAutoEx.Enabled = False
                btnUp.Enabled = True
                btnDown.Enabled = True
            Else
                btnEditMacro.Enabled = True
                btnDeleteMacro.Enabled = True
                btnCopy.Enabled = True
                btnAuto.Enabled = True
                btnAutoEx.Enabled = True
                btnActive.Enabled = True
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If
        ElseIf dgMacros.SelectedRows.Count > 1 Then
            ' With several rows selected, only bulk actions stay on: delete, copy and activation;
            ' edit, auto and moving up or down need exactly one row.
            btnEditMacro.Enabled = False
            btnDeleteMacro.Enabled = True
            btnCopy.Enabled = True
            btnAuto.Enabled = False
            btnAutoEx.Enabled = False
            btnActive.Enabled = True
            btnUp.Enabled = False
            btnDown.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Decides whether the working copy in CurrentProfiles differs from Main._Profiles, asks the
    ''' user when it does, and resets the search panel when the close goes ahead.
    ''' </summary>
    Private Sub ProfilesMacros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim _saved As Boolean = True
        ' Both operands of And are evaluated, so CurrentProfiles.Count is read even when
        ' Main._Profiles is Nothing; CurrentProfiles must therefore exist here.
        If Main._Profiles Is Nothing And CurrentProfiles.Count > 0 Then
            _saved = False
        ElseIf Main._Profiles Is Nothing And CurrentProfiles.Count = 0 Then
            _saved = True
        Else
            ' Different counts alone mark the state unsaved; for example, 3 saved profiles against
            ' 4 current ones is unsaved without comparing any profile.
            If Main._Profiles.Count <> CurrentProfiles.Count Then
                _saved = False
            Else
                For i As Integer = 0 To Main._Profiles.Count - 1
                    ' <> compares the saved values of the two profiles, so a profile counts as
                    ' unsaved only when one of its values differs.
                    If Main._Profiles(i) <> CurrentProfiles(i) Then
                        _saved = False
                        Exit For
                    End If
                Next
            End If
        End If
        If _saved = False Then
            ' On a Windows shutdown the close is cancelled first so the prompt can be answered;
            ' each answer below then sets Cancel explicitly.
            If e.CloseReason = CloseReason.WindowsShutDown Then
                e.Cancel = True
            End If
            ' The three answers map to closing without saving, saving and then closing, and
            ' staying open.
            Dim result As DialogResult = MsgBox("You have unsaved changes, do you want to save changes?", MsgBoxStyle.YesNoCancel, "VoiceMacro - Save changes")

            ' No closes without saving and returns before the search panel reset at the end, so
            ' only the Yes path and the already-saved path reach that reset.
            If result = DialogResult.No Then
                e.Cancel = False
                Exit Sub
            ElseIf result = DialogResult.Yes Then
                ' Saving runs through the Save button's handler with Nothing as its event
                ' argument, so btnSave_Click must not depend on e.
                btnSave_Click(Me, Nothing)
                e.Cancel = False
            ElseIf result = DialogResult.Cancel Then
                ' Cancel keeps the form open and leaves the working copy untouched.
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Closes the form with the search pane collapsed and its dropdown list emptied; the next
        ' opening from the menu refills it through populateSearch.
        If SplitContainer1.Panel1Collapsed = False Then SplitContainer1.Panel1Collapsed = True
        cbSearch.Items.Clear()
    End Sub

    Private Sub ctmGroups_KeyDown(sender As Object, e As KeyEventArgs) Handles ctmGroups.KeyDown
        ' Pressing the Apps key while the groups menu has keyboard focus closes that menu.
        If e.KeyCode = Keys.Apps Then
            ctmGroups.Close()
        End If
    End Sub

    Private Sub btnCloseSearch_Click(sender As Object, e As EventArgs) Handles btnCloseSearch.Click
        SplitContainer1.Panel1Collapsed = True
    End Sub
    Private Sub SearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmSearch.Click
        ' Toggles the search pane; only when it opens is the dropdown refilled and focused, and
        ' that focus change clears the placeholder through cbSearch_GotFocus.
        SplitContainer1.Panel1Collapsed = Not SplitContainer1.Panel1Collapsed
        If SplitContainer1.Panel1Collapsed = False Then
            populateSearch()
            cbSearch.Focus()
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Clearing the selection makes btnNext start from row 0, so a fresh search scans the grid
        ' from the top instead of continuing after the current row.
        dgMacros.ClearSelection()
        btnNext_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Accumulator for the search: once found is True it stays True without reading searchstr, so
    ''' callers can chain many fields and the later checks cost nothing. Otherwise it runs a
    ''' case-insensitive substring test against cbSearch.Text. Example: found False, searchstr "Open
    ''' Notepad" and search text "note" give "OPEN NOTEPAD".Contains("NOTE"), which is True.
    ''' </summary>
    Private Function checkfound(ByRef found As Boolean, ByRef searchstr As String)
        If found = True Then
            Return True
        Else
            ' In Visual Basic, = Nothing on a String is also true for an empty string, so null and
            ' empty fields both leave found unchanged and never reach ToUpper.
            If searchstr = Nothing Then
                Return found
            ElseIf searchstr.ToUpper.Contains(cbSearch.Text.ToUpper) Then
                Return True
            Else
                Return found
            End If
        End If
    End Function
    Private Sub cbSearch_GotFocus(sender As Object, e As EventArgs) Handles cbSearch.GotFocus
        ' "Search..." is a placeholder text; it is cleared on focus so typing starts in an empty
        ' box.
        If cbSearch.Text = "Search..." Then cbSearch.Text = ""
    End Sub

    Private Sub cbSearch_LostFocus(sender As Object, e As EventArgs) Handles cbSearch.LostFocus
        ' Restores the placeholder when the box is left empty.
        If cbSearch.Text = "" Then cbSearch.Text = "Search..."
    End Sub

    ''' <summary>
    ''' Finds the next matching row below the selection and never wraps around: if the last row is
    ''' selected nothing happens, and if no row matches the selection stays as it was.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' With no commands the search returns at once, even when the grid holds rows tagged -1.
        If CurrentProfiles(CurrentProfileIndex).Commands Is Nothing Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).Commands.Count = 0 Then Exit Sub

        Dim _start As Integer = 0
        If dgMacros.SelectedRows.Count > 0 Then
            ' Example: with 10 rows and row 3 selected, rows 4 to 9 are scanned; with row 9
            ' selected the method returns immediately.
            If dgMacros.SelectedRows(0).Index = dgMacros.Rows.Count - 1 Then Exit Sub
            _start = dgMacros.SelectedRows(0).Index + 1
        End If
        For i As Integer = _start To dgMacros.Rows.Count - 1
            Dim currow As DataGridViewRow = dgMacros.Rows(i)
            Dim _searchstr As String = ""
            ' _found starts False for every row, so each row is judged on its own and a match is
            ' never carried over from the previous row.
            Dim _found As Boolean = False
            ' Rows tagged -1 are matched only on the text of their first cell, with leading spaces
            ' trimmed, and only when the profile has groups.
            If currow.Tag = -1 Then
                If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then Continue For
                If CurrentProfiles(CurrentProfileIndex).Groups.Count = 0 Then Continue For
                _searchstr = dgMacros(0, i).Value.ToString.TrimStart
                _found = checkfound(_found, _searchstr)
            Else
                ' Any other tag is an index into Commands. The recognition text and description
                ' are tested first, and the action list is scanned only if neither matched.
                Dim currcom As Main.Commands = CurrentProfiles(CurrentProfileIndex).Commands(CInt(currow.Tag))
                _found = checkfound(_found, currcom.RecocnitionText)
                _found = checkfound(_found, currcom.Description)
                If currcom.MacroActions IsNot Nothing And _found = False Then
                    If currcom.MacroActions.Length > 0 Then
                        For j As Integer = 0 To currcom.MacroActions.Length - 1
                            ' Each action matches on its type name from Main.GetActionFromID as
                            ' well as on its type-specific text, so searching for an action's name
                            ' finds every macro that uses that action.
                            _searchstr = Main.GetActionFromID(currcom.MacroActions(j).MacroType)
                            _found = checkfound(_found, _searchstr)
                            ' Each case reads only the text fields of the sub-record that belongs
                            ' to that MacroType; types without a case match only on their name.
                            ' The same list appears in btnPrev, and both must change together.
                            Select Case currcom.MacroActions(j).MacroType
                                Case 4
                                    _found = checkfound(_found, currcom.MacroActions(j).FindWindowAndActivate)
                                Case 12
                                    _found = checkfound(_found, currcom.MacroActions(j).WaitForWindow.WindowName)
                                Case 15
                                    _found = checkfound(_found, currcom.MacroActions(j).KillProcess.ProcessName)
                                Case 25
                                    _found = checkfound(_found, currcom.MacroActions(j).ChangeTargetWindow.TargetWindow)
                                Case 26
                                    _found = checkfound(_found, currcom.MacroActions(j).ChangeWindowTitle.Title)
                                Case 27
                                    _found = checkfound(_found, currcom.MacroActions(j).ResizeMoveWindow.WindowTitle)
                                Case 28
                                    _found = checkfound(_found, currcom.MacroActions(j).ChangeDisplayStyle.WindowTitle)
                                Case 45
                                    _found = checkfound(_found, currcom.MacroActions(j).WriteToLog.Text)
                                Case 50
                                    _found = checkfound(_found, currcom.MacroActions(j).OpenFileAction.FileName)
                                    _found = checkfound(_found, currcom.MacroActions(j).OpenFileAction.Arguments)
                                Case 53
                                    _found = checkfound(_found, currcom.MacroActions(j).PlaySound.AudioFile)
                                Case 54
                                    _found = checkfound(_found, currcom.MacroActions(j).SpeakText.Text)
                                Case 55
                                    _found = checkfound(_found, currcom.MacroActions(j).InsertText.Text)
                                Case 57
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Title)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Text)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Button1)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Button2)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Button3)
                                Case 58
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowOSD.OSDName)
                                    ' Every OSD text element is visited, and blank ones are
                                    ' skipped before the call.
                                    For Each elem As Main.OSDTextElement In currcom.MacroActions(j).ShowOSD.OSDTextElements
                                        If elem.Text <> "" Then
                                            _found = checkfound(_found, elem.Text)
                                        End If
                                    Next
                                Case 59
                                    _found = checkfound(_found, currcom.MacroActions(j).HideOSD)
                                Case 61
                                    _found = checkfound(_found, currcom.MacroActions(j).Comment)
                                Case 81
                                    _found = checkfound(_found, currcom.MacroActions(j).SendVirtualKeys.KeyCodes)
                                Case 90
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowUI.UIText)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowUI.VarUIText)
                                    ' UIElements is checked for Nothing and for being empty before
                                    ' the loop, and the loop stops at the first element that
                                    ' matches.
                                    If currcom.MacroActions(j).ShowUI.UIElements IsNot Nothing AndAlso currcom.MacroActions(j).ShowUI.UIElements.Count > 0 Then
                                        For Each elem As Main.UIElement In currcom.MacroActions(j).ShowUI.UIElements
                                            _found = checkfound(_found, elem.Text)
                                            _found = checkfound(_found, elem.VarText)
                                            _found = checkfound(_found, elem.ResultVariable)
                                            _found = checkfound(_found, elem.Name)
                                            _found = checkfound(_found, elem.VarValue)
                                            _found = checkfound(_found, elem.Value)
                                            If _found Then Exit For
                                        Next
                                    End If
                                Case 100
                                    _found = checkfound(_found, currcom.MacroActions(j).Label)
                                Case 101
                                    _found = checkfound(_found, currcom.MacroActions(j).GotoLabel)
                                Case 120
                                    _found = checkfound(_found, currcom.MacroActions(j).IfElseIf.Condition)
                                Case 150
                                    _found = checkfound(_found, currcom.MacroActions(j).SendToPlugin.PluginName)
                                    _found = checkfound(_found, currcom.MacroActions(j).SendToPlugin.Param1)
                                    _found = checkfound(_found, currcom.MacroActions(j).SendToPlugin.Param2)
                                    _found = checkfound(_found, currcom.MacroActions(j).SendToPlugin.Param3)
                                Case 200
                                    _found = checkfound(_found, currcom.MacroActions(j).SetVariable.Name)
                                    _found = checkfound(_found, currcom.MacroActions(j).SetVariable.Value)
                            End Select
                            ' Stops at the first matching action, so the remaining actions of this
                            ' command are not examined.
                            If _found Then
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            ' A match replaces the whole selection with this single row, scrolls it to the top of
            ' the view only when it is off screen, and ends the scan; the resulting
            ' SelectionChanged event then updates the buttons.
            If _found Then
                dgMacros.ClearSelection()
                dgMacros.Rows(i).Selected = True
                If Not dgMacros.Rows(i).Displayed Then
                    dgMacros.FirstDisplayedScrollingRowIndex = i
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of btnNext that scans upward from the row above the selection, or from the last row
    ''' when nothing is selected, again without wrapping around.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        If CurrentProfiles(CurrentProfileIndex).Commands Is Nothing Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).Commands.Count = 0 Then Exit Sub

        Dim _start As Integer = dgMacros.Rows.Count - 1
        If dgMacros.SelectedRows.Count > 0 Then
            ' Example: with 10 rows and row 3 selected, rows 2, 1 and 0 are scanned; with row 0
            ' selected the method returns immediately.
            If dgMacros.SelectedRows(0).Index = 0 Then Exit Sub
            _start = dgMacros.SelectedRows(0).Index - 1
        End If
        For i As Integer = _start To 0 Step -1
            Dim currow As DataGridViewRow = dgMacros.Rows(i)
            Dim _searchstr As String = ""
            Dim _found As Boolean = False
            ' Uses the same matching rules as btnNext: rows tagged -1 match on their first-cell
            ' text, and other rows match on command and action text.
            If currow.Tag = -1 Then
                If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then Continue For
                If CurrentProfiles(CurrentProfileIndex).Groups.Count = 0 Then Continue For
                _searchstr = dgMacros(0, i).Value.ToString.TrimStart
                _found = checkfound(_found, _searchstr)
            Else
                Dim currcom As Main.Commands = CurrentProfiles(CurrentProfileIndex).Commands(CInt(currow.Tag))
                _found = checkfound(_found, currcom.RecocnitionText)
                _found = checkfound(_found, currcom.Description)
                If currcom.MacroActions IsNot Nothing And _found = False Then
                    If currcom.MacroActions.Length > 0 Then
                        For j As Integer = 0 To currcom.MacroActions.Length - 1
                            _searchstr = Main.GetActionFromID(currcom.MacroActions(j).MacroType)
                            _found = checkfound(_found, _searchstr)
                            ' This field list duplicates the one in btnNext; a field added to one
                            ' must be added to the other, or the two search directions will find
                            ' different rows.
                            Select Case currcom.MacroActions(j).MacroType
                                Case 4
                                    _found = checkfound(_found, currcom.MacroActions(j).FindWindowAndActivate)
                                Case 12
                                    _found = checkfound(_found, currcom.MacroActions(j).WaitForWindow.WindowName)
                                Case 15
                                    _found = checkfound(_found, currcom.MacroActions(j).KillProcess.ProcessName)
                                Case 25
                                    _found = checkfound(_found, currcom.MacroActions(j).ChangeTargetWindow.TargetWindow)
                                Case 26
                                    _found = checkfound(_found, currcom.MacroActions(j).ChangeWindowTitle.Title)
                                Case 27
                                    _found = checkfound(_found, currcom.MacroActions(j).ResizeMoveWindow.WindowTitle)
                                Case 28
                                    _found = checkfound(_found, currcom.MacroActions(j).ChangeDisplayStyle.WindowTitle)
                                Case 45
                                    _found = checkfound(_found, currcom.MacroActions(j).WriteToLog.Text)
                                Case 50
                                    _found = checkfound(_found, currcom.MacroActions(j).OpenFileAction.FileName)
                                    _found = checkfound(_found, currcom.MacroActions(j).OpenFileAction.Arguments)
                                Case 53
                                    _found = checkfound(_found, currcom.MacroActions(j).PlaySound.AudioFile)
                                Case 54
                                    _found = checkfound(_found, currcom.MacroActions(j).SpeakText.Text)
                                Case 55
                                    _found = checkfound(_found, currcom.MacroActions(j).InsertText.Text)
                                Case 57
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Title)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Text)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Button1)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Button2)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowDialog.Button3)
                                Case 58
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowOSD.OSDName)
                                    For Each elem As Main.OSDTextElement In currcom.MacroActions(j).ShowOSD.OSDTextElements
                                        If elem.Text <> "" Then
                                            _found = checkfound(_found, elem.Text)
                                        End If
                                    Next
                                Case 59
                                    _found = checkfound(_found, currcom.MacroActions(j).HideOSD)
                                Case 61
                                    _found = checkfound(_found, currcom.MacroActions(j).Comment)
                                Case 81
                                    _found = checkfound(_found, currcom.MacroActions(j).SendVirtualKeys.KeyCodes)
                                Case 90
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowUI.UIText)
                                    _found = checkfound(_found, currcom.MacroActions(j).ShowUI.VarUIText)
                                    If currcom.MacroActions(j).ShowUI.UIElements IsNot Nothing AndAlso currcom.MacroActions(j).ShowUI.UIElements.Count > 0 Then
                                        For Each elem As Main.UIElement In currcom.MacroActions(j).ShowUI.UIElements
                                            _found = checkfound(_found, elem.Text)
                                            _found = checkfound(_found, elem.VarText)
                                            _found = checkfound(_found, elem.ResultVariable)
                                            _found = checkfound(_found, elem.Name)
                                            _found = checkfound(_found, elem.VarValue)
                                            _found = checkfound(_found, elem.Value)
                                            If _found Then Exit For
                                        Next
                                    End If
                                Case 100
                                    _found = checkfound(_found, currcom.MacroActions(j).Label)
                                Case 101
                                    _found = checkfound(_found, currcom.MacroActions(j).GotoLabel)
                                Case 120
                                    _found = checkfound(_found, currcom.MacroActions(j).IfElseIf.Condition)
                                Case 150
                                    _found = checkfound(_found, currcom.MacroActions(j).SendToPlugin.PluginName)
                                    _found = checkfound(_found, currcom.MacroActions(j).SendToPlugin.Param1)
                                    _found = checkfound(_found, currcom.MacroActions(j).SendToPlugin.Param2)
                                    _found = checkfound(_found, currcom.MacroActions(j).SendToPlugin.Param3)
                                Case 200
                                    _found = checkfound(_found, currcom.MacroActions(j).SetVariable.Name)
                                    _found = checkfound(_found, currcom.MacroActions(j).SetVariable.Value)
                            End Select
                            If _found Then
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            ' Uses the same selection and scroll handling as btnNext, so repeated Prev clicks step
            ' upward one match at a time.
            If _found Then
                dgMacros.ClearSelection()
                dgMacros.Rows(i).Selected = True
                If Not dgMacros.Rows(i).Displayed Then
                    dgMacros.FirstDisplayedScrollingRowIndex = i
                End If
                Exit For
            End If
        Next
    End Sub

#End Region

End Class
