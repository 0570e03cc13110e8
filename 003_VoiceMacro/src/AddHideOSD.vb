''' <summary>
''' Lets the user pick an OSD name and either adds a new "hide OSD" action to
''' AddMacro.CurrentCommand or rewrites an existing one. When the form is shown, updateLabels fills
''' the combo box with the distinct OSD names used by ShowOSD actions in all current profiles and in
''' the command being edited. On save, AddNew chooses between appending an action and overwriting
''' the one at the row selected in AddMacro.dgSubComds. Either way AddMacro.UpdateMe is then called
''' to refresh that form. The Save button stays disabled while the name text is empty.
''' </summary>
Public Class AddHideOSD

    ''' <summary>
    ''' When True, Save appends a new action; when False, Save edits the action at AddMacro's
    ''' selected sub-command row.
    ''' </summary>
    Public AddNew As Boolean
    ''' <summary>
    ''' updateLabels puts this into the combo text; in add mode it is then replaced by the first
    ''' listed name.
    ''' </summary>
    Public OSDName As String

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' Using the old Length as the new upper bound grows the array by one, so 3 actions
                ' (0..2) become 4 and the new slot is index 3.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).HideOSD = cbOSDName.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroTypes.HideOSD
            AddMacro.UpdateMe(True, False)
        Else
            ' The selected grid row's index is used directly as the action index, so a row must be
            ' selected.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).HideOSD = cbOSDName.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroTypes.HideOSD
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    Private Sub AddHideOSD_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        updateLabels()
        If AddNew Then
            Text = "Add hide OSD"
            If cbOSDName.Items.Count > 0 Then cbOSDName.SelectedIndex = 0
            OSDName = cbOSDName.Text
        Else
            Text = "Edit hide OSD"
        End If
        ' Runs the handler once so that Save's enabled state matches the text shown on open.
        cbOSDName_TextChanged(Me, Nothing)
    End Sub

    Public Function updateLabels() As Boolean
        cbOSDName.Items.Clear()

        If ProfilesMacros.CurrentProfiles IsNot Nothing Then
            For i = 0 To ProfilesMacros.CurrentProfiles.Length - 1
                If ProfilesMacros.CurrentProfiles(i).Commands IsNot Nothing Then
                    For k = 0 To ProfilesMacros.CurrentProfiles(i).Commands.Length - 1
                        If ProfilesMacros.CurrentProfiles(i).Commands(k).MacroActions IsNot Nothing Then
                            For j = 0 To ProfilesMacros.CurrentProfiles(i).Commands(k).MacroActions.Length - 1
                                If ProfilesMacros.CurrentProfiles(i).Commands(k).MacroActions(j).MacroType = Main.MacroTypes.ShowOSD Then
                                    ' FindStringExact returns -1 only when the name is absent, so
                                    ' a name shown by several actions is listed once.
                                    If cbOSDName.FindStringExact(ProfilesMacros.CurrentProfiles(i).Commands(k).MacroActions(j).ShowOSD.OSDName) = -1 Then
                                        cbOSDName.Items.Add(ProfilesMacros.CurrentProfiles(i).Commands(k).MacroActions(j).ShowOSD.OSDName)
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        End If

        ' Adds names from the command being edited, using the same duplicate check.
        If AddMacro.CurrentCommand.MacroActions IsNot Nothing Then
            For i = 0 To AddMacro.CurrentCommand.MacroActions.Length - 1
                If AddMacro.CurrentCommand.MacroActions(i).MacroType = Main.MacroTypes.ShowOSD Then
                    If cbOSDName.FindStringExact(AddMacro.CurrentCommand.MacroActions(i).ShowOSD.OSDName) = -1 Then
                        cbOSDName.Items.Add(AddMacro.CurrentCommand.MacroActions(i).ShowOSD.OSDName)
                    End If
                End If
            Next
        End If

        cbOSDName.Text = OSDName

    End Function

    Private Sub cbOSDName_TextChanged(sender As Object, e As EventArgs) Handles cbOSDName.TextChanged
        If cbOSDName.Text = "" Then
            btnSave.Enabled = False
        Else
            btnSave.Enabled = True
        End If
    End Sub

End Class
