''' <summary>
''' Shows a dialog that adds or edits a kill-process macro action on AddMacro.CurrentCommand. When
''' shown, it sets the title from AddNew and fills the combo box with running process names, with
''' the stored name first when editing. Saving either appends an action to MacroActions or
''' overwrites the one at the grid's selected row, then refreshes AddMacro through UpdateMe. Set
''' AddNew before showing the form, because Shown, refresh and save all branch on it.
''' </summary>
Public Class AddKillProcess

    Public AddNew As Boolean

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        If AddNew Then
            ' A Nothing array gets one slot at index 0; otherwise ReDim Preserve to upper bound
            ' Length grows it by one, so 3 actions become 4 and the new one sits at index Length -
            ' 1.
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).KillProcess.ProcessName = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroType.KillProcess

            AddMacro.UpdateMe(True, False)
        Else
            ' Editing requires a selected row in dgSubComds, whose index matches the action's
            ' array index.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).KillProcess.ProcessName = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.KillProcess
            AddMacro.UpdateMe(False, False)
        End If

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddKillProcess_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Add Kill Process action"
        Else
            Me.Text = "Edit Kill Process action"
        End If

        ' The refresh handler never reads its EventArgs, so Nothing is enough here.
        btnRefresh_Click(Me, Nothing)
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        cbTarget.Items.Clear()
        cbTarget.Text = ""
        Dim temp As String = ""
        If AddNew = False Then
            'load existing
            temp = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).KillProcess.ProcessName
            If temp <> "" Then
                cbTarget.Items.Add(temp)
            End If
        End If

        For Each p As Process In Process.GetProcesses
            ' Several processes can share a name, so a name is added only once and the stored name
            ' is not repeated.
            If p.ProcessName <> temp And cbTarget.FindStringExact(p.ProcessName) = -1 Then
                cbTarget.Items.Add(p.ProcessName)
            End If
        Next

        cbTarget.Sorted = True

        If AddNew = False And temp <> "" Then
            ' The edit box was cleared above, so this writes the stored name into it.
            cbTarget.SelectedText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).KillProcess.ProcessName
        ElseIf cbTarget.Items.Count > 0 Then
            cbTarget.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        If cbTarget.Text <> "" Then
            ' Every process with this name is killed right away; a failed kill is ignored, and
            ' each wait lasts at most 5000 ms.
            For Each p As Process In Process.GetProcessesByName(cbTarget.Text)
                Try
                    p.Kill()
                    p.WaitForExit(5000)
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub
End Class
