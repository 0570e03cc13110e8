''' <summary>
''' Edits one run-other-macro action of the command held by AddMacro, targeting either a macro
''' picked from a grid or free text typed into txtText, which is stored as the Variable. Shown fills
''' the profile combo and, when editing, loads the selected action's fields. Selecting a profile
''' then rebuilds the grid, with group header rows tagged "-1" and command rows tagged with their
''' index in that profile's Commands array. Save writes RunOtherMacro into
''' AddMacro.CurrentCommand.MacroActions, appending when AddNew is set and otherwise replacing the
''' action at the row selected in AddMacro.dgSubComds, then refreshes AddMacro. Search, previous and
''' next match the first grid column without regard to case and skip header rows.
''' </summary>
Public Class AddRunOtherMacro
    ''' <summary>
    ''' Read by Shown and Save, so it must be set before the form is shown: True appends a new
    ''' action, False edits the action at the row selected in AddMacro.dgSubComds.
    ''' </summary>
    Public AddNew As Boolean
    ''' <summary>
    ''' Set only when editing an action with an empty Variable; the grid rebuild compares each
    ''' command's GUID to it to choose the row to preselect.
    ''' </summary>
    Private MacroGUID As String
    Private RunOtherMacro As Main.RunOtherMacroAction

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Try

            ' Combo item 0 is the "[Current profile]" marker, so it maps to CurrentProfileIndex,
            ' and every later item is shifted by one; for example, item 3 gives profile 2.
            Dim index As Integer
            If cbProfiles.SelectedIndex = 0 Then
                index = ProfilesMacros.CurrentProfileIndex
            Else
                index = cbProfiles.SelectedIndex - 1
            End If

            ' Any text in txtText takes priority over the grid selection, and in that case both
            ' GUIDs are cleared.
            If txtText.Text = "" Then

                If dgMacros.SelectedRows.Count = 0 Then Exit Sub

                ' Header rows carry the string tag "-1", which the late-bound comparison treats as
                ' equal to -1, so saving with a group row selected returns without closing the
                ' form.
                If dgMacros.SelectedRows(0).Tag = -1 Then Exit Sub

                If cbProfiles.SelectedIndex = 0 Then
                    ' The marker literal is stored instead of a GUID; Shown checks for the same
                    ' literal to reselect combo item 0.
                    RunOtherMacro.ProfileGUID = "[Current profile]"
                Else
                    RunOtherMacro.ProfileGUID = ProfilesMacros.CurrentProfiles(index).GUID
                End If

                ' The row tag was set during the grid rebuild to the command's position in the
                ' full Commands array, so it indexes the array directly even though rows are
                ' filtered by group.
                RunOtherMacro.MacroGUID = ProfilesMacros.CurrentProfiles(index).Commands(dgMacros.SelectedRows(0).Tag).GUID
                RunOtherMacro.Variable = ""

            Else

                RunOtherMacro.ProfileGUID = ""
                RunOtherMacro.MacroGUID = ""
                RunOtherMacro.Variable = txtText.Text

            End If

            RunOtherMacro.RunOnlyOneThread = cbOnlyRunOneThread.Checked
            RunOtherMacro.Sync = cbWaitFinish.Checked

            If AddNew Then

                ' Growing the array with an upper bound equal to its old Length adds exactly one
                ' slot; for example, 3 actions become 4, and the new slot is index 3, which is
                ' Length - 1.
                If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                    ReDim AddMacro.CurrentCommand.MacroActions(0)
                Else
                    ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
                End If

                AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).RunOtherMacro = RunOtherMacro
                AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroTypes.RunOtherMacro
                AddMacro.UpdateMe(True, False)

            Else

                ' Uses the same dgSubComds selection that Shown loaded from, so that grid's
                ' selection decides which action is overwritten.
                AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).RunOtherMacro = RunOtherMacro
                AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroTypes.RunOtherMacro
                AddMacro.UpdateMe(False, False)

            End If

            Me.Close()

        Catch ex As Exception
            ' Any exception, such as AddMacro.dgSubComds having no selected row, is reported here,
            ' and the form stays open.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddRunOtherMacro_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Enter in the search combo runs a forward search from the top instead of saving; the key
        ' press is suppressed so the combo does not also act on it.
        If e.KeyCode = Keys.Enter Then
            If cbSearch.Focused Then
                e.Handled = True
                e.SuppressKeyPress = True
                Application.DoEvents()
                btnSearch_Click(Me, Nothing)
            Else
                btnSave_Click(Me, Nothing)
            End If
        End If

    End Sub

    Private Sub AddRunOtherMacro_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Item 0 must be the marker and item k+1 must be CurrentProfiles(k), because both index
        ' calculations depend on this order. Setting SelectedIndex later raises
        ' cbProfiles_SelectedIndexChanged, which builds the grid.
        Me.cbProfiles.Items.Clear()
        Me.cbProfiles.Items.Add("[Current profile]")

        For i As Integer = 0 To ProfilesMacros.CurrentProfiles.Length - 1
            Me.cbProfiles.Items.Add(ProfilesMacros.CurrentProfiles(i).ProfileName)
        Next

        If AddNew Then
            Me.Text = "Add Run macro"
            Me.cbProfiles.SelectedIndex = 0
            Me.cbOnlyRunOneThread.Checked = False

        Else
            Me.Text = "Edit Run macro"

            ' An empty Variable means the action targets a macro by GUID; otherwise the text is
            ' loaded and the profile combo falls back to item 0.
            If AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).RunOtherMacro.Variable = "" Then

                ' MacroGUID must be set before a profile is selected, because the
                ' SelectedIndexChanged rebuild that follows uses it to pick the row.
                MacroGUID = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).RunOtherMacro.MacroGUID

                If AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).RunOtherMacro.ProfileGUID = "[Current profile]" Then
                    cbProfiles.SelectedIndex = 0

                Else

                    For i As Integer = 0 To ProfilesMacros.CurrentProfiles.Length - 1
                        If ProfilesMacros.CurrentProfiles(i).GUID = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).RunOtherMacro.ProfileGUID Then
                            ' Selects by display name, so of two profiles with the same name the
                            ' first matching item wins. If no GUID matches, nothing is selected,
                            ' and the grid is not built.
                            cbProfiles.SelectedItem = ProfilesMacros.CurrentProfiles(i).ProfileName
                            Exit For
                        End If
                    Next

                End If

            Else
                cbProfiles.SelectedIndex = 0

                txtText.Text = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).RunOtherMacro.Variable


            End If

            cbOnlyRunOneThread.Checked = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).RunOtherMacro.RunOnlyOneThread
            cbWaitFinish.Checked = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).RunOtherMacro.Sync
        End If

        ' Placeholder text that the focus handlers clear and restore so that it is not used as a
        ' search term while typing.
        cbSearch.Text = "Search in Commands..."
        dgMacros.Focus()


        txtText.ContextMenu = Nothing
        Me.ctmPlaceHolders.Items.Clear()
        ' The placeholder menu is filled here and rebuilt each time it opens.
        Modules.FillToolStrip(Me.ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)

    End Sub

    Private Sub cbProfiles_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbProfiles.SelectedIndexChanged
        ' Defaults to 0, then keeps the previous selected row index across a rebuild unless a
        ' command matches MacroGUID.
        Dim selected As Integer
        Dim detIndex As Integer = 0
        Dim index As Integer

        If cbProfiles.SelectedIndex = 0 Then
            index = ProfilesMacros.CurrentProfileIndex
        Else
            index = cbProfiles.SelectedIndex - 1
        End If

        If dgMacros.Rows.Count > 0 Then

            If dgMacros.SelectedRows.Count > 0 Then selected = dgMacros.SelectedRows(0).Index
        End If

        dgMacros.Rows.Clear()
        cbSearch.Items.Clear()

        If ProfilesMacros.CurrentProfiles Is Nothing Then Exit Sub

        If ProfilesMacros.CurrentProfiles(index).Commands Is Nothing Then Exit Sub

        Dim noGroup As Boolean = False
        Dim groups() As Main.Group

        ' With no groups, a single unnamed pseudo-group is used and no header rows are added, so
        ' only commands whose Group is empty appear.
        If ProfilesMacros.CurrentProfiles(index).Groups Is Nothing Then
            ReDim groups(0)
            groups(0).Name = ""
            groups(0).Hidden = False
            groups(0).Prefixes = ""
            groups(0).Suffixes = ""
            groups(0).PrefixesSuffixes = ""
            noGroup = True
        Else
            groups = CType(ProfilesMacros.CurrentProfiles(index).Groups.Clone, Main.Group())
        End If

        For Each g As Main.Group In groups

            Dim id As Integer

            If noGroup = False Then

                ' id is the index of the header row about to be added; header rows also advance
                ' detIndex, so detIndex keeps tracking grid row indexes.
                id = dgMacros.Rows.Count

                If g.Name = "" Then
                    dgMacros.Rows.Add(New String() {"  [no group]"})
                    dgMacros(1, id).Tag = "[no group]"
                Else
                    dgMacros.Rows.Add(New String() {"  " & g.Name})
                    dgMacros(1, id).Tag = g.Name
                End If

                dgMacros(1, id).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                dgMacros(0, id).Style.BackColor = Main.dmGroupColor
                dgMacros(0, id).Style.BackColor = Main.dmGroupColor
                dgMacros(1, id).Style.BackColor = Main.dmGroupColor

                dgMacros.Rows(id).Tag = "-1"
                dgMacros.Rows(id).Height = 18
                detIndex += 1

            End If

            ' i counts every command in the profile, not just this group's, so each row tag stays
            ' a valid index into Commands.
            Dim i As Integer = -1

            For Each el As Main.Commands In ProfilesMacros.CurrentProfiles(index).Commands

                i += 1

                If el.Group = g.Name Then

                    Dim s As String = ""

                    ' The first column shows the first recognition phrase, bracketed when
                    ' recognition is off, followed by the shortcut description joined with " / ".
                    If el.UseRecognition Then
                        s = Modules.GetFirstString(el.RecocnitionText, True)
                    Else
                        If (el.RecocnitionText <> "") Then s = "[" & Modules.GetFirstString(el.RecocnitionText, True) & "]"
                    End If

                    If el.UseShortCut Then
                        If (el.RecocnitionText <> "") Then
                            If el.UseRecognition Then
                                s &= " / " + ProfilesMacros.GetShortCutDesc(el.ShortCut, True)
                            Else
                                s &= " / " + ProfilesMacros.GetShortCutDesc(el.ShortCut, True)
                            End If
                        Else
                            s = ProfilesMacros.GetShortCutDesc(el.ShortCut, True)
                        End If
                    End If

                    If s Is Nothing Then s = ""
                    ' For example, a shortcut description of "None" alone becomes "(Disabled)",
                    ' and "hello / None" becomes "hello " after the Replace.
                    If s = "" Or s.ToUpper = "NONE" Then s = "(Disabled)"
                    s = s.Replace("/ None", "")

                    dgMacros.Rows.Add(New String() {s})

                    ' detIndex equals the index of the row just added, because it is incremented
                    ' only after the row is finished.
                    If el.GUID = MacroGUID Then selected = detIndex
                    Dim c As String = ""

                    If el.Repeat Then
                        If (el.RepeatCount = 0) Then
                            c = "(Repeat Infinitely) "
                        Else
                            c = "(Repeat " & el.RepeatCount & "x) "
                        End If
                    End If

                    If (el.MacroActions IsNot Nothing) Then
                        If (el.MacroActions.Length > 1) Then
                            ' Caps the summary at actions 0 through 20; for example, 30 actions
                            ' give 21 descriptions joined by "; ".
                            Dim cmdTo As Integer = (el.MacroActions.Length - 1)
                            If cmdTo > 20 Then cmdTo = 20

                            For f As Integer = 0 To cmdTo
                                c &= ProfilesMacros.GetMacroActionDesc(el.MacroActions(f), False, 0)
                                If (f < cmdTo) Then c &= "; "
                            Next
                        Else
                            If (el.MacroActions.Length > 0) Then c &= ProfilesMacros.GetMacroActionDesc(el.MacroActions(0), False, 0)
                        End If
                    End If

                    dgMacros(1, dgMacros.Rows.Count - 1).Value = c

                    dgMacros.Rows(dgMacros.Rows.Count - 1).Tag = i

                    If Not Main._AppConfig.DarkMode Then
                        dgMacros(0, dgMacros.Rows.Count - 1).Style.BackColor = Color.Gainsboro
                    Else
                        dgMacros(0, dgMacros.Rows.Count - 1).Style.BackColor = Main.dmAlterNateDGVColor
                    End If

                    dgMacros(0, dgMacros.Rows.Count - 1).ToolTipText = el.Description

                    Dim rec As String = Nothing

                    ' In Visual Basic, comparing to Nothing is also true for an empty string, so
                    ' commands without recognition text are listed as "Disabled" in the search
                    ' combo.
                    If el.RecocnitionText = Nothing Then
                        rec = "Disabled"
                    Else
                        rec = Modules.GetFirstString(el.RecocnitionText, False)
                    End If

                    cbSearch.Items.Add(rec)

                    detIndex += 1
                End If

            Next
        Next

        ' After switching to a smaller profile the kept index can fall outside the rows, and in
        ' that case nothing is selected.
        If selected < dgMacros.Rows.Count Then
            dgMacros.Rows(selected).Selected = True

            Try
                ' Any exception from scrolling to the row is ignored, so the selection is kept
                ' even when the scroll fails.
                dgMacros.FirstDisplayedScrollingRowIndex = selected
            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub cbSearch_GotFocus(sender As Object, e As EventArgs) Handles cbSearch.GotFocus

        If Me.cbSearch.Text = "Search in Commands..." Then
            Me.cbSearch.Text = ""
        End If

    End Sub
    Private Sub cbSearch_LostFocus(sender As Object, e As EventArgs) Handles cbSearch.LostFocus

        If Me.cbSearch.Text = "" Then
            Me.cbSearch.Text = "Search in Commands..."
        End If

    End Sub

    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        ' Always searches from the first row and stops at the first match in column 0; empty
        ' search text matches the first command row.
        For i As Integer = 0 To dgMacros.Rows.Count - 1

            ' Command rows carry Integer tags and header rows carry "-1"; both compare numerically
            ' here.
            If dgMacros.Rows(i).Tag = -1 Then
                Continue For
            End If

            If dgMacros(0, i).Value.ToString.ToUpper.Contains(cbSearch.Text.ToUpper) Then
                dgMacros.Rows(i).Selected = True
                dgMacros.FirstDisplayedScrollingRowIndex = i
                Exit For
            End If

        Next

    End Sub

    Private Sub btnPrev_Click(sender As System.Object, e As System.EventArgs) Handles btnPrev.Click

        ' With no selection, the backward search starts at the last row.
        Dim from As Integer = dgMacros.Rows.Count - 1

        ' With zero rows, from would be -1, so the method leaves before using it.
        If dgMacros.Rows.Count = 0 Then Exit Sub

        If dgMacros.SelectedRows.Count > 0 Then

            ' At row 0 there is nothing above the selection, and the search does not wrap.
            If dgMacros.SelectedRows(0).Index = 0 Then
                Exit Sub
            Else
                from = dgMacros.SelectedRows(0).Index - 1
            End If

        End If

        For i As Integer = from To 0 Step -1

            If dgMacros.Rows(i).Tag = -1 Then
                Continue For
            End If

            If dgMacros(0, i).Value.ToString.ToUpper.Contains(cbSearch.Text.ToUpper) Then

                dgMacros.Rows(i).Selected = True

                dgMacros.FirstDisplayedScrollingRowIndex = i

                Exit For
            End If
        Next
    End Sub

    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click
        Dim from As Integer = 0

        If dgMacros.SelectedRows.Count > 0 Then
            ' At the last row there is nothing below, and the search does not wrap to the top.
            If dgMacros.SelectedRows(0).Index = dgMacros.Rows.Count - 1 Then Exit Sub

            from = dgMacros.SelectedRows(0).Index + 1
        End If

        For i As Integer = from To dgMacros.Rows.Count - 1

            If dgMacros.Rows(i).Tag = -1 Then
                Continue For
            End If

            If dgMacros(0, i).Value.ToString.ToUpper.Contains(cbSearch.Text.ToUpper) Then
                dgMacros.Rows(i).Selected = True
                dgMacros.FirstDisplayedScrollingRowIndex = i

                Exit For

            End If

        Next
    End Sub

    Private Sub dgMacros_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMacros.CellDoubleClick
        ' Double-clicking a header row reaches Save, which returns early, so the form stays open.
        btnSave_Click(Me, Nothing)
    End Sub

    Private Sub txtValue_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles txtText.MouseDown
        txtText.Focus()
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        ' Both menu handlers pass the clicked item's Tag and Text to the shared text-box helper;
        ' submenu items built by FillToolStrip use the callback below.
        Modules.HandleTextBoxCTM(txtText, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modules.HandleTextBoxCTM(txtText, sender.Tag, sender.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Rebuilding on every opening keeps the placeholder list current each time the menu is
        ' shown.
        Me.ctmPlaceHolders.Items.Clear()
        Modules.FillToolStrip(Me.ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    Private Sub txtText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtText.KeyDown
        ' Both comparisons are evaluated as Booleans before And, so only Ctrl+A is caught; the key
        ' is marked handled so that nothing else processes it.
        If e.Control And e.KeyCode = Keys.A Then
            txtText.SelectAll()
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub
End Class
