' Manages the macro grid of the profile editor. It imports a profile file into CurrentProfiles as
' a new profile, a replacement or a merge. Its buttons and menu items reorder, sort, toggle, group
' and copy macros. Every handler works on CurrentProfiles(CurrentProfileIndex) and then calls
' UpdateMacros(False) to rebuild dgMacros from it. In the grid, a row Tag of -1 marks a group
' header whose column-1 cell Tag holds the group name; any other row Tag is an index into the
' current profile's Commands array, so after Commands or Groups are reordered the grid must be
' redrawn before row Tags are read again.
Partial Public Class ProfilesMacros
    Inherits System.Windows.Forms.Form

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ' The start folder is chosen only while the dialog has none, so later imports open
        ' wherever the user last browsed; the configured import/export folder wins over the
        ' startup path.
        If OpenFileDialog.InitialDirectory = "" Then
            If Main._AppConfig.ImportExportDir <> "" Then
                OpenFileDialog.InitialDirectory = Main._AppConfig.ImportExportDir
            Else
                OpenFileDialog.InitialDirectory = Main.MyStartupPath
            End If
        End If
        Dim Res As System.Windows.Forms.DialogResult
        Res = OpenFileDialog.ShowDialog(Me)

        ' A cancelled dialog imports nothing; the result of Import is not used here, since Import
        ' shows its own message on failure.
        If Res = Windows.Forms.DialogResult.OK Then Import(OpenFileDialog.FileName, False)
        ' Mono hands the keyboard back to no control when a dialog closes, so keys (Ctrl for Save)
        ' would miss this window; focusing it returns the keyboard to its active control.
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Returns True once the file's profile is stored and selected, and False when the file is
    ''' missing, the user cancels the GUID-clash dialog, or reading fails. With demoprofile set, a
    ''' newly added profile keeps its name without the " (Import)" suffix.
    ''' </summary>
    Public Function Import(ByVal FileName As String, Optional ByVal demoprofile As Boolean = False) As Boolean
        If Not IO.File.Exists(FileName) Then Return False
        Dim ReplaceProfile As Boolean = False
        Dim MergeProfile As Boolean = False
        Dim MergeWithSameNames As Boolean = False
        Dim MergeKeepGUID As Boolean = False
        Dim Profile As Main.VoiceMacroProfile
        Dim sr As IO.StreamReader = Nothing
        Try
            ' The file is read as UTF-8 and deserialized in one pass; any exception in the Try
            ' block, whether from bad XML or a missing member such as Commands, ends in the
            ' "corrupt" message and False.
            sr = New IO.StreamReader(FileName, System.Text.Encoding.UTF8)
            Dim x As System.Xml.Serialization.XmlSerializer
            x = New System.Xml.Serialization.XmlSerializer(GetType(Main.VoiceMacroProfile))
            Profile = x.Deserialize(sr)
            x = Nothing
            sr.Close()
            sr = Nothing

            ' Only the first existing profile with the same GUID triggers the dialog; with no
            ' clash both flags stay False and the file is added as a new profile.
            For i As Integer = 0 To CurrentProfiles.Length - 1
                If CurrentProfiles(i).GUID = Profile.GUID Then
                    Dim xRes As Windows.Forms.DialogResult = DialogImport.ShowDialog(Me)
                    If xRes = Windows.Forms.DialogResult.OK Then
                        If DialogImport.rbImportChoice1.Checked Then
                            ReplaceProfile = True
                            CurrentProfileIndex = i
                            ' Replace reuses slot i, so the profile keeps its position in the list
                            ' and in cbProfiles.
                            CurrentProfiles(CurrentProfileIndex) = Nothing
                        ElseIf DialogImport.rbImportChoice2.Checked Then
                            ' A fresh GUID removes the clash, so the file is then added as a
                            ' separate new profile.
                            Profile.GUID = Guid.NewGuid().ToString()
                        ElseIf DialogImport.rbImportChoice3.Checked Then
                            MergeProfile = True
                            CurrentProfileIndex = i
                            MergeWithSameNames = DialogImport.cbReplaceWithSameNames.Checked
                            MergeKeepGUID = DialogImport.cbKeepOldGUID.Checked
                        End If
                    Else
                        ' Cancelling the dialog leaves CurrentProfiles untouched.
                        Return False
                    End If
                    Exit For
                End If
            Next

            ' The list entry is appended before the array slot, and both go at the end, so
            ' cbProfiles positions keep matching CurrentProfiles indexes for the selection made at
            ' the end of Import.
            If Not ReplaceProfile = True And Not MergeProfile = True Then
                If Not demoprofile Then
                    cbProfiles.Items.Add(Profile.ProfileName & " (Import)")
                Else
                    cbProfiles.Items.Add(Profile.ProfileName)
                End If
            End If

            ' With no profiles there can be no GUID clash, so this branch always creates slot 0
            ' for a new profile; replace and merge keep the index set in the loop above.
            If CurrentProfiles.Length = 0 Then
                ReDim CurrentProfiles(0)
                CurrentProfileIndex = 0
            Else
                If Not ReplaceProfile = True And Not MergeProfile = True Then
                    ReDim Preserve CurrentProfiles(CurrentProfiles.Length)
                    CurrentProfileIndex = CurrentProfiles.Length - 1
                End If
            End If

            ' Header fields are always taken from the file, even in a merge; only the Commands
            ' handling differs between the three modes.
            CurrentProfiles(CurrentProfileIndex).TargetWindow = Profile.TargetWindow
            CurrentProfiles(CurrentProfileIndex).TargetExecutable = Profile.TargetExecutable
            CurrentProfiles(CurrentProfileIndex).LockProfile = Profile.LockProfile
            CurrentProfiles(CurrentProfileIndex).TargetProfiles = Profile.TargetProfiles
            If Not demoprofile And Not ReplaceProfile And Not MergeProfile Then
                CurrentProfiles(CurrentProfileIndex).ProfileName = Profile.ProfileName & " (Import)"
            Else
                CurrentProfiles(CurrentProfileIndex).ProfileName = Profile.ProfileName
            End If
            CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = Profile.AutoActivateMacro
            CurrentProfiles(CurrentProfileIndex).AutoDeactivateMacro = Profile.AutoDeactivateMacro
            CurrentProfiles(CurrentProfileIndex).Inactive = Profile.Inactive
            CurrentProfiles(CurrentProfileIndex).GUID = Profile.GUID
            ' New and replaced profiles get a full deep copy of the file's commands; for example,
            ' 5 imported commands give a Commands array of exactly 5 entries.
            If Not MergeProfile Then
                ReDim CurrentProfiles(CurrentProfileIndex).Commands(Profile.Commands.Length - 1)
                For i As Integer = 0 To Profile.Commands.Length - 1
                    CurrentProfiles(CurrentProfileIndex).Commands(i) = Profile.Commands(i).Deepclone
                Next
            Else
                ' Merge by GUID: an imported command replaces the existing command with the same
                ' GUID and is otherwise appended. With existing A,B and imported B',C the result
                ' is A,B',C.
                If Not MergeWithSameNames Then

                    Dim ProcessedCommand As Boolean
                    For i2 As Integer = 0 To Profile.Commands.Length - 1 Step 1
                        ProcessedCommand = False
                        ' The inner bound is read anew for each imported command, so commands
                        ' appended earlier in this merge are searched too.
                        For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Commands.Length - 1 Step 1
                            If CurrentProfiles(CurrentProfileIndex).Commands(i).GUID = Profile.Commands(i2).GUID Then
                                ProcessedCommand = True
                                CurrentProfiles(CurrentProfileIndex).Commands(i) = Nothing
                                CurrentProfiles(CurrentProfileIndex).Commands(i) = Profile.Commands(i2).Deepclone
                                Profile.Commands(i2).GUID = ""
                                Exit For
                            End If
                        Next
                        If Not ProcessedCommand = True Then
                            ReDim Preserve CurrentProfiles(CurrentProfileIndex).Commands(CurrentProfiles(CurrentProfileIndex).Commands.Length)
                            CurrentProfiles(CurrentProfileIndex).Commands(CurrentProfiles(CurrentProfileIndex).Commands.Length - 1) = Profile.Commands(i2).Deepclone
                        End If
                    Next

                Else

                    ' Merge by recognition text. DoneCommands marks existing slots already
                    ' overwritten, so two imported commands with the same text replace two
                    ' different existing commands rather than the same one twice.
                    Dim ProcessedCommand As Boolean
                    Dim DoneCommands(CurrentProfiles(CurrentProfileIndex).Commands.Length - 1) As Boolean
                    For i2 As Integer = 0 To Profile.Commands.Length - 1

                        ProcessedCommand = False
                        For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Commands.Length - 1
                            If DoneCommands(i) = True Then
                                Continue For
                            End If
                            If CurrentProfiles(CurrentProfileIndex).Commands(i).RecocnitionText = Profile.Commands(i2).RecocnitionText Then
                                ProcessedCommand = True
                                Dim KeepOldGUID As String = CurrentProfiles(CurrentProfileIndex).Commands(i).GUID
                                CurrentProfiles(CurrentProfileIndex).Commands(i) = Nothing
                                CurrentProfiles(CurrentProfileIndex).Commands(i) = Profile.Commands(i2).Deepclone
                                DoneCommands(i) = True
                                Profile.Commands(i2).RecocnitionText = ""
                                ' Keeping the old GUID lets GUID references, such as the
                                ' AutoActivateMacro values set by btnAuto_Click, still point at
                                ' the replaced command.
                                If MergeKeepGUID Then CurrentProfiles(CurrentProfileIndex).Commands(i).GUID = KeepOldGUID
                                Exit For
                            End If
                        Next
                        If Not ProcessedCommand = True Then
                            ' DoneCommands is grown with Commands and stays at least as long, so
                            ' later DoneCommands(i) lookups stay in range; the appended slot is
                            ' not marked done, so a later imported command with the same text can
                            ' still match it.
                            ReDim Preserve CurrentProfiles(CurrentProfileIndex).Commands(CurrentProfiles(CurrentProfileIndex).Commands.Length)
                            ReDim Preserve DoneCommands(CurrentProfiles(CurrentProfileIndex).Commands.Length)
                            CurrentProfiles(CurrentProfileIndex).Commands(CurrentProfiles(CurrentProfileIndex).Commands.Length - 1) = Profile.Commands(i2).Deepclone
                        End If
                    Next

                End If

            End If
            ' The file's groups replace the slot's groups entirely; when the file has no groups,
            ' the slot's Groups array is left as it was.
            If Not Profile.Groups Is Nothing Then
                ReDim CurrentProfiles(CurrentProfileIndex).Groups(Profile.Groups.Length - 1)
                For i As Integer = 0 To Profile.Groups.Length - 1
                    CurrentProfiles(CurrentProfileIndex).Groups(i) = Profile.Groups(i)
                Next
            End If
            Profile = Nothing
        Catch ex As Exception
            If sr IsNot Nothing Then sr.Close()
            MsgBox(FileName & Chr(13) & Chr(10) & "seems to be corrupt, sorry!", MsgBoxStyle.Information, "VoiceMacro - Error!")
            Return False
        End Try

        ' Assigning an unchanged SelectedIndex raises no change event, so when the imported
        ' profile is already the selected one the grid is redrawn here directly.
        If cbProfiles.SelectedIndex = CurrentProfileIndex Then
            UpdateMacros(False)
        Else
            cbProfiles.SelectedIndex = CurrentProfileIndex
        End If
        Return True
    End Function

    ''' <summary>
    ''' Moves the selected group one place up in Groups, or swaps the selected macro with the one
    ''' above it. Macros never cross a group header.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        If dgMacros.SelectedRows Is Nothing Then Exit Sub
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        If dgMacros.SelectedRows(0).Index = 0 Then Exit Sub
        Dim OldRowIndex As Integer = dgMacros.SelectedRows(0).Index
        If dgMacros.Rows(dgMacros.SelectedRows(0).Index).Tag = -1 Then
            Dim SelectedGroup As String = dgMacros(1, dgMacros.SelectedRows(0).Index).Tag
            ' The header for ungrouped macros shows "[no group]" but that group is stored with an
            ' empty name.
            If SelectedGroup = "[no group]" Then SelectedGroup = ""
            Dim i As Integer = 0
            For i = 0 To CurrentProfiles(CurrentProfileIndex).Groups.Length - 1 Step 1
                If CurrentProfiles(CurrentProfileIndex).Groups(i).Name = SelectedGroup Then
                    Exit For
                End If
            Next
            ' The group at position 1 is not moved above position 0. For example, Groups "",A,B
            ' with B selected (i = 2) becomes "",B,A.
            If i > 1 Or SelectedGroup = "" Then
                SuspendControl(dgMacros)
                Dim SwitchGroup As New Main.Group
                SwitchGroup = CurrentProfiles(CurrentProfileIndex).Groups(i)
                CurrentProfiles(CurrentProfileIndex).Groups(i) = CurrentProfiles(CurrentProfileIndex).Groups(i - 1)
                CurrentProfiles(CurrentProfileIndex).Groups(i - 1) = SwitchGroup
                ' After the swap Groups(i) holds the group that was above, and its header is found
                ' by scanning upward from the selected row.
                For i2 As Integer = dgMacros.SelectedRows(0).Index To 0 Step -1
                    If dgMacros(1, i2).Tag = CurrentProfiles(CurrentProfileIndex).Groups(i).Name Then
                        dgMacros.Rows(i2).Selected = True
                        Exit For
                    End If
                Next
                UpdateMacros(False)
            End If
        Else
            ' A macro directly below a header is already first in its group, so nothing moves.
            If dgMacros.Rows(dgMacros.SelectedRows(0).Index - 1).Tag = -1 Then Exit Sub
            SuspendControl(dgMacros)
            ' The row Tags are Commands indexes, so the swap reorders the array itself. Deep
            ' clones keep the two entries from sharing data.
            Dim SwitchA As Integer = dgMacros.SelectedRows(0).Tag
            Dim SwitchB As Integer = dgMacros.Rows(dgMacros.SelectedRows(0).Index - 1).Tag
            Dim c As New Main.Commands
            c = CurrentProfiles(CurrentProfileIndex).Commands(SwitchA).Deepclone
            CurrentProfiles(CurrentProfileIndex).Commands(SwitchA) = CurrentProfiles(CurrentProfileIndex).Commands(SwitchB).Deepclone
            CurrentProfiles(CurrentProfileIndex).Commands(SwitchB) = c.Deepclone
            dgMacros.Rows(OldRowIndex - 1).Selected = True
            UpdateMacros(False)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click: moves the selected group one place down, or swaps the selected macro
    ''' with the one below it, stopping at group headers.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If dgMacros.SelectedRows Is Nothing Then Exit Sub
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        If dgMacros.SelectedRows(0).Index = dgMacros.Rows.Count - 1 Then Exit Sub
        Dim OldRowIndex As Integer = dgMacros.SelectedRows(0).Index
        If dgMacros.Rows(dgMacros.SelectedRows(0).Index).Tag = -1 Then
            Dim i As Integer = 0
            ' If no group name matches, the loop leaves i at Groups.Length, so the check below
            ' skips the swap.
            For i = 0 To CurrentProfiles(CurrentProfileIndex).Groups.Length - 1 Step 1
                If CurrentProfiles(CurrentProfileIndex).Groups(i).Name = dgMacros(1, dgMacros.SelectedRows(0).Index).Tag Then
                    Exit For
                End If
            Next
            Dim i2 As Integer = 0
            If i < CurrentProfiles(CurrentProfileIndex).Groups.Length - 1 Then
                SuspendControl(dgMacros)
                Dim SwitchGroup As New Main.Group
                SwitchGroup = CurrentProfiles(CurrentProfileIndex).Groups(i)
                CurrentProfiles(CurrentProfileIndex).Groups(i) = CurrentProfiles(CurrentProfileIndex).Groups(i + 1)
                CurrentProfiles(CurrentProfileIndex).Groups(i + 1) = SwitchGroup
                ' The grid is redrawn before the header is searched, so row indexes reflect the
                ' new group order; the moved group is now at i + 1.
                UpdateMacros(False)
                For i2 = 0 To dgMacros.Rows.Count - 1 Step 1
                    If dgMacros.Rows(i2).Tag = -1 Then
                        If dgMacros(1, i2).Tag = CurrentProfiles(CurrentProfileIndex).Groups(i + 1).Name Then
                            Me.dgMacros.CurrentCell = dgMacros(0, i2)
                            Exit For
                        End If
                    End If
                Next
            End If
        Else
            ' The last-row check above makes Index + 1 a valid row here.
            If dgMacros.Rows(dgMacros.SelectedRows(0).Index + 1).Tag = -1 Then Exit Sub
            SuspendControl(dgMacros)
            Dim SwitchA As Integer = dgMacros.SelectedRows(0).Tag
            Dim SwitchB As Integer = dgMacros.Rows(dgMacros.SelectedRows(0).Index + 1).Tag
            Dim c As New Main.Commands
            c = CurrentProfiles(CurrentProfileIndex).Commands(SwitchA).Deepclone
            CurrentProfiles(CurrentProfileIndex).Commands(SwitchA) = CurrentProfiles(CurrentProfileIndex).Commands(SwitchB).Deepclone
            CurrentProfiles(CurrentProfileIndex).Commands(SwitchB) = c.Deepclone
            Me.dgMacros.CurrentCell = dgMacros(0, OldRowIndex + 1)
            UpdateMacros(False)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the selected macro as the profile's auto-activate macro, stored by command GUID:
    ''' selecting the current one clears it to "", and any other replaces it. Header rows are
    ''' ignored.
    ''' </summary>
    Private Sub btnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        If dgMacros.SelectedRows(0).Tag = -1 Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Tag).GUID Then
            CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = ""
        Else
            CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Tag).GUID
        End If
        UpdateMacros(False)
        dgMacros.Focus()
    End Sub

    ''' <summary>
    ''' Same toggle as btnAuto_Click, for the auto-deactivate macro.
    ''' </summary>
    Private Sub btnDeactive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoEx.Click
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        If dgMacros.SelectedRows(0).Tag = -1 Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).AutoDeactivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Tag).GUID Then
            CurrentProfiles(CurrentProfileIndex).AutoDeactivateMacro = ""
        Else
            CurrentProfiles(CurrentProfileIndex).AutoDeactivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Tag).GUID
        End If
        UpdateMacros(False)
        dgMacros.Focus()
    End Sub


    Private Sub btnActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActive.Click
        tsmToggleActive_Click(Me, Nothing)
        dgMacros.Focus()
    End Sub

    ''' <summary>
    ''' One-shot timer: it disables itself first, so KeyPreview is restored once per start.
    ''' </summary>
    Private Sub TimerRestoreKeyPreview_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRestoreKeyPreview.Tick
        TimerRestoreKeyPreview.Enabled = False
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' One-shot timer that restores KeyPreview and full-row selection before a deferred redraw of
    ''' the grid.
    ''' </summary>
    Private Sub TimerUpdateMacros_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUpdateMacros.Tick
        TimerUpdateMacros.Enabled = False
        Me.KeyPreview = True
        dgMacros.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        UpdateMacros(False)
    End Sub

    Private Sub tsmShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExpandAll.Click
        ' Profiles without groups have nothing to expand; the same early exit applies to the other
        ' group handlers below.
        If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then Exit Sub
        For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Groups.Length - 1 Step 1
            CurrentProfiles(CurrentProfileIndex).Groups(i).Hidden = False
        Next
        UpdateMacros(False)
    End Sub

    Private Sub tsmHideAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCollapseAll.Click
        If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then Exit Sub
        For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Groups.Length - 1 Step 1
            CurrentProfiles(CurrentProfileIndex).Groups(i).Hidden = True
        Next
        UpdateMacros(False)
    End Sub

    ''' <summary>
    ''' Brings the profile's Groups array in line with the group names GetGroups finds in its
    ''' commands. New names are appended at the end, unless onlyDeleted is set, so existing groups
    ''' keep their order and Hidden state; names no longer used are removed.
    ''' </summary>
    Public Sub CheckForNewGroups(Optional onlyDeleted As Boolean = False)
        Dim g() As String = GetGroups(CurrentProfiles(CurrentProfileIndex).Commands)
        With CurrentProfiles(CurrentProfileIndex)
            ' With no Groups yet, the array is built in the order GetGroups returns.
            If .Groups Is Nothing Then
                ReDim .Groups(g.Length - 1)
                For f As Integer = 0 To g.Length - 1 Step 1
                    .Groups(f).Name = g(f)
                Next
            Else
                If Not (onlyDeleted) Then
                    For f As Integer = 0 To g.Length - 1 Step 1
                        Dim foundit As Boolean = False
                        For h As Integer = 0 To .Groups.Length - 1 Step 1
                            If .Groups(h).Name = g(f) Then
                                foundit = True
                                Exit For
                            End If
                        Next
                        If Not (foundit) Then
                            ReDim Preserve .Groups(.Groups.Length)
                            .Groups(.Groups.Length - 1).Name = g(f)
                        End If
                    Next
                End If

                ' Walks backwards so that removing entry f does not shift any entry still to be
                ' checked.
                For f As Integer = .Groups.Length - 1 To 0 Step -1
                    Dim found As Boolean = False
                    For c As Integer = 0 To g.Length - 1 Step 1
                        If g(c) = .Groups(f).Name Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not (found) Then
                        .Groups = RemoveAt(Of Main.Group)(.Groups, f)
                    End If
                Next


            End If
            ' A profile whose commands fall into a single group ends with Groups = Nothing, which
            ' the group handlers in this class treat as having no groups; for example, only
            ' ungrouped commands give one entry and therefore Nothing.
            If .Groups.Length = 1 Then .Groups = Nothing

        End With
    End Sub

    Private Sub tsmEditPreSuffixes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditPreSuffixes.Click
        If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then Exit Sub
        ' For a header row the group name is read from the header row at the index held in the
        ' sender's Tag; for a macro row, from the command's Group field.
        If dgMacros.Rows(dgMacros.SelectedRows(0).Index).Tag = -1 Then
            GroupsPrefixSuffix.SelectedGroup = dgMacros(1, sender.Tag).Tag
        Else
            GroupsPrefixSuffix.SelectedGroup = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.Rows(dgMacros.SelectedRows(0).Index).Tag).Group
        End If
        ' Array.Clone gives the dialog a new array, so it does not work on the profile's Groups
        ' array itself.
        GroupsPrefixSuffix.Groups = DirectCast(CurrentProfiles(CurrentProfileIndex).Groups.Clone, Main.Group())
        GroupsPrefixSuffix.ShowDialog(Me)
        UpdateMacros(False)
    End Sub

    ''' <summary>
    ''' Builds a text listing of the whole grid. Rows whose first cell starts with two spaces are
    ''' group headers, written as "GROUP &gt; name" followed by the column-1 text; every macro after
    ''' the first header is indented by two spaces, as "name:" with its column-1 text on the next
    ''' line, and each entry ends in a blank line.
    ''' </summary>
    Private Sub tsmCopyAllToClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopyAllToClip.Click
        If dgMacros.Rows.Count = 0 Then Exit Sub
        Dim ClipText As String = ""
        Dim LineIndent As String = ""
        For i As Integer = 0 To dgMacros.Rows.Count - 1
            If dgMacros(0, i).Value.ToString.StartsWith("  ") Then
                LineIndent = "  "
                ClipText = ClipText & "GROUP > " & dgMacros(0, i).Value.ToString.TrimStart & " " & dgMacros(1, i).Value.ToString & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            Else
                ClipText = ClipText & LineIndent & dgMacros(0, i).Value.ToString & ":" & Chr(13) & Chr(10) & "  " & dgMacros(1, i).Value.ToString & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            End If
        Next
        Clipboard.SetText(ClipText)
    End Sub

    Private Sub ctmCopyGUIDs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctmCopyGUIDs.Click
        Try
            ' The text is "profileGUID/commandGUID" for the selected macro; any exception, for
            ' example while the clipboard is in use, is shown instead of being raised.
            Clipboard.SetText(CurrentProfiles(CurrentProfileIndex).GUID & "/" & CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Tag).GUID, TextDataFormat.UnicodeText)
        Catch ex As Exception
            MsgBox("Error while trying to copy text to clipboard:" + Chr(13) + Chr(10) + ex.Message.ToString, MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
        End Try

    End Sub

    ''' <summary>
    ''' Copies only the selected rows, in grid order, as "name:" plus the indented column-1 text,
    ''' with no blank line between entries.
    ''' </summary>
    Private Sub tsmCopySelectedToClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopySelectedToClip.Click
        If dgMacros.Rows.Count = 0 Then Exit Sub
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        Dim ClipText As String = ""
        For i As Integer = 0 To dgMacros.Rows.Count - 1
            If dgMacros.Rows(i).Selected Then
                ClipText = ClipText & dgMacros(0, i).Value.ToString & ":" & Chr(13) & Chr(10) & "  " & dgMacros(1, i).Value.ToString & Chr(13) & Chr(10)
            End If
        Next
        Clipboard.SetText(ClipText)
    End Sub

    ''' <summary>
    ''' Only redraws the grid.
    ''' </summary>
    Private Sub tsmHighlightCoords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmHighlightCoords.Click
        UpdateMacros(False)
    End Sub

    Private Sub tsmSortAZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSortAZ.Click
        If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then Exit Sub
        Array.Sort(CurrentProfiles(CurrentProfileIndex).Groups, New GroupCompare())
        UpdateMacros(False)
    End Sub

    Private Sub tsmSortZA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSortZA.Click
        If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then Exit Sub
        ' The empty name at index 0 is swapped for Chr(255) during the reverse sort and turned
        ' back only if that entry ends up at index 0 again.
        If CurrentProfiles(CurrentProfileIndex).Groups(0).Name = "" Then CurrentProfiles(CurrentProfileIndex).Groups(0).Name = Chr(255)
        Array.Sort(CurrentProfiles(CurrentProfileIndex).Groups, New GroupCompareRev())
        If CurrentProfiles(CurrentProfileIndex).Groups(0).Name = Chr(255) Then CurrentProfiles(CurrentProfileIndex).Groups(0).Name = ""
        UpdateMacros(False)
    End Sub

    ''' <summary>
    ''' Sorting reorders Commands, so the row Tags in the grid are stale until UpdateMacros rebuilds
    ''' them.
    ''' </summary>
    Private Sub tsmSortMacrosAZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSortMacrosAZ.Click
        Array.Sort(CurrentProfiles(CurrentProfileIndex).Commands, New CommandCompare())
        UpdateMacros(False)
    End Sub

    Private Sub tsmSortMacrosZA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSortMacrosZA.Click
        Array.Sort(CurrentProfiles(CurrentProfileIndex).Commands, New CommandCompareRev())
        UpdateMacros(False)
    End Sub

    ''' <summary>
    ''' Flips Inactive on every selected row: on a macro row for that command, on a group header for
    ''' each command in the group. Each command is flipped on its own, so in a group with one active
    ''' and one inactive macro the two swap states.
    ''' </summary>
    Private Sub tsmToggleActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmToggleActive.Click
        If dgMacros Is Nothing Then Exit Sub
        If dgMacros.Rows.Count = 0 Then Exit Sub
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        If CurrentProfiles Is Nothing Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).Commands Is Nothing Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).Commands.Count = 0 Then Exit Sub
        For i As Integer = 0 To dgMacros.Rows.Count - 1
            If dgMacros.Rows(i).Selected Then
                If dgMacros.Rows(i).Tag = -1 Then
                    Dim SelectedGroup As String = dgMacros(1, i).Tag
                    ' Nothing compares equal to an empty string in Visual Basic string comparison,
                    ' so commands whose Group is Nothing or "" both match the "[no group]" header.
                    If SelectedGroup = "[no group]" Then SelectedGroup = Nothing
                    For c As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Commands.Count - 1
                        If CurrentProfiles(CurrentProfileIndex).Commands(c).Group = SelectedGroup Then
                            CurrentProfiles(CurrentProfileIndex).Commands(c).Inactive = Not (CurrentProfiles(CurrentProfileIndex).Commands(c).Inactive)
                        End If
                    Next

                Else
                    CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.Rows(i).Tag).Inactive = Not (CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.Rows(i).Tag).Inactive)
                End If
            End If
        Next
        UpdateMacros(False)
        ' With one row selected, the current cell moves to the next row after the redraw, so
        ' pressing the toggle again works down the list.
        If dgMacros.SelectedRows.Count = 1 Then
            If dgMacros.Rows.Count - 1 > dgMacros.SelectedRows(0).Index Then
                dgMacros.CurrentCell = dgMacros(0, dgMacros.SelectedRows(0).Index + 1)
            End If

        End If

    End Sub

End Class
