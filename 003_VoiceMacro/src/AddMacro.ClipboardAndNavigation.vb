' Provides the macro editor form's copy, cut and paste of macro actions, clipboard export,
' context-menu enabling and stepping between macros. The action grid dgSubComds is read as
' mirroring CurrentCommand.MacroActions row for row, so grid row i and array index i are used
' interchangeably. Copy fills the copyAction buffer, which paste later splices into the array
' before UpdateMe redraws the grid. The previous and next buttons first run CheckChanges, which
' may save or cancel, then load a deep clone of the neighbouring command from the ProfilesMacros
' grid. Moving or resizing the window stores its bounds in Main._AppConfig and starts the config
' save timer.
Partial Public Class AddMacro
    Inherits System.Windows.Forms.Form

    Private Sub tsmCopyAllToClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopyAllToClip.Click
        If dgSubComds.Rows.Count = 0 Then Exit Sub
        Dim x As String = ""
        ' Walks the action array rather than the grid, reading grid row i for each action, so both
        ' must have the same length and order.
        For i As Integer = 0 To CurrentCommand.MacroActions.Length - 1 Step 1
            ' Column 1 holds the displayed text, whose leading spaces show nesting; only that
            ' indentation is reused, while the text itself is rebuilt from the action.
            Dim Spaces As String = dgSubComds.Item(1, i).Value.ToString()
            If Spaces.StartsWith(" ") = True Then
                ' Counts the leading spaces, e.g. "   Pause" has length 8 and trims to 5, giving 3
                ' spaces.
                Spaces = StrDup(Spaces.Length - Spaces.TrimStart().Length, " ")
            Else
                Spaces = ""
            End If
            ' Every line, including the last, ends with a newline.
            x &= Spaces & ProfilesMacros.GetMacroActionDesc(CurrentCommand.MacroActions(i), False, 0) & vbNewLine
        Next
        ' Clipboard access can throw, for example when another process holds the clipboard, so
        ' failures are reported instead of crashing the form.
        Try
            Clipboard.SetText(x)
        Catch ex As Exception
            MsgBox("Error while trying to copy text to clipboard:" & vbNewLine & ex.Message.ToString, MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
        End Try
    End Sub

    Private Sub tsmCopySelectedToClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopySelectedToClip.Click
        If dgSubComds.Rows.Count = 0 Then Exit Sub
        If dgSubComds.SelectedRows.Count = 0 Then Exit Sub
        Dim x As String = ""
        ' Scans rows in grid order, so the text follows macro order regardless of the order in
        ' which rows were selected; unlike copy-all, no indentation is added.
        For i As Integer = 0 To dgSubComds.Rows.Count - 1 Step 1
            If dgSubComds.Rows(i).Selected = True Then
                ' Puts a newline only between entries, so the text has no trailing newline.
                If x <> "" Then x &= vbNewLine
                x &= ProfilesMacros.GetMacroActionDesc(CurrentCommand.MacroActions(i), False, 0)
            End If
        Next
        Try
            Clipboard.SetText(x)
        Catch ex As Exception
            MsgBox("Error while trying to copy text to clipboard:" & vbNewLine & ex.Message.ToString, MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
        End Try
    End Sub

    Private Sub ctmCopyGUIDs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctmCopyGUIDs.Click
        Try
            ' Produces "profileGUID/commandGUID" for the macro being edited.
            Clipboard.SetText(ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).GUID & "/" & CurrentCommand.GUID, TextDataFormat.UnicodeText)
        Catch ex As Exception
            MsgBox("Error while trying to copy text to clipboard:" & vbNewLine & ex.Message.ToString, MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
        End Try
    End Sub

    Private Sub ctmCutAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctmCutAction.Click
        ' Copies first so the buffer holds the actions before the delete removes them; both
        ' handlers get Nothing as their event args.
        ctmCopyAction_Click(Me, Nothing)
        btnDeleteCom_Click(Me, Nothing)
    End Sub

    Private Sub ctmCopyAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctmCopyAction.Click
        If dgSubComds.SelectedRows.Count = 0 Then Exit Sub
        ' Sizes the buffer to the selection so that x ends exactly at its last slot.
        ReDim copyAction(dgSubComds.SelectedRows.Count - 1)
        Dim x As Integer = 0
        For i As Integer = 0 To dgSubComds.Rows.Count - 1 Step 1
            If dgSubComds.Rows(i).Selected = True Then
                ' Fills the buffer in grid order, so paste keeps the original sequence.
                copyAction(x) = CurrentCommand.MacroActions(i)
                x += 1
            End If
        Next
        ' Paste stays enabled afterwards, since the buffer keeps its contents until the next copy.
        ctmPasteAction.Enabled = True
    End Sub

    Private Sub ctmPasteAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctmPasteAction.Click
        If copyAction Is Nothing Then Exit Sub
        If copyAction.Count > 0 Then
            ' Nothing is pasted when the first buffered action is a Pause.
            If copyAction(0).MacroType <> Main.MacroTypes.Pause Then
                IsEditing = True
                Dim sIndex As Integer = 0
                ' Inserts after the first entry of SelectedRows, or at the top when nothing is
                ' selected.
                If dgSubComds.SelectedRows.Count > 0 Then sIndex = dgSubComds.SelectedRows(0).Index + 1

                ' On a macro with no actions yet, the array is created at the buffer's size;
                ' sIndex is then 0 and the shift loop below has no iterations.
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(copyAction.Length - 1)
                Else
                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1 + copyAction.Length)
                End If

                ' Shifts the tail right by the buffer length, working from the end so no element
                ' is overwritten before it is moved. Example: 3 actions and 2 pasted at sIndex 1
                ' give length 5, then a(4)=a(2) and a(3)=a(1), freeing slots 1 and 2.
                For i As Integer = CurrentCommand.MacroActions.Count - 1 To sIndex + copyAction.Length Step -1
                    CurrentCommand.MacroActions(i) = CurrentCommand.MacroActions(i - copyAction.Length)
                Next
                For i As Integer = sIndex To sIndex + copyAction.Count - 1 Step 1
                    CurrentCommand.MacroActions(i) = copyAction(i - sIndex)
                Next
                ' The grid must be rebuilt before the new rows exist to be selected below.
                UpdateMe(False, False)
                dgSubComds.ClearSelection()
                For i As Integer = sIndex To sIndex + copyAction.Count - 1 Step 1
                    dgSubComds.Rows(i).Selected = True
                Next
                IsEditing = False
            End If
        End If
    End Sub

    Private Sub dgSubComds_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSubComds.SelectionChanged
        If dgSubComds.SelectedRows.Count > 0 Then
            ' Clone is offered only for a single selected row.
            If dgSubComds.SelectedRows.Count = 1 Then btnClone.Enabled = True Else btnClone.Enabled = False
            ' Shows the position of SelectedRows(0) against the total row count, 1-based.
            lblLine.Text = "Line " & dgSubComds.SelectedRows(0).Index + 1 & "/" & dgSubComds.RowCount
        Else
            lblLine.Text = "Line 0/0"
        End If
    End Sub

    Private Sub cbRealtime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRealtime.CheckedChanged
        If cbRealtime.Checked = True Then
            ' The two options are mutually exclusive; unchecking the other box raises its handler,
            ' which does nothing because that box is no longer checked.
            If cbInsertPause.Checked = True Then cbInsertPause.Checked = False
        End If
    End Sub

    Private Sub cbInsertPause_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbInsertPause.CheckedChanged
        If cbInsertPause.Checked = True Then
            If cbRealtime.Checked = True Then cbRealtime.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Also called from the Move handler, so it stores both position and size whenever either
    ''' changes.
    ''' </summary>
    Private Sub AddMacro_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' Skipped while the main form is starting, and later for a hidden or minimized window, so
        ' a minimized window's placement is not saved.
        If Main.MainStarting = True Then Exit Sub
        If Me.Visible = True And Me.WindowState <> FormWindowState.Minimized Then
            Main._AppConfig.AddMacroWinPos.Y = Me.Top
            Main._AppConfig.AddMacroWinPos.X = Me.Left
            Main._AppConfig.AddMacroWinSize.Width = Me.Width
            Main._AppConfig.AddMacroWinSize.Height = Me.Height
            Main.TimerSaveConfigStart()
            ' Disabling then enabling restarts the timer's interval, so repeated moves postpone
            ' the single repaint until movement stops.
            TimerRefresh.Enabled = False
            TimerRefresh.Enabled = True
        End If
    End Sub

    Private Sub TimerRefresh_Tick(sender As System.Object, e As System.EventArgs) Handles TimerRefresh.Tick
        ' Runs once per restart: the timer switches itself off before repainting.
        TimerRefresh.Enabled = False
        Me.Refresh()
    End Sub

    Private Sub AddMacro_Move(sender As System.Object, e As System.EventArgs) Handles Me.Move
        AddMacro_Resize(Me, Nothing)
        ' Manual start position makes the form keep the location it was moved to instead of being
        ' placed by a start-position rule.
        Me.StartPosition = FormStartPosition.Manual
    End Sub


    Private Sub cbScheduler_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbScheduler.CheckedChanged
        txtScheduler.Enabled = cbScheduler.Checked
    End Sub

    ''' <summary>
    ''' Returns True and warns when the macro already has a Toggle ON/OFF action whose ToggleOnOff
    ''' equals onoff; returns False for a missing or empty action list.
    ''' </summary>
    Private Function checkToggleCount(ByVal onoff As Integer) As Boolean
        If CurrentCommand.MacroActions Is Nothing Then Return False
        If CurrentCommand.MacroActions.Count = 0 Then Return False
        Dim handled As Boolean = False
        For i As Integer = 0 To CurrentCommand.MacroActions.Count - 1 Step 1
            If CurrentCommand.MacroActions(i).MacroType = Main.MacroTypes.Toggle_OnOff Then
                If CurrentCommand.MacroActions(i).Toggle.ToggleOnOff = onoff Then
                    handled = True
                    Exit For
                End If
            End If
        Next
        If handled = True Then
            MsgBox("Toggle ON/OFF are meant to be used only one time per macro!", MsgBoxStyle.OkOnly, "VoiceMacro - Warning")
            Return True
        End If
        Return False
    End Function

    Private Sub btnPrevMacro_Click(sender As System.Object, e As System.EventArgs) Handles btnPrevMacro.Click
        ' Stepping is disabled while adding a new macro, since the form's command has no row of
        ' its own.
        If AddNew = True Then Exit Sub
        If ProfilesMacros.dgMacros.SelectedRows.Count = 0 Then Exit Sub
        ' The button is disabled during the step so repeated clicks are ignored while the save
        ' prompt or reload runs.
        btnPrevMacro.Enabled = False
        ' The selected row's Tag is the command index compared against for unsaved changes; Cancel
        ' in the prompt stops the step.
        If CheckChanges(ProfilesMacros.dgMacros.SelectedRows(0).Tag) = False Then
            btnPrevMacro.Enabled = True
            Exit Sub
        End If
        If ProfilesMacros.dgMacros.SelectedRows(0).Index - 1 >= 0 Then
            Dim j As Integer
            Dim add As Boolean = False
            Dim RowsAdded As Integer = 0
            ' Walks upward past rows tagged -1, which do not refer to a command; RowsAdded counts
            ' the rows stepped over, including the one found.
            For j = ProfilesMacros.dgMacros.SelectedRows(0).Index - 1 To 0 Step -1
                RowsAdded += 1
                If ProfilesMacros.dgMacros.Rows(j).Tag <> -1 Then
                    add = True
                    Exit For
                End If
            Next
            If add = True Then
                ProfilesMacros.dgMacros.ClearSelection()
                ProfilesMacros.dgMacros.Rows(j).Selected = True
                ' Edits a deep clone, so the profile's stored command stays unchanged until saved.
                CurrentCommand = ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(ProfilesMacros.dgMacros.Rows(j).Tag).Deepclone
                UpdateMe(False, False)
                ' Scrolls up by the step count when j minus that count is above the first visible
                ' row and not negative. Example: from row 10 with row 9 tagged -1, j is 8 and
                ' RowsAdded is 2; with row 7 first visible, 6 < 7 so row 5 becomes first visible.
                If ProfilesMacros.dgMacros.SelectedRows(0).Index - RowsAdded < ProfilesMacros.dgMacros.FirstDisplayedScrollingRowIndex And ProfilesMacros.dgMacros.SelectedRows(0).Index - RowsAdded >= 0 Then
                    ProfilesMacros.dgMacros.FirstDisplayedScrollingRowIndex -= RowsAdded
                End If
            End If
        End If
        btnPrevMacro.Enabled = True
        btnPrevMacro.Focus()
    End Sub

    Private Sub btnNextMacro_Click(sender As System.Object, e As System.EventArgs) Handles btnNextMacro.Click
        If AddNew = True Then Exit Sub
        If ProfilesMacros.dgMacros.SelectedRows.Count = 0 Then Exit Sub
        btnNextMacro.Enabled = False
        If CheckChanges(ProfilesMacros.dgMacros.SelectedRows(0).Tag) = False Then
            btnNextMacro.Enabled = True
            Exit Sub
        End If
        If ProfilesMacros.dgMacros.SelectedRows(0).Index + 1 < ProfilesMacros.dgMacros.Rows.Count Then
            Dim j As Integer
            Dim add As Boolean = False
            Dim RowsAdded As Integer = 0
            ' Mirrors the previous-macro search downward, skipping rows tagged -1.
            For j = ProfilesMacros.dgMacros.SelectedRows(0).Index + 1 To ProfilesMacros.dgMacros.Rows.Count - 1 Step 1
                RowsAdded += 1
                If ProfilesMacros.dgMacros.Rows(j).Tag <> -1 Then
                    add = True
                    Exit For
                End If
            Next
            If add = True Then
                ProfilesMacros.dgMacros.ClearSelection()
                ProfilesMacros.dgMacros.Rows(j).Selected = True
                CurrentCommand = ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(ProfilesMacros.dgMacros.Rows(j).Tag).Deepclone
                UpdateMe(False, False)
                ' DisplayedRowCount(True) includes a partly visible last row. Example: rows 0 to 9
                ' visible, j is 9 and RowsAdded is 1; 10 >= 0+10 scrolls down by one.
                If ProfilesMacros.dgMacros.SelectedRows(0).Index + RowsAdded >= ProfilesMacros.dgMacros.FirstDisplayedScrollingRowIndex + ProfilesMacros.dgMacros.DisplayedRowCount(True) Then
                    ProfilesMacros.dgMacros.FirstDisplayedScrollingRowIndex += RowsAdded
                End If
            End If
        End If
        btnNextMacro.Enabled = True
        btnNextMacro.Focus()
    End Sub

    ''' <summary>
    ''' Delegate signatures for invoking update and cancel methods that take a row index.
    ''' </summary>
    Public Delegate Sub StartUpdateMethod(ByVal noupdate As Boolean, ByVal rowindex As Integer)
    Public Delegate Sub StartCancelMethod(ByVal rowindex As Integer)

    ''' <summary>
    ''' Returns True when the caller may move on, after a save, a No, or when nothing changed, and
    ''' False only when the user chooses Cancel.
    ''' </summary>
    Private Function CheckChanges(ByVal Index As Integer) As Boolean
        If CurrentCommand = Nothing Then Return True
        Dim Org As Main.Commands
        ' An index of -1, a missing command list or an out-of-range index leaves Org as Nothing,
        ' so any loaded command counts as changed.
        If Index = -1 Then
            Org = Nothing
        ElseIf ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands Is Nothing Then
            Org = Nothing
        ElseIf ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands.Count - 1 < Index Or Index < 0 Then
            Org = Nothing
        Else
            Org = ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(Index).Deepclone
        End If
        ' Compares the stored command with the edited one using the Commands type's own inequality
        ' operator.
        If Org <> CurrentCommand Then
            Dim y As MsgBoxResult = MsgBox("Do you want to save changes to """ & CurrentCommand.RecocnitionText & """?", MsgBoxStyle.YesNoCancel, "VoiceMacro - Save changes")
            If y = MsgBoxResult.Yes Then
                ' Saves through the save button's handler, passing True as its third argument,
                ' before the caller moves on.
                btnSave_Click(Me, Nothing, True)
                Return True
            ElseIf y = MsgBoxResult.No Then
                Return True
            ElseIf y = MsgBoxResult.Cancel Then
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub dgSubComds_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSubComds.MouseClick
        ' Handles only a right click on an empty grid; clicks on rows are handled by the
        ' cell-click handler.
        If e.Button <> MouseButtons.Right Or dgSubComds.RowCount > 0 Then Exit Sub
        ' With no rows, every copy and cut item is disabled; the paste item keeps its state, so an
        ' earlier copy can still be pasted into an empty macro.
        ctmCutAction.Enabled = False
        ctmCopyAction.Enabled = False
        tsmCopySelectedToClip.Enabled = False
        tsmCopyAllToClip.Enabled = False
        ctmMacros.Show(System.Windows.Forms.Control.MousePosition)
    End Sub

    Private Sub dgSubComds_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgSubComds.CellMouseClick
        ' Clicks on the column header row (index -1) are ignored.
        If e.RowIndex = -1 Then Exit Sub
        If e.Button = MouseButtons.Right Then
            ' A right click on a multi-row selection keeps it, so the menu acts on all selected
            ' rows; otherwise the clicked row becomes the only selection.
            If dgSubComds.SelectedRows.Count < 2 Then
                dgSubComds.ClearSelection()
                If e.RowIndex > -1 And e.RowIndex < dgSubComds.Rows.Count Then dgSubComds.Rows(e.RowIndex).Selected = True
            End If
            ' The selection can still be empty if the clicked index was outside the row range.
            If dgSubComds.SelectedRows.Count = 0 Then
                ctmCutAction.Enabled = False
                ctmCopyAction.Enabled = False
                tsmCopySelectedToClip.Enabled = False
                If dgSubComds.RowCount = 0 Then
                    tsmCopyAllToClip.Enabled = False
                Else
                    tsmCopyAllToClip.Enabled = True
                End If
            Else
                ctmCutAction.Enabled = True
                ctmCopyAction.Enabled = True
                tsmCopySelectedToClip.Enabled = True
                tsmCopyAllToClip.Enabled = True
            End If
            ctmMacros.Show(System.Windows.Forms.Control.MousePosition)
        End If
    End Sub

    Private Sub ctmMacros_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctmMacros.KeyDown
        ' Pressing the context-menu key again while the menu is open closes it.
        If e.KeyCode = Keys.Apps Then
            ctmMacros.Close()
        End If
    End Sub

End Class
