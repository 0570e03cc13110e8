''' <summary>
''' Edits the prefix, suffix and combined prefix/suffix text of each group in a grid, one row per
''' element of Groups. Groups must be set before the form is shown, because Shown fills the grid
''' from it. Row 0 is labelled "[no group]", and the row whose name matches SelectedGroup has its
''' prefix cell selected. OK copies grid columns 1–3 back into Groups and stores a clone on the
''' current profile. Moving the form or finishing a resize records its position and size in the app
''' config and starts the config save timer.
''' </summary>
Public Class GroupsPrefixSuffix
    Public Groups() As Main.Group
    Public SelectedGroup As String

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        For IDX As Integer = 0 To Groups.Length - 1
            ' Row IDX maps to Groups(IDX) because Shown added exactly Groups.Length rows in the
            ' same order.
            Groups(IDX).Prefixes = dgGroups(1, IDX).Value
            Groups(IDX).Suffixes = dgGroups(2, IDX).Value
            Groups(IDX).PrefixesSuffixes = dgGroups(3, IDX).Value
        Next IDX
        ' A clone of the array is assigned to the profile, not the Groups array itself.
        ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Groups = CType(Groups.Clone, Main.Group())
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub GroupsPrefixSuffix_Move(sender As Object, e As EventArgs) Handles Me.Move
        ' Moves reuse the ResizeEnd handler, so the position is also recorded after a drag.
        GroupsPrefixSuffix_Resize(Me, Nothing)
        Me.StartPosition = FormStartPosition.Manual
    End Sub

    Private Sub GroupsPrefixSuffix_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If Main.MainStarting Then Exit Sub
        ' Bounds of a hidden or minimized window are not stored.
        If (Me.Visible = True) And (Me.WindowState <> FormWindowState.Minimized) Then
            Main._AppConfig.GroupWinPos.Y = Me.Top
            Main._AppConfig.GroupWinPos.X = Me.Left
            Main._AppConfig.GroupWinSize.Width = Me.Width
            Main._AppConfig.GroupWinSize.Height = Me.Height
            Main.TimerSaveConfigStart()
        End If
    End Sub

    Private Sub GroupsPrefixSuffix_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        dgGroups.Rows.Clear()
        dgGroups.Rows.Add(Groups.Length)
        dgGroups(0, 0).Value = "[no group]"
        dgGroups(1, 0).Value = Groups(0).Prefixes
        dgGroups(2, 0).Value = Groups(0).Suffixes
        dgGroups(3, 0).Value = Groups(0).PrefixesSuffixes
        For IDX As Integer = 1 To Groups.Length - 1
            dgGroups(0, IDX).Value = Groups(IDX).Name
            dgGroups(1, IDX).Value = Groups(IDX).Prefixes
            dgGroups(2, IDX).Value = Groups(IDX).Suffixes
            dgGroups(3, IDX).Value = Groups(IDX).PrefixesSuffixes
            ' Group 0 is never compared with SelectedGroup.
            If Groups(IDX).Name = SelectedGroup Then
                dgGroups(1, IDX).Selected = True
            End If
        Next
    End Sub

    Private Sub GroupsPrefixSuffix_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Width += 1
        Me.Width -= 1
    End Sub
End Class
