''' <summary>
''' Edits a pause length in seconds in a dialog and writes it back into the AddMacro form. There are
''' three modes. With ReturnToRecorder set, OK only copies the value into AddMacro's own spin box.
''' With AddNew set, OK appends a Pause action to the current command. Otherwise, OK changes the
''' pause of the selected grid rows, converting seconds to milliseconds, and then asks AddMacro to
''' refresh. Callers set the mode fields before showing the dialog, and closing it clears
''' ReturnToRecorder.
''' </summary>
Public Class AddPause
    Public AddNew As Boolean
    Public ReturnToRecorder As Boolean = False
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If ReturnToRecorder Then
            AddMacro.nudPause.Value = nudPause.Value
            Close()
        Else
            If AddNew = True Then
                If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                    ReDim AddMacro.CurrentCommand.MacroActions(0)
                Else
                    ' Using the current Length as the new upper bound grows the array by one, so 3
                    ' elements become 4 and the new last slot receives the pause.
                    ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
                End If
                ' Seconds become milliseconds here, so 0.7 is stored as 700.
                AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).Pause = CLng(nudPause.Value * 1000)
                AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroType.Pause
                AddMacro.UpdateMe(True, False)
            Else
                ' With several rows selected, only rows whose action is already a Pause are
                ' changed, while a single selected row is written without checking its type.
                If AddMacro.dgSubComds.SelectedRows.Count > 1 Then
                    For i As Integer = 0 To AddMacro.dgSubComds.SelectedRows.Count - 1
                        If AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(i).Index).MacroType = Main.MacroType.Pause Then
                            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(i).Index).Pause = CLng(nudPause.Value * 1000)
                        End If
                    Next
                Else
                    AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).Pause = CLng(nudPause.Value * 1000)
                End If
                AddMacro.UpdateMe(False, False)
            End If
            Close()
        End If
    End Sub

    Private Sub AddPause_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing the flag on every close means recorder mode lasts for one showing only, unless
        ' the caller sets it again.
        ReturnToRecorder = False
    End Sub

    Private Sub AddPause_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew = True Then
            Text = "Add Pause"
        Else
            Text = "Edit Pause"
        End If
        ResetMyCursor()
    End Sub
    Private Sub ResetMyCursor()
        ' Focus returns to the spin box so the user can type a value straight after pressing a
        ' preset.
        nudPause.Focus()
    End Sub

    Private Sub btn6000_Click(sender As Object, e As EventArgs) Handles btn6000.Click
        nudPause.Value = CDec(6)
        ResetMyCursor()
    End Sub

    Private Sub btn3000_Click(sender As Object, e As EventArgs) Handles btn3000.Click
        nudPause.Value = CDec(3)
        ResetMyCursor()
    End Sub

    Private Sub btn700_Click(sender As Object, e As EventArgs) Handles btn700.Click
        nudPause.Value = CDec(0.7)
        ResetMyCursor()
    End Sub

    Private Sub btn400_Click(sender As Object, e As EventArgs) Handles btn400.Click
        nudPause.Value = CDec(0.4)
        ResetMyCursor()
    End Sub

    Private Sub btn200_Click(sender As Object, e As EventArgs) Handles btn200.Click
        nudPause.Value = CDec(0.2)
        ResetMyCursor()
    End Sub

    Private Sub btn100_Click(sender As Object, e As EventArgs) Handles btn100.Click
        nudPause.Value = CDec(0.1)
        ResetMyCursor()
    End Sub

    Private Sub btn50_Click(sender As Object, e As EventArgs) Handles btn50.Click
        ' The presets set seconds, and the digits in each button name are the milliseconds that
        ' are saved, so btn50 gives 0.05 s, stored as 50.
        nudPause.Value = CDec(0.05)
        ResetMyCursor()
    End Sub

    Private Sub AddPause_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
