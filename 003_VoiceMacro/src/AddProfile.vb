''' <summary>
''' Adds, edits or deletes a profile of the editor that opens it (ProfilesMacros, or the older
''' Profiles form): its CurrentProfiles, CurrentProfileIndex and profile list.
''' </summary>
Public Class AddProfile
    Public AddNew As Boolean

    ''' <summary>
    ''' Routes to whichever editor owns this form. Any Owner that is not Profiles is cast to
    ''' ProfilesMacros, so the form must be shown with one of the two as its owner.
    ''' </summary>
    Private Property CurrentProfiles As Main.VoiceMacroProfile()
        Get
            If TypeOf Owner Is Profiles Then Return DirectCast(Owner, Profiles).CurrentProfiles
            Return DirectCast(Owner, ProfilesMacros).CurrentProfiles
        End Get
        Set(value As Main.VoiceMacroProfile())
            If TypeOf Owner Is Profiles Then DirectCast(Owner, Profiles).CurrentProfiles = value Else DirectCast(Owner, ProfilesMacros).CurrentProfiles = value
        End Set
    End Property

    Private Property CurrentProfileIndex As Integer
        Get
            If TypeOf Owner Is Profiles Then Return DirectCast(Owner, Profiles).CurrentProfileIndex
            Return DirectCast(Owner, ProfilesMacros).CurrentProfileIndex
        End Get
        Set(value As Integer)
            If TypeOf Owner Is Profiles Then DirectCast(Owner, Profiles).CurrentProfileIndex = value Else DirectCast(Owner, ProfilesMacros).CurrentProfileIndex = value
        End Set
    End Property

    Private ReadOnly Property ProfileList As ComboBox
        Get
            If TypeOf Owner Is Profiles Then Return DirectCast(Owner, Profiles).cbProfiles
            Return DirectCast(Owner, ProfilesMacros).cbProfiles
        End Get
    End Property

    ''' <summary>
    ''' Selects the profile in the editor's list; when it is selected already, the editor's macro
    ''' list is refreshed directly.
    ''' </summary>
    Private Sub ShowProfile(index As Integer)
        Dim cb As ComboBox = ProfileList
        ' The index is written before the list selection changes, so the two agree by the time the
        ' list reacts.
        CurrentProfileIndex = index
        If cb.SelectedIndex <> index Then
            cb.SelectedIndex = index
        ElseIf TypeOf Owner Is Profiles Then
            DirectCast(Owner, Profiles).UpdateMacros(False)
        Else
            DirectCast(Owner, ProfilesMacros).UpdateMacros(False)
        End If
    End Sub

    Private Sub AddProfile_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A blank profile supplies empty fields when adding; when editing it is replaced by the
        ' selected one.
        Dim p As New Main.VoiceMacroProfile
        If AddNew Then
            Me.Text = "Add profile"
        Else
            Me.Text = "Edit profile"
            p = CurrentProfiles(CurrentProfileIndex)
        End If
        txtProfileName.Text = p.ProfileName
        cbTargetWindow.Text = p.TargetWindow
        txtTargetExecutable.Text = p.TargetExecutable
        txtTargetProfiles.Text = p.TargetProfiles
        cbLockProfile.Checked = p.LockProfile
        cbInactive.Checked = p.Inactive
        btnDelete.Visible = Not AddNew
        ' Only ProfilesMacros keeps the default and the global profile (by GUID or by name).
        Dim pm As ProfilesMacros = TryCast(Owner, ProfilesMacros)
        cbDefaultProfile.Visible = pm IsNot Nothing
        cbGlobalProfile.Visible = pm IsNot Nothing
        If pm IsNot Nothing Then
            ' Not AddNew keeps both boxes unchecked for a new profile, whatever the settings hold.
            cbDefaultProfile.Checked = Not AddNew AndAlso IsProfile(pm.DefaultProfile, p)
            cbGlobalProfile.Checked = Not AddNew AndAlso IsProfile(pm.GlobalProfile, p)
        End If
        txtProfileName.Focus()
        txtProfileName.SelectAll()
    End Sub

    Private Shared Function IsProfile(key As String, p As Main.VoiceMacroProfile) As Boolean
        ' The key matches by GUID or by name, and an empty key matches nothing, so a cleared
        ' setting never selects a profile. Example: key "Game" matches a profile named Game even
        ' if its GUID differs.
        Return key <> "" AndAlso (key = p.GUID OrElse key = p.ProfileName)
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim name As String = txtProfileName.Text.Trim
        If name = "" Then
            MsgBox("Please enter a profile name.", MsgBoxStyle.Information, "VoiceMacro")
            Exit Sub
        End If
        Dim profs() As Main.VoiceMacroProfile = CurrentProfiles
        For i As Integer = 0 To profs.Length - 1
            ' Names are compared ignoring case. When editing, the profile's own entry is skipped,
            ' so renaming Game to GAME passes, while adding a new "game" beside "Game" is refused.
            If (AddNew OrElse i <> CurrentProfileIndex) AndAlso String.Equals(profs(i).ProfileName, name, StringComparison.OrdinalIgnoreCase) Then
                MsgBox("A profile named """ & name & """ exists already.", MsgBoxStyle.Information, "VoiceMacro")
                Exit Sub
            End If
        Next

        Dim index As Integer
        If AddNew Then
            ' A new profile starts with the unnamed group and no macros.
            ReDim Preserve profs(profs.Length)
            index = profs.Length - 1
            profs(index) = New Main.VoiceMacroProfile With {.GUID = Guid.NewGuid.ToString, .AutoActivateMacro = "", .AutoDeactivateMacro = "",
                                                           .Groups = {New Main.Group With {.Name = ""}}, .Commands = {}}
            CurrentProfiles = profs
        Else
            index = CurrentProfileIndex
        End If

        Dim pm As ProfilesMacros = TryCast(Owner, ProfilesMacros)
        If pm IsNot Nothing Then
            If cbDefaultProfile.Checked Then
                ' The default and global settings are always written as the GUID. Unchecking a box
                ' clears a setting only if it named this profile, by GUID or by name; settings
                ' naming other profiles stay.
                pm.DefaultProfile = profs(index).GUID
            ElseIf IsProfile(pm.DefaultProfile, profs(index)) Then
                pm.DefaultProfile = ""
            End If
            If cbGlobalProfile.Checked Then
                pm.GlobalProfile = profs(index).GUID
            ElseIf IsProfile(pm.GlobalProfile, profs(index)) Then
                pm.GlobalProfile = ""
            End If
        End If

        ' For an existing profile this edits the owner's own array directly; GUID, groups and
        ' commands are left as they were.
        With profs(index)
            .ProfileName = name
            .TargetWindow = cbTargetWindow.Text.Trim
            .TargetExecutable = txtTargetExecutable.Text.Trim
            .TargetProfiles = txtTargetProfiles.Text.Trim
            .LockProfile = cbLockProfile.Checked
            .Inactive = cbInactive.Checked
        End With

        ' The combo entry at index mirrors profs(index), so the list and the array must keep the
        ' same order.
        If AddNew Then ProfileList.Items.Add(name) Else ProfileList.Items(index) = name
        ShowProfile(index)
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim index As Integer = CurrentProfileIndex
        ' Any answer but Yes leaves everything unchanged.
        If MsgBox("Delete the profile """ & CurrentProfiles(index).ProfileName & """ with all its macros?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "VoiceMacro") <> MsgBoxResult.Yes Then Exit Sub

        Dim pm As ProfilesMacros = TryCast(Owner, ProfilesMacros)
        If pm IsNot Nothing Then
            ' Settings that point at the profile are cleared while its GUID and name can still be
            ' read.
            If IsProfile(pm.DefaultProfile, CurrentProfiles(index)) Then pm.DefaultProfile = ""
            If IsProfile(pm.GlobalProfile, CurrentProfiles(index)) Then pm.GlobalProfile = ""
        End If
        CurrentProfiles = RemoveAt(CurrentProfiles, index)
        ' Array and combo list drop the same index, keeping them aligned.
        ProfileList.Items.RemoveAt(index)
        ' The caller clears its macro list when no profile is left.
        If CurrentProfiles.Length > 0 Then ShowProfile(Math.Min(index, CurrentProfiles.Length - 1)) Else CurrentProfileIndex = 0
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cbTargetWindow_DropDown(sender As Object, e As EventArgs) Handles cbTargetWindow.DropDown
        ' The typed text is saved and put back around Items.Clear, so the user's entry survives
        ' the refill.
        Dim text As String = cbTargetWindow.Text
        cbTargetWindow.Items.Clear()
        cbTargetWindow.Text = text
        ' The list is rebuilt on every drop-down from the windows visible now. Titles shared by
        ' several windows appear once, and a Nothing result leaves the list empty.
        Dim wins As List(Of OpenWins) = getAllVisibleWindows(True, False)
        If wins Is Nothing Then Exit Sub
        For Each w As OpenWins In wins
            If Not cbTargetWindow.Items.Contains(w.Title) Then cbTargetWindow.Items.Add(w.Title)
        Next
    End Sub
End Class
