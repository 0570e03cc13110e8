''' <summary>
''' Presents the variable names set by the command being edited and by the loaded profiles, and lets
''' the user pick one. UpdateVariables rebuilds the grid and the search box's drop-down list
''' whenever the form is shown or a scope checkbox changes. Column 0 of the grid holds a scope label
''' and column 1 holds the name, and checkduplicate keeps each name to one row. Search, Prev and
''' Next select rows whose name starts with the search text, ignoring case. Save, a double-click or
''' Enter in the grid copies the selected name into SelectedVariable and closes the form, while
''' Cancel closes it without touching that field.
''' </summary>
Public Class SearchVariables

    ''' <summary>
    ''' Result of the dialog, taken from column 1 of the selected row; it keeps its previous value
    ''' (initially empty) on Cancel or when no row is selected.
    ''' </summary>
    Public SelectedVariable As String = ""

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If dgVariables.SelectedRows.Count > 0 Then
            ' Only the first selected row counts; cell 1 is the name, cell 0 only the scope label.
            SelectedVariable = dgVariables.SelectedRows(0).Cells(1).Value
        End If
        Me.Close()

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Always scans from row 0, so pressing Search again lands on the same first match; Next
        ' and Prev are the ones that move on from the current selection. For example, "pl" matches
        ' "Player_g" because "PLAYER_G" starts with "PL".
        For i As Integer = 0 To dgVariables.Rows.Count - 1
            If dgVariables(1, i).Value.ToString.ToUpper.StartsWith(cbSearch.Text.ToUpper) Then
                dgVariables.Rows(i).Selected = True
                ' Scrolls so the match becomes the top visible row.
                dgVariables.FirstDisplayedScrollingRowIndex = i
                ' Moving focus to the grid lets Enter go to dgVariables_KeyDown, which saves the
                ' selected row.
                dgVariables.Focus()
                Exit For
            End If
        Next

    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        If dgVariables.Rows.Count = 0 Then Exit Sub

        ' With no selection the backward scan starts at the last row.
        Dim start As Integer = dgVariables.Rows.Count - 1
        If dgVariables.SelectedRows.Count > 0 Then
            ' No wrap-around: on the first row Prev does nothing. With no selection, the scan
            ' begins at the last row.
            If dgVariables.SelectedRows(0).Index = 0 Then Exit Sub
            ' For example, with row 5 selected the scan runs from 4 down to 0; if nothing matches,
            ' the selection stays on row 5.
            start = dgVariables.SelectedRows(0).Index - 1
        End If
        For i As Integer = start To 0 Step -1
            If dgVariables(1, i).Value.ToString.ToUpper.StartsWith(cbSearch.Text.ToUpper) Then
                dgVariables.Rows(i).Selected = True
                dgVariables.FirstDisplayedScrollingRowIndex = i
                Exit For
            End If
        Next
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If dgVariables.Rows.Count = 0 Then Exit Sub

        ' With no selection the forward scan starts at row 0.
        Dim start As Integer = 0
        If dgVariables.SelectedRows.Count > 0 Then
            ' No wrap-around: with 10 rows and row 9 selected, Next does nothing.
            If dgVariables.SelectedRows(0).Index = dgVariables.Rows.Count - 1 Then Exit Sub
            start = dgVariables.SelectedRows(0).Index + 1
        End If
        For i As Integer = start To dgVariables.Rows.Count - 1
            If dgVariables(1, i).Value.ToString.ToUpper.StartsWith(cbSearch.Text.ToUpper) Then
                dgVariables.Rows(i).Selected = True
                dgVariables.FirstDisplayedScrollingRowIndex = i
                Exit For
            End If
        Next

    End Sub

    Private Sub cbSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles cbSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the search box runs the same from-the-top search as the Search button.
            btnSearch_Click(Me, Nothing)
        End If
    End Sub

    Private Sub cbSearch_GotFocus(sender As Object, e As EventArgs) Handles cbSearch.GotFocus
        ' Placeholder text is cleared on focus and restored by LostFocus if the box is left empty,
        ' so typed text never has to compete with it.
        If cbSearch.Text = "Search variables..." Then
            cbSearch.Text = ""
        End If

    End Sub

    Private Sub cbSearch_LostFocus(sender As Object, e As EventArgs) Handles cbSearch.LostFocus
        If cbSearch.Text = "" Then
            cbSearch.Text = "Search variables..."
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds from scratch, clearing grid and list first, in two passes: the command being
    ''' edited, then every loaded profile. Scope comes from the name's suffix: "_g" Global, "_p"
    ''' Profile, "_s" Saved, anything else Local. The form is disabled while it runs.
    ''' </summary>
    Private Sub UpdateVariables()
        Me.Enabled = False
        dgVariables.SuspendLayout()

        dgVariables.Rows.Clear()
        cbSearch.Items.Clear()

        ' In this pass any action with a non-empty variable name counts, whatever its MacroType.
        If AddMacro.CurrentCommand.MacroActions IsNot Nothing Then
            If AddMacro.CurrentCommand.MacroActions.Length > 0 Then
                For i As Integer = 0 To AddMacro.CurrentCommand.MacroActions.Length - 1
                    If AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name <> "" Then
                        ' Only the first true branch runs. A name such as "x_g" with Global
                        ' unchecked falls through to the Local test, which rejects suffixed names,
                        ' so it is skipped rather than shown as Local.
                        If cbGlobal.Checked And AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name.EndsWith("_g") Then
                            If checkduplicate(AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name) = False Then
                                dgVariables.Rows.Add(New DataGridViewRow)
                                dgVariables.Rows(dgVariables.Rows.Count - 1).SetValues(New String() {"Global", AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name})
                                cbSearch.Items.Add(AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name)
                            End If
                        ElseIf cbProfile.Checked And AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name.EndsWith("_p") Then
                            If checkduplicate(AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name) = False Then
                                dgVariables.Rows.Add(New DataGridViewRow)
                                dgVariables.Rows(dgVariables.Rows.Count - 1).SetValues(New String() {"Profile", AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name})
                                cbSearch.Items.Add(AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name)
                            End If
                        ElseIf cbSaved.Checked And AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name.EndsWith("_s") Then
                            If checkduplicate(AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name) = False Then
                                dgVariables.Rows.Add(New DataGridViewRow)
                                dgVariables.Rows(dgVariables.Rows.Count - 1).SetValues(New String() {"Saved", AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name})
                                cbSearch.Items.Add(AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name)
                            End If
                        ElseIf cbLocal.Checked And Not (AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name.EndsWith("_g") Or AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name.EndsWith("_p") Or AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name.EndsWith("_s")) Then
                            If checkduplicate(AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name) = False Then
                                dgVariables.Rows.Add(New DataGridViewRow)
                                dgVariables.Rows(dgVariables.Rows.Count - 1).SetValues(New String() {"Local", AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name})
                                cbSearch.Items.Add(AddMacro.CurrentCommand.MacroActions(i).SetVariable.Name)
                            End If
                        End If
                    End If
                Next
            End If
        End If

        ' The profile pass only counts actions whose MacroType is 200. It has no Local branch, so
        ' unsuffixed names come only from the command being edited.
        If ProfilesMacros.CurrentProfiles IsNot Nothing Then
            For p As Integer = 0 To ProfilesMacros.CurrentProfiles.Length - 1
                If ProfilesMacros.CurrentProfiles(p).Commands IsNot Nothing Then
                    For c As Integer = 0 To ProfilesMacros.CurrentProfiles(p).Commands.Length - 1
                        If ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions IsNot Nothing Then
                            For a As Integer = 0 To ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions.Length - 1
                                If ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).MacroType = 200 Then
                                    ' Global and saved names are collected from every profile,
                                    ' other names only from the profile at CurrentProfileIndex.
                                    ' For example, "score_p" in profile 1 is skipped while
                                    ' CurrentProfileIndex is 0.
                                    If ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name.EndsWith("_g") Or ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name.EndsWith("_s") Or p = ProfilesMacros.CurrentProfileIndex Then
                                        If ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name <> "" Then
                                            If cbGlobal.Checked And ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name.EndsWith("_g") Then
                                                If checkduplicate(ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name) = False Then
                                                    dgVariables.Rows.Add(New DataGridViewRow)
                                                    dgVariables.Rows(dgVariables.Rows.Count - 1).SetValues(New String() {"Global", ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name})
                                                    cbSearch.Items.Add(ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name)
                                                End If
                                            ElseIf cbProfile.Checked And ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name.EndsWith("_p") Then
                                                If checkduplicate(ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name) = False Then
                                                    dgVariables.Rows.Add(New DataGridViewRow)
                                                    dgVariables.Rows(dgVariables.Rows.Count - 1).SetValues(New String() {"Profile", ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name})
                                                    cbSearch.Items.Add(ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name)
                                                End If
                                            ElseIf cbSaved.Checked And ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name.EndsWith("_s") Then
                                                If checkduplicate(ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name) = False Then
                                                    dgVariables.Rows.Add(New DataGridViewRow)
                                                    dgVariables.Rows(dgVariables.Rows.Count - 1).SetValues(New String() {"Saved", ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name})
                                                    cbSearch.Items.Add(ProfilesMacros.CurrentProfiles(p).Commands(c).MacroActions(a).SetVariable.Name)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        End If

        dgVariables.ResumeLayout()

        Me.Enabled = True
    End Sub

    Private Sub SearchVariables_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateVariables()
    End Sub

    ''' <summary>
    ''' Linear scan of column 1 for an exact match, run before every add, so the first occurrence of
    ''' a name wins and later ones are dropped. The cost grows with the square of the row count. The
    ''' ByRef argument is only read.
    ''' </summary>
    Private Function checkduplicate(ByRef name As String) As Boolean
        If dgVariables.Rows.Count = 0 Then Return False
        For i As Integer = 0 To dgVariables.Rows.Count - 1
            If name = dgVariables.Rows(i).Cells(1).Value Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub cbLocal_CheckedChanged(sender As Object, e As EventArgs) Handles cbLocal.CheckedChanged, cbProfile.CheckedChanged, cbGlobal.CheckedChanged, cbSaved.CheckedChanged
        ' Ignores changes made before the form is visible; the Shown handler does the first fill.
        If Me.Visible = False Then Exit Sub
        ' With every scope unchecked no branch in UpdateVariables could add a row, so clearing
        ' both lists is enough.
        If cbLocal.Checked = False And cbProfile.Checked = False And cbGlobal.Checked = False And cbSaved.Checked = False Then
            dgVariables.Rows.Clear()
            cbSearch.Items.Clear()
        Else
            UpdateVariables()
        End If
    End Sub

    Private Sub dgVariables_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgVariables.CellDoubleClick
        ' Saves whatever row is currently selected, the same as pressing Save.
        btnSave_Click(Me, Nothing)
    End Sub

    Private Sub dgVariables_KeyDown(sender As Object, e As KeyEventArgs) Handles dgVariables.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled stops the grid's default Enter behaviour of moving to the
            ' next row, so the row saved is the one the user selected.
            e.Handled = True
            e.SuppressKeyPress = True
            btnSave_Click(Me, Nothing)
        End If
    End Sub

End Class
