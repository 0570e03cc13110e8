Imports System.Text.RegularExpressions

Partial Public Class ProfilesMacros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the grid from the current profile. With groups, every group gets a header row (Tag
    ''' -1, group name or "[no group]" in the Tag of column 1) followed by its macros unless it is
    ''' collapsed. Macro rows carry their index in Commands as Tag. The selected rows and the scroll
    ''' position are kept; GotoLast selects the macro added last instead.
    ''' </summary>
    Public Sub UpdateMacros(Optional GotoLast As Boolean = False)
        Dim sel As New List(Of Integer)
        For Each r As DataGridViewRow In dgMacros.SelectedRows
            sel.Add(r.Index)
        Next
        Dim firstRow As Integer = dgMacros.FirstDisplayedScrollingRowIndex
        dgMacros.Rows.Clear()
        lblStatus.Text = "Macros Total: 0 / Active Commands: 0 / Active Shortcuts: 0"
        If CurrentProfiles.Length = 0 OrElse CurrentProfileIndex < 0 Then
            lblTargetWindow.Text = "Target Window: "
            If dgMacros.IsHandleCreated Then ResumeControl(dgMacros)
            Return
        End If
        ' Keeps Groups in line with the macros' groups, so every macro has a header to sit under.
        If CurrentProfiles(CurrentProfileIndex).Commands IsNot Nothing Then CheckForNewGroups()
        Dim p As Main.VoiceMacroProfile = CurrentProfiles(CurrentProfileIndex)
        ' A Label treats a single & as a mnemonic marker, so each & is doubled to show literally.
        lblTargetWindow.Text = "Target Window: " & ("" & p.TargetWindow).Replace("&", "&&")
        If p.Commands Is Nothing Then
            If dgMacros.IsHandleCreated Then ResumeControl(dgMacros)
            Return
        End If

        ' Without groups one pass lists all macros with no header.
        Dim groups() As Main.Group = p.Groups
        If groups Is Nothing Then groups = {New Main.Group}
        For Each g As Main.Group In groups
            If p.Groups IsNot Nothing Then
                Dim n As Integer = 0
                For Each c As Main.Commands In p.Commands
                    If c.Group = g.Name Then n += 1
                Next
                Dim name As String = If(g.Name = "", "[no group]", g.Name)
                Dim h As Integer = dgMacros.Rows.Add("  " & name, "(" & n & " macros" & If(g.Hidden, ", collapsed)", ")"))
                dgMacros.Rows(h).Tag = -1
                dgMacros.Item(1, h).Tag = name
                ' Cell styles, not the row's: Mono shares one row style among all rows.
                For Each cell As DataGridViewCell In dgMacros.Rows(h).Cells
                    cell.Style.BackColor = Color.LightSteelBlue
                    cell.Style.Font = New Font(dgMacros.Font, FontStyle.Bold)
                Next
                If g.Hidden Then Continue For
            End If
            For i As Integer = 0 To p.Commands.Length - 1
                If p.Groups Is Nothing OrElse p.Commands(i).Group = g.Name Then AddMacroRow(p, i)
            Next
        Next

        Dim CountCommands As Integer = 0
        Dim CountShortcuts As Integer = 0
        For Each c As Main.Commands In p.Commands
            If c.UseRecognition And Not c.Inactive Then CountCommands += 1
            If c.UseShortCut And Not c.Inactive Then CountShortcuts += 1
        Next
        lblStatus.Text = "Macros Total: " & p.Commands.Length & " / Active Commands: " & CountCommands & " / Active Shortcuts: " & CountShortcuts

        If GotoLast Then
            sel.Clear()
            For i As Integer = 0 To dgMacros.Rows.Count - 1
                If dgMacros.Rows(i).Tag = p.Commands.Length - 1 Then sel.Add(i)
            Next
        End If
        For i As Integer = sel.Count - 1 To 0 Step -1
            If sel(i) >= dgMacros.Rows.Count Then sel.RemoveAt(i)
        Next
        If sel.Count = 0 And dgMacros.Rows.Count > 0 Then sel.Add(If(GotoLast, dgMacros.Rows.Count - 1, 0))
        If sel.Count > 0 Then
            sel.Sort()
            If firstRow >= 0 And firstRow < dgMacros.Rows.Count Then dgMacros.FirstDisplayedScrollingRowIndex = firstRow
            ' Setting the current cell selects that row alone and scrolls it into view.
            dgMacros.CurrentCell = dgMacros.Item(0, sel(0))
            For Each s As Integer In sel
                dgMacros.Rows(s).Selected = True
            Next
        End If
        If dgMacros.IsHandleCreated Then ResumeControl(dgMacros)
    End Sub

    ''' <summary>
    ''' Adds the row of Commands(index): its triggers, "(Repeat…)" and the first 21 actions, and its
    ''' description. The auto start/exit macros are marked, inactive macros greyed, and with
    ''' tsmHighlightCoords ticked macros using screen coordinates are highlighted.
    ''' </summary>
    Private Sub AddMacroRow(ByVal p As Main.VoiceMacroProfile, ByVal index As Integer)
        Dim item As Main.Commands = p.Commands(index)
        Dim triggers As New List(Of String)
        If item.UseRecognition Then
            triggers.Add(GetFirstString(item.RecocnitionText, True))
        ElseIf item.RecocnitionText <> "" Then
            ' Recognition text is shown in brackets when recognition is switched off.
            triggers.Add("[" & GetFirstString(item.RecocnitionText, True) & "]")
        End If
        If item.UseShortCut Then triggers.Add(GetShortCutDesc(item.ShortCut, True))
        If item.UseController Then triggers.Add(GetControllerDesc(item.Controller, True))
        If item.UseScheduler Then triggers.Add("Scheduler")
        For i As Integer = triggers.Count - 1 To 0 Step -1
            If triggers(i) = "" Or triggers(i) = "None" Then triggers.RemoveAt(i)
        Next
        If triggers.Count = 0 Then triggers.Add("(Disabled)")
        Dim Selector As String = String.Join(" / ", triggers)
        If p.AutoDeactivateMacro = item.GUID Then Selector = "(AutoEx) " & Selector
        If p.AutoActivateMacro = item.GUID Then Selector = "(Auto) " & Selector

        Dim Actions As String = ""
        If item.Repeat Then
            If item.RepeatCount = 0 Then Actions = "(Repeat infinitely) " Else Actions = "(Repeat " & item.RepeatCount & "x) "
        End If
        Dim coords As Boolean = False
        If item.MacroActions IsNot Nothing Then
            Dim RotateIndex As Integer = 0
            For j As Integer = 0 To item.MacroActions.Length - 1
                Dim a As Main.MacroAction = item.MacroActions(j)
                Select Case a.MacroType Mod 1000
                    Case Main.MacroType.Mouse : coords = coords Or a.Mouse.Move
                    Case Main.MacroType.WaitForPixel : coords = True
                    Case Main.MacroType.ResizeMoveWindow : coords = coords Or a.ResizeMoveWindow.Move
                    Case Main.MacroType.Rotate : RotateIndex += 1
                End Select
                ' At most 21 actions (indices 0 to 20) are summarised per row.
                If j <= 20 Then Actions &= If(j > 0, "; ", "") & GetMacroActionDesc(a, , RotateIndex)
            Next
        End If

        Dim r As Integer = dgMacros.Rows.Add(Selector, Actions, item.Description)
        dgMacros.Rows(r).Tag = index
        dgMacros.Item(0, r).Style.BackColor = Color.Gainsboro
        If item.Inactive Then
            For Each cell As DataGridViewCell In dgMacros.Rows(r).Cells
                cell.Style.ForeColor = Color.Gray
            Next
        End If
        If tsmHighlightCoords.Checked And coords Then dgMacros.Item(1, r).Style.BackColor = Color.Khaki
    End Sub

    Private Sub cbProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbProfiles.SelectedIndexChanged
        If cbProfiles.SelectedIndex < 0 Then Return
        CurrentProfileIndex = cbProfiles.SelectedIndex
        ' The other profile's selection is not carried over.
        dgMacros.Rows.Clear()
        UpdateMacros()
        If SplitContainer1.Panel1Collapsed = False Then populateSearch()
    End Sub

    ''' <summary>
    ''' Closes the window; FormClosing asks before unsaved changes are discarded. The button itself
    ''' closes the window through its DialogResult, so only the other callers (Escape, AddMacro)
    ''' close it here.
    ''' </summary>
    Public Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If sender IsNot btnCancel Then Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the selected macros into CopiedCommand; a selected group header copies the group
    ''' (with its prefixes/suffixes) into CopiedGroup and all of its macros. Only this window's
    ''' paste reads them, not the clipboard.
    ''' </summary>
    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        If dgMacros.SelectedRows.Count = 0 OrElse CurrentProfiles(CurrentProfileIndex).Commands Is Nothing Then Return
        Dim cmds As New List(Of Main.Commands)
        Dim grps As New List(Of Main.Group)
        With CurrentProfiles(CurrentProfileIndex)
            For i As Integer = 0 To dgMacros.Rows.Count - 1
                If Not dgMacros.Rows(i).Selected Then Continue For
                If dgMacros.Rows(i).Tag <> -1 Then
                    cmds.Add(.Commands(dgMacros.Rows(i).Tag).Deepclone)
                ElseIf .Groups IsNot Nothing AndAlso CStr(dgMacros.Item(1, i).Tag) <> "[no group]" Then
                    For Each g As Main.Group In .Groups
                        If g.Name = CStr(dgMacros.Item(1, i).Tag) Then grps.Add(g)
                    Next
                    For Each c As Main.Commands In .Commands
                        If c.Group = CStr(dgMacros.Item(1, i).Tag) Then cmds.Add(c.Deepclone)
                    Next
                End If
            Next
        End With
        If cmds.Count = 0 Then Return
        CopiedCommand = cmds.ToArray
        CopiedGroup = grps.ToArray
    End Sub

    ''' <summary>
    ''' Appends the copied macros to the current profile, each with a fresh GUID, so pasting twice
    ''' gives distinct macros. A copied group missing here is added with its prefixes/suffixes.
    ''' </summary>
    Private Sub btnPaste_Click(sender As Object, e As EventArgs) Handles btnPaste.Click
        If CopiedCommand Is Nothing OrElse CurrentProfiles.Length = 0 Then Return
        With CurrentProfiles(CurrentProfileIndex)
            For Each g As Main.Group In CopiedGroup
                If .Groups Is Nothing Then .Groups = {New Main.Group}
                If HasGroup(.Groups, g.Name) Then Continue For
                ReDim Preserve .Groups(.Groups.Length)
                .Groups(.Groups.Length - 1) = g
            Next
            For Each c As Main.Commands In CopiedCommand
                If .Commands Is Nothing Then ReDim .Commands(0) Else ReDim Preserve .Commands(.Commands.Length)
                .Commands(.Commands.Length - 1) = c.Deepclone
                .Commands(.Commands.Length - 1).GUID = Guid.NewGuid.ToString
            Next
        End With
        UpdateMacros(True)
        If SplitContainer1.Panel1Collapsed = False Then populateSearch()
    End Sub

    Private Shared Function HasGroup(ByVal groups() As Main.Group, ByVal name As String) As Boolean
        For Each g As Main.Group In groups
            If g.Name = name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Enables the entries of ctmGroups that fit the selection (group header or macros) and shows
    ''' it at the Left/Top set by the caller. tsmEditPreSuffixes gets the selected row in its Tag.
    ''' </summary>
    Sub ctmGroupsSetEntriesAndShow()
        Dim hasProfile As Boolean = CurrentProfiles.Length > 0
        Dim hasGroups As Boolean = hasProfile AndAlso CurrentProfiles(CurrentProfileIndex).Groups IsNot Nothing
        Dim count As Integer = dgMacros.SelectedRows.Count
        Dim header As Boolean = count = 1 AndAlso dgMacros.SelectedRows(0).Tag = -1
        Dim namedHeader As Boolean = header AndAlso CStr(dgMacros.Item(1, dgMacros.SelectedRows(0).Index).Tag) <> "[no group]"
        If count > 0 Then tsmEditPreSuffixes.Tag = dgMacros.SelectedRows(0).Index
        tsmEditPreSuffixes.Enabled = hasGroups And count > 0
        tsmRenameGroup.Enabled = namedHeader
        tsmDeleteGroup.Enabled = namedHeader
        tsmExpandAll.Enabled = hasGroups
        tsmCollapseAll.Enabled = hasGroups
        tsmSortGroups.Enabled = hasGroups
        tsmChangeGroup.Enabled = count > 0 And Not header
        tsmCopySelectedToClip.Enabled = count > 0
        tsmCopyAllToClip.Enabled = dgMacros.Rows.Count > 0
        ctmCopyGUIDs.Enabled = count = 1 And Not header
        tsmSortMacros.Enabled = dgMacros.Rows.Count > 0
        tsmToggleActive.Enabled = count > 0
        tsmHighlightCoords.Enabled = hasProfile
        tsmDeleteAllMacros.Enabled = hasProfile AndAlso CurrentProfiles(CurrentProfileIndex).Commands IsNot Nothing
        tsmSearch.Enabled = hasProfile
        tsmExportHTML.Enabled = hasProfile AndAlso CurrentProfiles(CurrentProfileIndex).Commands IsNot Nothing
        ctmGroups.Show(ctmGroups.Left, ctmGroups.Top)
    End Sub

    Private Sub dgMacros_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMacros.CellMouseClick
        ' A RowIndex of -1 is a header click and gets no menu.
        If e.RowIndex = -1 Or e.Button <> MouseButtons.Right Then Return
        ' A multi-row selection is kept so that right-clicking doesn't drop it.
        If dgMacros.SelectedRows.Count < 2 Then dgMacros.CurrentCell = dgMacros.Item(0, e.RowIndex)
        ctmGroups.Top = MousePosition.Y
        ctmGroups.Left = MousePosition.X
        ctmGroupsSetEntriesAndShow()
    End Sub

    Private Sub dgMacros_MouseClick(sender As Object, e As MouseEventArgs) Handles dgMacros.MouseClick
        ' Only a right-click on the empty part of the grid; clicks on rows go through CellMouseClick.
        If e.Button <> MouseButtons.Right OrElse dgMacros.HitTest(e.X, e.Y).Type <> DataGridViewHitTestType.None Then Return
        ctmGroups.Top = MousePosition.Y
        ctmGroups.Left = MousePosition.X
        ctmGroupsSetEntriesAndShow()
    End Sub

    ''' <summary>
    ''' Opens the selected group header for renaming in place. Keys go to the cell editor until
    ''' dgMacros_CellEndEdit has run (KeyPreview off, cell selection).
    ''' </summary>
    Private Sub tsmRenameGroup_Click(sender As Object, e As EventArgs) Handles tsmRenameGroup.Click
        If dgMacros.SelectedRows.Count <> 1 OrElse dgMacros.SelectedRows(0).Tag <> -1 Then Return
        Dim CurRow As Integer = dgMacros.SelectedRows(0).Index
        If CStr(dgMacros.Item(1, CurRow).Tag) = "[no group]" Then Return
        Me.KeyPreview = False
        dgMacros.ReadOnly = False
        Column1.ReadOnly = False
        dgMacros.SelectionMode = DataGridViewSelectionMode.CellSelect
        dgMacros.Item(0, CurRow).Value = CStr(dgMacros.Item(1, CurRow).Tag)
        dgMacros.CurrentCell = dgMacros.Item(0, CurRow)
        dgMacros.Focus()
        dgMacros.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' Ends a group rename: an empty, unchanged or taken name renames nothing. The grid turns
    ''' read-only again and is rebuilt by TimerUpdateMacros once it has finished ending the edit.
    ''' </summary>
    Private Sub dgMacros_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgMacros.CellEndEdit
        dgMacros.BeginInvoke(New StartUpdateMethod(AddressOf EndGroupEdit))
        Dim oldName As String = CStr(dgMacros.Item(1, e.RowIndex).Tag)
        Dim newName As String = Convert.ToString(dgMacros.Item(0, e.RowIndex).Value).Trim
        With CurrentProfiles(CurrentProfileIndex)
            If .Groups IsNot Nothing And newName <> "" And newName <> oldName And newName <> "[no group]" Then
                If HasGroup(.Groups, newName) Then
                    MsgBox("There already exists a group with this name!", MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
                Else
                    For i As Integer = 0 To .Groups.Length - 1
                        If .Groups(i).Name = oldName Then .Groups(i).Name = newName
                    Next
                    For i As Integer = 0 To .Commands.Length - 1
                        If .Commands(i).Group = oldName Then .Commands(i).Group = newName
                    Next
                End If
            End If
        End With
        TimerUpdateMacros.Enabled = True
    End Sub

    Private Sub EndGroupEdit()
        dgMacros.ReadOnly = True
    End Sub

    Private Sub tsmDeleteGroup_Click(sender As Object, e As EventArgs) Handles tsmDeleteGroup.Click
        ' Deleting a selected group header asks first and then calls deleteGroup.
        If dgMacros.SelectedRows.Count = 1 AndAlso dgMacros.SelectedRows(0).Tag = -1 Then btnDeleteMacro_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Removes the group and its prefixes/suffixes from the current profile. Its macros stay and
    ''' move to "[no group]". The caller asks for confirmation.
    ''' </summary>
    Sub deleteGroup(groupName As String)
        With CurrentProfiles(CurrentProfileIndex)
            If .Commands Is Nothing Then
                .Groups = Nothing
                Return
            End If
            For i As Integer = 0 To .Commands.Length - 1
                If .Commands(i).Group = groupName Then .Commands(i).Group = Nothing
            Next
        End With
        CheckForNewGroups(True)
    End Sub

    Private Sub tsmDeleteAllMacros_Click(sender As Object, e As EventArgs) Handles tsmDeleteAllMacros.Click
        If CurrentProfiles.Length = 0 Then Return
        If MsgBox("Are you sure you want delete ALL macros from this profile?", MsgBoxStyle.YesNo, "Delete all macros") <> MsgBoxResult.Yes Then Return
        With CurrentProfiles(CurrentProfileIndex)
            .Commands = Nothing
            .Groups = Nothing
            .AutoActivateMacro = ""
            .AutoDeactivateMacro = ""
        End With
        UpdateMacros(False)
        cbSearch.Items.Clear()
    End Sub

    ''' <summary>
    ''' Writes the macros of the current profile into the template chosen in HTMLExport and saves
    ''' the result. The part between $$MACROSTART$$ and $$MACROEND$$ is repeated for every exported
    ''' macro with $$COMMANDS$$, $$TRIGGERS$$, $$ACTIONS$$, $$GROUP$$ and $$DESCRIPTION$$ filled in;
    ''' $$PROFILE$$ anywhere gives the profile name. All texts are HTML-encoded.
    ''' </summary>
    Sub ExportHTML()
        Dim tmplName As String = HTMLExport.cbTemplates.Text
        Dim ext As String = HTMLExport.Extensions(HTMLExport.cbTemplates.SelectedIndex)
        Dim p As Main.VoiceMacroProfile = CurrentProfiles(CurrentProfileIndex)
        Try
            Dim tmpl As String = IO.File.ReadAllText(IO.Path.Combine(Main.MyStartupPath & "HTMLExport", "VMhtmlExport" & tmplName & ext))
            Dim a As Integer = tmpl.IndexOf("$$MACROSTART$$")
            Dim b As Integer = tmpl.IndexOf("$$MACROEND$$")
            If a < 0 Or b < a Then
                MsgBox("The template has no $$MACROSTART$$ ... $$MACROEND$$ part!", MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
                Return
            End If
            Dim block As String = tmpl.Substring(a + 14, b - a - 14)

            ' Selected macro rows by Commands index; a selected group header selects its macros.
            Dim selMacros As New List(Of Integer)
            Dim selGroups As New List(Of String)
            For Each r As DataGridViewRow In dgMacros.SelectedRows
                If r.Tag = -1 Then selGroups.Add(CStr(r.Cells(1).Tag)) Else selMacros.Add(CInt(r.Tag))
            Next

            Dim html As New System.Text.StringBuilder(tmpl.Substring(0, a))
            For i As Integer = 0 To p.Commands.Length - 1
                Dim c As Main.Commands = p.Commands(i)
                With HTMLExport
                    If .rbExportSeleted.Checked AndAlso Not (selMacros.Contains(i) OrElse selGroups.Contains(If(c.Group = "", "[no group]", c.Group))) Then Continue For
                    If c.Inactive And Not .cbIncludeInactive.Checked Then Continue For
                    If .rbOnlyVoice.Checked And Not (c.UseRecognition And c.RecocnitionText <> "") Then Continue For
                    If .rbOnlyTriggers.Checked And Not (c.UseRecognition Or c.UseShortCut Or c.UseController Or c.UseScheduler) Then Continue For
                End With

                Dim triggers As New List(Of String)
                If c.UseShortCut Then triggers.Add(GetShortCutDesc(c.ShortCut, True))
                If c.UseController Then triggers.Add(GetControllerDesc(c.Controller, True))
                If c.UseScheduler Then triggers.Add("Scheduler")
                ' The macro name is its phrase text, or its triggers when it has none.
                Dim command As String = If(c.RecocnitionText <> "", c.RecocnitionText, String.Join(", ", triggers))
                If HTMLExport.cbDescToCommand.Checked And c.Description <> "" Then
                    command = c.Description
                    ' With tags, only the texts inside <...> of the description are used.
                    Dim tags As MatchCollection = Regex.Matches(c.Description, "<([^<>]*)>")
                    If HTMLExport.cbUseTags.Checked And tags.Count > 0 Then
                        Dim texts As New List(Of String)
                        For Each m As Match In tags
                            texts.Add(m.Groups(1).Value)
                        Next
                        command = String.Join("; ", texts)
                    End If
                End If
                Dim actions As New List(Of String)
                If c.MacroActions IsNot Nothing Then
                    For Each act As Main.MacroAction In c.MacroActions
                        actions.Add(Net.WebUtility.HtmlEncode(GetMacroActionDesc(act)))
                    Next
                End If
                html.Append(block.Replace("$$COMMANDS$$", Net.WebUtility.HtmlEncode(command)).Replace("$$TRIGGERS$$", Net.WebUtility.HtmlEncode(String.Join(", ", triggers))).Replace("$$ACTIONS$$", String.Join("<br>", actions)).Replace("$$GROUP$$", Net.WebUtility.HtmlEncode(c.Group)).Replace("$$DESCRIPTION$$", Net.WebUtility.HtmlEncode(c.Description)))
            Next
            html.Append(tmpl.Substring(b + 12)).Replace("$$PROFILE$$", Net.WebUtility.HtmlEncode(p.ProfileName))

            Dim sfd As New SaveFileDialog With {.Filter = ext.TrimStart("."c).ToUpper & "-Files|*" & ext & "|All Files|*.*", .Title = "Please enter or select a filename to export HTML"}
            sfd.InitialDirectory = If(Main._AppConfig.ImportExportDir <> "", Main._AppConfig.ImportExportDir, Main.MyStartupPath)
            sfd.FileName = p.ProfileName & If(HTMLExport.cbAddTemplateName.Checked, " " & tmplName, "") & ext
            If sfd.ShowDialog(Me) <> DialogResult.OK Then Return
            Main._AppConfig.ImportExportDir = IO.Path.GetDirectoryName(sfd.FileName)
            IO.File.WriteAllText(sfd.FileName, html.ToString, System.Text.Encoding.UTF8)
        Catch ex As Exception
            MsgBox("Error while exporting HTML:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
        End Try
    End Sub

End Class
