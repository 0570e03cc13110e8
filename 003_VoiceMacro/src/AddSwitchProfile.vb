''' <summary>
''' Dialog that adds or edits a switch-to-profile action in the command being edited on AddMacro.
''' Callers set AddNew before showing it. On Shown it sets the title and fills cbTarget with profile
''' names; in edit mode it preselects the profile whose GUID the action already holds. Save writes
''' the chosen profile's GUID into either a newly appended action or the selected grid row's action,
''' then refreshes AddMacro and closes.
''' </summary>
Public Class AddSwitchProfile
    Public AddNew As Boolean
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' An upper bound equal to Length grows the array by one: 3 actions become 4, and
                ' the new one sits at index 3.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            ' Combo indexes match CurrentProfiles indexes because RefreshProfiles adds names in
            ' array order.
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).SwitchToProfile.ProfileGUID = ProfilesMacros.CurrentProfiles(cbTarget.SelectedIndex).GUID
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroTypes.SwitchProfile
            AddMacro.UpdateMe(True, False)
        Else
            ' The first selected row of dgSubComds is used as the index of the action to edit.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).SwitchToProfile.ProfileGUID = ProfilesMacros.CurrentProfiles(cbTarget.SelectedIndex).GUID
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).MacroType = Main.MacroTypes.SwitchProfile
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddSwitchProfile_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Add Switch to profile action"
        Else
            Me.Text = "Edit Switch to profile action"
        End If
        RefreshProfiles()
    End Sub

    Private Sub RefreshProfiles()
        cbTarget.Items.Clear()
        cbTarget.Text = ""

        Dim GuidToShow As String = ""
        ' This stays 0 when no profile's GUID matches, so the first profile is selected.
        Dim IndexToShow As Integer = 0
        If Not AddNew Then
            GuidToShow = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows.Item(0).Index).SwitchToProfile.ProfileGUID
        End If
        For IT As Integer = 0 To ProfilesMacros.CurrentProfiles.Length - 1
            cbTarget.Items.Add(ProfilesMacros.CurrentProfiles(IT).ProfileName)
            If ProfilesMacros.CurrentProfiles(IT).GUID = GuidToShow Then
                IndexToShow = IT
            End If
        Next
        cbTarget.SelectedIndex = IndexToShow
    End Sub
End Class
