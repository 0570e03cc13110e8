''' <summary>
''' A dialog that creates or edits one "get key state" macro action in
''' AddMacro.CurrentCommand.MacroActions. The action stores a key code, a target variable name, the
''' toggle, wait and down/on options, and a timeout. In add mode, Shown fills the variable-name
''' suggestions and the key list; in edit mode it only sets the title, so those controls keep
''' whatever they already hold. In both modes Shown rebuilds the placeholder menu. Save first checks
''' the variable name against internal entries in that menu, then appends a new action or overwrites
''' the selected one, calls AddMacro.UpdateMe and closes.
''' </summary>
Public Class AddGetKeyState

    ''' <summary>
    ''' Read in Shown, to pick the title and decide whether the lists are refilled, and again in
    ''' Save.
    ''' </summary>
    Public AddNew As Boolean 'add new if true, edit selected action if false


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The check walks the placeholder menu built in Shown or Opening. On a clash nothing is
        ' saved and the dialog stays open.
        If checkVariableNames(ctmPlaceHolders.Items) = False Then
            cbName.Focus()
            Exit Sub
        End If
        If AddNew = True Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ' Grows the array by one slot. ReDim Preserve with the old Length as the new upper
                ' bound turns length 3 into indices 0 to 3, so Length - 1 below is the new slot.
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            ' The key code is the text between "(" and ")". For "(144) Num Lock", IndexOf(")") is
            ' 4 and Substring(1, 3) gives "144". This needs a selected item, which FillKeyCodes
            ' guarantees by selecting index 0.
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).GetKeyState.Key = cbKeyCodes.Items.Item(cbKeyCodes.SelectedIndex).ToString.Substring(1, cbKeyCodes.Items.Item(cbKeyCodes.SelectedIndex).ToString.IndexOf(")") - 1)
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).GetKeyState.VariableName = cbName.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).GetKeyState.GetToggle = cbToggle.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).GetKeyState.WaitForKey = cbWaitForKey.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).GetKeyState.DownOnUpOff = rbDownOn.Checked
            ' The control's value is multiplied by 1000 before storing, so 2.5 becomes 2500.
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).GetKeyState.Timeout = (nudTimeout.Value * 1000)
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = VoiceMacro.Main.MacroTypes.GetKeyState
            ' The first argument matches AddNew; the edit path passes False.
            AddMacro.UpdateMe(True, False)
        Else
            ' The edit path overwrites the action at the index of the first selected row in
            ' AddMacro.dgSubComds, so that grid must have a selected row.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).GetKeyState.Key = cbKeyCodes.Items.Item(cbKeyCodes.SelectedIndex).ToString.Substring(1, cbKeyCodes.Items.Item(cbKeyCodes.SelectedIndex).ToString.IndexOf(")") - 1)
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).GetKeyState.VariableName = cbName.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).GetKeyState.GetToggle = cbToggle.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).GetKeyState.WaitForKey = cbWaitForKey.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).GetKeyState.DownOnUpOff = rbDownOn.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).GetKeyState.Timeout = (nudTimeout.Value * 1000)
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = VoiceMacro.Main.MacroTypes.GetKeyState
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddGetKeyState_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew = True Then
            Me.Text = "Add Get key state action"
            RefreshVariables()
            FillKeyCodes()
        Else
            Me.Text = "Edit Get key state action"
        End If
        ctmPlaceHolders.Items.Clear()
        ' Cleared first so repeated filling does not duplicate entries; checkVariableNames depends
        ' on this menu's contents.
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)

    End Sub

    Sub FillKeyCodes()
        cbKeyCodes.Items.Clear()
        ' In toggle mode only these four keys are offered; otherwise every code from 1 to 253 is
        ' listed.
        If cbToggle.Checked = True Then
            cbKeyCodes.Items.Add("(20) Caps Lock")
            cbKeyCodes.Items.Add("(45) Insert")
            cbKeyCodes.Items.Add("(144) Num Lock")
            cbKeyCodes.Items.Add("(145) Scroll Lock")
        Else
            For i As Integer = 1 To 253
                ' When KEYCODES_TEXT has no text for a code, the Keys enum name is used, so 65
                ' becomes "(65) A".
                If Main.KEYCODES_TEXT(i) = "" Then
                    Dim key As Keys = CType(i, Keys)
                    cbKeyCodes.Items.Add("(" & i & ") " & key.ToString)
                Else
                    cbKeyCodes.Items.Add("(" & i & ") " & Main.KEYCODES_TEXT(i))
                End If

            Next
        End If
        ' Runs after each refill, including when cbToggle changes, so the selection always points
        ' at an existing item.
        cbKeyCodes.SelectedIndex = 0
    End Sub

    Sub RefreshVariables()
        cbName.Items.Clear()
        cbName.Text = ""
        If ProfilesMacros.CurrentProfiles Is Nothing = False Then
            For i = 0 To ProfilesMacros.CurrentProfiles.Length - 1
                If ProfilesMacros.CurrentProfiles(i).Commands Is Nothing = False Then
                    For j = 0 To ProfilesMacros.CurrentProfiles(i).Commands.Length - 1
                        If ProfilesMacros.CurrentProfiles(i).Commands(j).MacroActions Is Nothing = False Then
                            For k = 0 To ProfilesMacros.CurrentProfiles(i).Commands(j).MacroActions.Length - 1
                                If ProfilesMacros.CurrentProfiles(i).Commands(j).MacroActions(k).MacroType = Main.MacroTypes.SetVariable Then
                                    ' Across all profiles, only SetVariable names ending in "_g"
                                    ' or "_s" are suggested. Names already in the list and empty
                                    ' names are skipped.
                                    If ProfilesMacros.CurrentProfiles(i).Commands(j).MacroActions(k).SetVariable.Name.EndsWith("_g") Or ProfilesMacros.CurrentProfiles(i).Commands(j).MacroActions(k).SetVariable.Name.EndsWith("_s") Then
                                        If cbName.FindStringExact(ProfilesMacros.CurrentProfiles(i).Commands(j).MacroActions(k).SetVariable.Name) = -1 Then
                                            If ProfilesMacros.CurrentProfiles(i).Commands(j).MacroActions(k).SetVariable.Name <> "" Then
                                                '--- Add common profile placeholders / global variables
                                                cbName.Items.Add(ProfilesMacros.CurrentProfiles(i).Commands(j).MacroActions(k).SetVariable.Name)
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

        ' Then every name from the current command is added, without the suffix filter.
        ' SetVariable.Name is read for each action whatever its MacroType.
        If AddMacro.CurrentCommand.MacroActions Is Nothing = False Then
            If AddMacro.CurrentCommand.MacroActions.Length <> 0 Then
                For m As Integer = 0 To AddMacro.CurrentCommand.MacroActions.Length - 1
                    If cbName.FindStringExact(AddMacro.CurrentCommand.MacroActions(m).SetVariable.Name) = -1 Then
                        If AddMacro.CurrentCommand.MacroActions(m).SetVariable.Name <> "" Then
                            cbName.Items.Add(AddMacro.CurrentCommand.MacroActions(m).SetVariable.Name)
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub cbToggle_CheckedChanged(sender As Object, e As EventArgs) Handles cbToggle.CheckedChanged
        FillKeyCodes()
    End Sub

    ''' <summary>
    ''' Recursively searches submenus. A leaf tagged "Internal" whose text, with braces removed,
    ''' equals cbName.Text makes the function show lblError and return False; "{X}" clashes with the
    ''' name "X". A nested call that finds no clash hides lblError before the outer loop continues.
    ''' </summary>
    Private Function checkVariableNames(ByRef dropDownItems As ToolStripItemCollection) As Boolean
        For Each mni In dropDownItems
            Dim tsmi = TryCast(mni, ToolStripMenuItem)
            If tsmi IsNot Nothing Then
                If tsmi.HasDropDownItems = True Then
                    If checkVariableNames(tsmi.DropDownItems) = False Then
                        lblError.Visible = True
                        Return False
                    End If
                Else
                    If tsmi.Tag = "Internal" And tsmi.Text <> "" Then
                        If tsmi.Text.Replace("{", "").Replace("}", "") = cbName.Text Then
                            lblError.Visible = True
                            Return False
                        End If
                    End If
                End If
            End If
        Next
        lblError.Visible = False
        Return True
    End Function

    Private Sub cbName_TextChanged(sender As Object, e As EventArgs) Handles cbName.TextChanged
        ' Validates while the user types, which keeps lblError current; an empty name is not
        ' checked here.
        If cbName.Text <> "" Then
            checkVariableNames(ctmPlaceHolders.Items)
        End If
    End Sub


    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked

    End Sub


    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)

    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' The menu is rebuilt on every opening as well as in Shown, so it reflects current
        ' placeholders.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

End Class
