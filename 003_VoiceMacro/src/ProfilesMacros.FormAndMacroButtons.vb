' Handles keyboard shortcuts, window placement and the add, edit, delete and HTML export actions
' for the profile macro form. The key handlers call the same click handlers the buttons use, so a
' shortcut behaves the same way as its button. Each grid row's Tag is either an index into the
' current profile's Commands array or -1 for a group header, whose group name sits in the Tag of
' cell 1. Editing opens AddMacro on a deep clone of the command. Deleting gathers GUIDs first and
' then locates each one again, because every removal shifts the array. Moving or resizing the form
' copies its bounds into Main._AppConfig and starts the config save timer.
Imports System.Speech.Synthesis
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports SharpDX.DirectInput

Partial Public Class ProfilesMacros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down move the selection one row by setting CurrentCell, and scroll only when the new
    ''' row falls outside the visible area. Other keys call the matching button or menu handlers.
    ''' </summary>
    Private Sub dgMacros_KeyDown(sender As Object, e As KeyEventArgs) Handles dgMacros.KeyDown

        ' Enter is marked handled and goes no further in this handler.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Return
        End If

        ' Every branch below reads SelectedRows(0), so with no selection there is nothing to act
        ' on.
        If dgMacros.SelectedRows.Count = 0 Then Return

        Dim r As DataGridView

        If e.KeyCode = Keys.Up Then
            'move up
            If dgMacros.SelectedRows(0).Index - 1 >= 0 Then
                dgMacros.CurrentCell = dgMacros.Item(0, dgMacros.SelectedRows(0).Index - 1)

                ' For example, if the selection moves from row 5 to row 4 while row 5 is the first
                ' displayed row, 4 < 5 and the view scrolls up by one row.
                If dgMacros.SelectedRows(0).Index < dgMacros.FirstDisplayedScrollingRowIndex And dgMacros.SelectedRows(0).Index >= 0 Then
                    r = dgMacros
                    r.FirstDisplayedScrollingRowIndex -= 1
                End If
            End If

            e.Handled = True

        ElseIf e.KeyCode = Keys.Down Then
            ' move down
            If dgMacros.SelectedRows(0).Index + 1 < dgMacros.Rows.Count Then
                dgMacros.CurrentCell = dgMacros.Item(0, dgMacros.SelectedRows(0).Index + 1)

                ' For example, with row 10 first displayed and 8 rows shown (a partly visible row
                ' counts), moving to row 17 gives 17 + 1 >= 10 + 8, so the view scrolls down by
                ' one row.
                If dgMacros.SelectedRows(0).Index + 1 >= dgMacros.FirstDisplayedScrollingRowIndex + dgMacros.DisplayedRowCount(True) Then
                    r = dgMacros
                    r.FirstDisplayedScrollingRowIndex += 1
                End If
            End If
            e.Handled = True
        ElseIf e.KeyCode = Keys.Space Then
            'toogle macro/group
            tsmToggleActive_Click(Me, Nothing)
            ' SuppressKeyPress stops the space from also reaching the grid as a typed character.
            e.SuppressKeyPress = True
            e.Handled = True
        ElseIf e.KeyCode = Keys.W Then
            'move macro/group up
            btnUp_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.S Then
            'move macro/group down
            btnDown_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.Delete Then
            'delete macro/group
            btnDeleteMacro_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.Apps Then
            'show group menu
            ctmGroups.Top = MousePosition.Y
            ctmGroups.Left = MousePosition.X

            If dgMacros.SelectedRows.Count = 0 Then Return

            ctmGroupsSetEntriesAndShow()
        ElseIf e.KeyCode = Keys.C And e.Control Then
            btnCopy_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.V And e.Control Then
            btnPaste_Click(Me, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Handles form-wide keys. F2 edits, Escape without Shift cancels, and F3 / Shift+F3 step to
    ''' the next or previous search hit only when search text exists. The Ctrl key state is kept in
    ''' HasControlPressed until KeyUp clears it.
    ''' </summary>
    Private Sub ProfilesMacros_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' F2 is checked in its own If, outside the ElseIf chain. It can never match any of the
        ' later keys.
        If e.KeyCode = Keys.F2 Then btnEditMacro_Click(Me, Nothing)

        If e.KeyCode = Keys.Escape And Not e.Shift Then
            btnCancel_Click(Me, Nothing)

        ElseIf e.KeyCode = Keys.F3 AndAlso cbSearch.Text <> "" Then
            ' Handled, or Mono passes the key from the search box on to its text part, which
            ' runs this a second time.
            e.Handled = True
            If Not e.Shift Then
                btnNext_Click(Me, Nothing)
            Else
                btnPrev_Click(Me, Nothing)
            End If
        ElseIf e.KeyCode = Keys.ControlKey Then
            ' Set here and cleared in ProfilesMacros_KeyUp, so it stays True for as long as Ctrl
            ' is held down.
            HasControlPressed = True

        ElseIf e.KeyCode = Keys.Enter Then
            ' Inside the search box, Enter runs the search and is suppressed so it does not also
            ' save. Anywhere else, Enter saves.
            If cbSearch.Focused Then
                e.Handled = True
                e.SuppressKeyPress = True
                btnSearch_Click(Me, Nothing)
            Else
                btnSave_Click(Me, Nothing)
            End If

        ElseIf e.KeyCode = Keys.F And e.Modifiers = Keys.Control Then
            'F
            e.Handled = True
            e.SuppressKeyPress = True

            ' Ctrl+F toggles the search panel. Opening it refills the search list and moves focus
            ' into the box.
            If SplitContainer1.Panel1Collapsed = False Then
                SplitContainer1.Panel1Collapsed = True
            Else
                SplitContainer1.Panel1Collapsed = False
                populateSearch()
                cbSearch.Focus()
            End If
        End If
    End Sub

    Private Sub ProfilesMacros_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ControlKey Then HasControlPressed = False
    End Sub

    ''' <summary>
    ''' A move reuses the resize logic to store the new position. Switching StartPosition to Manual
    ''' makes later showings use the stored Location instead of automatic placement.
    ''' </summary>
    Private Sub ProfilesMacros_Move(sender As Object, e As EventArgs) Handles Me.Move
        Me.ProfilesMacros_Resize(Me, Nothing)
        Me.StartPosition = FormStartPosition.Manual
    End Sub

    Private Sub ProfilesMacros_Resize(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' Nothing is recorded while Main is still starting up.
        If Main.MainStarting Then Return
        ' Hidden or minimized states are skipped, because a minimized form reports placeholder
        ' bounds rather than its real ones.
        If Me.Visible And Me.WindowState <> FormWindowState.Minimized Then
            Main._AppConfig.MacrosWinPos.Y = Me.Top
            Main._AppConfig.MacrosWinPos.X = Me.Left

            Main._AppConfig.MacrosWinSize.Width = Me.Width
            Main._AppConfig.MacrosWinSize.Height = Me.Height

            Main.TimerSaveConfigStart()
            Me.Refresh()
        End If
    End Sub

    Private Sub ProfilesMacros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Widening by one pixel and shrinking back raises a size change and a layout pass, and the
        ' final width is unchanged.
        Me.Width += 1
        Me.Width -= 1
    End Sub

    Private Sub Profiles_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        'workaround for anchors
        SplitContainer1.SplitterDistance = (TableLayoutPanelSearch.Height + 2)

        ' DirectAdd is a one-shot request: it is cleared before the add dialog opens, so the next
        ' showing does not open it again.
        If DirectAdd Then
            DirectAdd = False
            btnAddMacros_Click(Me, Nothing)
        Else
            dgMacros.Focus()
            If DirectEditIndexProfile >= 0 Then
                ' rowIndex starts at Rows.Count to mean "not found". With 12 rows and no matching
                ' Tag it stays 12, the check below sees 12 >= 12, and both direct-edit requests
                ' are cancelled.
                Dim rowIndex As Integer = dgMacros.Rows.Count
                For i As Integer = 0 To dgMacros.Rows.Count - 1
                    If dgMacros.Rows(i).Tag = DirectEditIndexMacro Then
                        rowIndex = i
                        Exit For
                    End If
                Next
                ' From here on, DirectEditIndexMacro holds a grid row position, not a command
                ' index.
                DirectEditIndexMacro = rowIndex

                If DirectEditIndexMacro >= dgMacros.Rows.Count Then
                    DirectEditIndexProfile = -1
                    DirectEditIndexMacro = -1
                    Return
                End If

                cbProfiles.SelectedIndex = DirectEditIndexProfile

                dgMacros.ClearSelection()
                If DirectEditIndexMacro >= 0 Then dgMacros.Rows(DirectEditIndexMacro).Selected = True

                ' Both values are reset to -1 so the direct edit happens only once.
                DirectEditIndexProfile = -1
                DirectEditIndexMacro = -1

                ' If the selected line in the main log contains "Next event:", the edit dialog is
                ' told to open on its scheduler.
                If Main.LogView.Item(0, Main.LogView.SelectedRows(0).Index).Value.ToString.Contains("Next event:") Then
                    AddMacro.OpenScheduler = True
                End If

                btnEditMacro_Click(Me, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Preselects the group for a new macro. A header row supplies its name from cell 1's Tag, and
    ''' a command row supplies its command's Group. "[no group]" becomes an empty string.
    ''' </summary>
    Private Sub btnAddMacros_Click(sender As Object, e As EventArgs) Handles btnAddMacros.Click
        If CurrentProfiles.Count = 0 Then Return

        If CurrentProfiles(CurrentProfileIndex).Groups IsNot Nothing Then
            If dgMacros.SelectedRows.Count > 0 Then
                If dgMacros.Rows(dgMacros.SelectedRows(0).Index).Tag = -1 Then
                    AddMacro.CurrentGroup = CStr(dgMacros.Item(1, dgMacros.SelectedRows(0).Index).Tag)
                Else
                    AddMacro.CurrentGroup = CurrentProfiles(CurrentProfileIndex).Commands(CInt(dgMacros.Rows(dgMacros.SelectedRows(0).Index).Tag)).Group
                End If
            End If

            If AddMacro.CurrentGroup = "[no group]" Then AddMacro.CurrentGroup = ""
        End If

        AddMacro.AddNew = True

        Try
            AddMacro.ShowDialog(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnEditMacro_Click(sender As Object, e As EventArgs) Handles btnEditMacro.Click
        ' If AddMacro is already visible, the handler returns instead of opening it a second time.
        If AddMacro.Visible Then Return
        If dgMacros.SelectedRows.Count = 0 Then Return

        ' Only command rows (Tag > -1) open for editing. The dialog receives a deep clone instead
        ' of the stored command.
        If dgMacros.Rows(dgMacros.SelectedRows(0).Index).Tag > -1 Then
            AddMacro.AddNew = False
            AddMacro.CurrentCommand = CurrentProfiles(CurrentProfileIndex).Commands(CInt(dgMacros.SelectedRows(0).Tag)).Deepclone()
            AddMacro.UpdateMe(False, False)
            AddMacro.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a command row edits it just as the edit button does. Double-clicking a group
    ''' header flips the Hidden flag of the group with that name and rebuilds the grid.
    ''' </summary>
    Private Sub dgMacros_CellDoubleClick(sender As Object, e As EventArgs) Handles dgMacros.CellDoubleClick
        If AddMacro.Visible Then Return
        If dgMacros.SelectedRows.Count = 0 Then Return

        If dgMacros.Rows(dgMacros.SelectedRows(0).Index).Tag > -1 Then
            AddMacro.AddNew = False
            AddMacro.CurrentCommand = CurrentProfiles(CurrentProfileIndex).Commands(CInt(dgMacros.SelectedRows(0).Tag)).Deepclone()
            AddMacro.UpdateMe(False, False)
            AddMacro.ShowDialog(Me)
        Else
            Dim g As String = CStr(dgMacros.Item(1, dgMacros.SelectedRows(0).Index).Tag)

            ' The "[no group]" header maps to "", so it toggles only a group whose Name is empty,
            ' if there is one.
            If g = "[no group]" Then g = ""

            Dim noGroup As Boolean = False

            For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Groups.Length - 1
                If g = CurrentProfiles(CurrentProfileIndex).Groups(i).Name Then
                    CurrentProfiles(CurrentProfileIndex).Groups(i).Hidden = Not CurrentProfiles(CurrentProfileIndex).Groups(i).Hidden
                    Exit For
                End If
            Next

            UpdateMacros(False)
        End If
    End Sub

    Private Sub btnDeleteMacro_Click(sender As Object, e As EventArgs) Handles btnDeleteMacro.Click
        ' Nothing happens while the search box has focus or while the delete button is disabled.
        If cbSearch.Focused Then Return
        If btnDeleteMacro.Enabled = False Then Return
        If dgMacros.SelectedRows.Count = 0 Then Return

        Try
            ' Selected rows are split into group names and command GUIDs. GUIDs are used because
            ' each removal shifts later array positions, which would make stored indexes point at
            ' the wrong commands.
            Dim tmpGroup As New List(Of String)
            Dim toDelete As New List(Of String)

            For i As Integer = 0 To dgMacros.SelectedRows.Count - 1

                If dgMacros.SelectedRows(i).Tag = -1 Then
                    ' The ungrouped header, whose cell 0 text is "  [no group]" with two leading
                    ' spaces, is never queued for group deletion.
                    If dgMacros.Item(0, dgMacros.SelectedRows(i).Index).Value <> "  [no group]" Then
                        tmpGroup.Add(CStr(dgMacros.Item(1, dgMacros.SelectedRows(i).Index).Tag))
                    End If
                Else
                    toDelete.Add(CurrentProfiles(CurrentProfileIndex).Commands(CInt(dgMacros.SelectedRows(i).Tag)).GUID)
                End If
            Next


            While toDelete.Count > 0

                ' Each queued GUID is searched for from the end of the array. Any auto-activate or
                ' auto-deactivate reference to that macro is cleared before removal.
                For y As Integer = CurrentProfiles(CurrentProfileIndex).Commands.Count - 1 To 0 Step -1
                    If toDelete(0) = CurrentProfiles(CurrentProfileIndex).Commands(y).GUID Then

                        If CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(y).GUID Then
                            CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = ""
                        End If

                        If CurrentProfiles(CurrentProfileIndex).AutoDeactivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(y).GUID Then
                            CurrentProfiles(CurrentProfileIndex).AutoDeactivateMacro = ""
                        End If

                        CurrentProfiles(CurrentProfileIndex).Commands = RemoveAt(Of Main.Commands)(CurrentProfiles(CurrentProfileIndex).Commands, y)

                        ' Removing the last command sets both Commands and Groups to Nothing and
                        ' empties the grid. Otherwise the group list is checked again against the
                        ' remaining commands.
                        If CurrentProfiles(CurrentProfileIndex).Commands.Length = 0 Then
                            CurrentProfiles(CurrentProfileIndex).Commands = Nothing
                            dgMacros.Rows.Clear()

                            CurrentProfiles(CurrentProfileIndex).Groups = Nothing
                        Else
                            CheckForNewGroups(True)
                        End If

                        toDelete.RemoveAt(0)

                        Exit For
                    End If
                Next

            End While

            ' Commands are deleted without asking, but deleting groups needs confirmation. The
            ' text changes for one group or several.
            If tmpGroup.Count > 0 Then
                Dim ans As DialogResult

                If tmpGroup.Count > 1 Then
                    ans = MsgBox("Are you sure you want delete " & tmpGroup.Count & " groups from this profile?" & vbCrLf & "Note: all prefixes/suffixes from this groups will be deleted too!", MsgBoxStyle.YesNo, "Delete groups")
                Else
                    ans = MsgBox("Are you sure you want delete group """ & tmpGroup(0) & """ from this profile?" & vbCrLf & "Note: all prefix/suffix from this group will be deleted too!", MsgBoxStyle.YesNo, "Delete group")
                End If

                ' Only an explicit No keeps the groups. Any other answer deletes every queued
                ' group.
                If ans <> Windows.Forms.DialogResult.No Then
                    For Each grp As String In tmpGroup
                        deleteGroup(grp)
                    Next
                End If
            End If

            ' The grid is rebuilt, and the search list is refilled only when the search panel is
            ' open.
            UpdateMacros(False)

            If Me.SplitContainer1.Panel1Collapsed = False Then populateSearch()
        Catch ex As Exception
            ' The original message and stack trace are combined into the text of the new
            ' exception, which keeps the original inner exception.
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace, ex.InnerException)
        End Try
    End Sub

    ''' <summary>
    ''' Returns if the export dialog was cancelled. Otherwise the dialog is disabled and shows a
    ''' wait cursor for the duration of the ExportHTML call.
    ''' </summary>
    Private Sub tsmExportHTML_Click(sender As Object, e As EventArgs) Handles tsmExportHTML.Click

        Dim spr As DialogResult = HTMLExport.ShowDialog(Me)

        If spr = Windows.Forms.DialogResult.Cancel Then
            Return
        End If

        HTMLExport.UseWaitCursor = True
        HTMLExport.Enabled = False
        ExportHTML()
        HTMLExport.UseWaitCursor = False
        HTMLExport.Enabled = True
    End Sub

End Class
