' Lets the user pick an installed speech recognizer and stores it as a change-recognizer action on
' the command being edited in AddMacro. When shown, it lists the installed recognizers by
' description and, in edit mode, selects the one already stored on the action. Saving appends a
' new action or overwrites the one at the grid's first selected row, then refreshes AddMacro and
' closes. AddNew must be set before the form is shown.
Imports VoiceMacro.vmAPI
Public Class AddChangeRecognition

    ''' <summary>
    ''' True appends a new action on save; False edits the action at the first selected row of
    ''' AddMacro.dgSubComds.
    ''' </summary>
    Public AddNew As Boolean

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Save is disabled when no recognizer was found, so nothing is written.
        If Not btnSave.Enabled Then
            Me.Close()
            Exit Sub
        End If

        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' The new upper bound equals the old Length, so 3 actions grow to 4 and the new
                ' one is index 3.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ChangeEngine = cbEngines.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = vmAPI.Main.vmMacroType.ChangeRecondinzer
            AddMacro.UpdateMe(True, False)
        Else
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ChangeEngine = cbEngines.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = vmAPI.Main.vmMacroType.ChangeRecondinzer
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddWaitForWindow_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        cbEngines.Enabled = True
        btnSave.Enabled = True

        Try
            cbEngines.Items.Clear()
            Dim engines As Object = System.Speech.Recognition.SpeechRecognitionEngine.InstalledRecognizers()
            For Each Engine As Object In engines
                cbEngines.Items.Add(Engine.Description)
            Next

            ' With no engines installed this throws, which also lands in the Catch below.
            cbEngines.SelectedIndex = 0

        Catch ex As Exception

            cbEngines.Enabled = False
            btnSave.Enabled = False
            cbEngines.Items.Add("No speech recognition engine found!")

        End Try

        If AddNew Then
            Text = "Add change Recognizer Engine action"
        Else
            Text = "Edit change Recognizer Engine action"
            If cbEngines.Items.Count > 0 Then
                For i As Integer = 0 To cbEngines.Items.Count - 1
                    ' Matches by description text; if nothing matches, the first engine stays
                    ' selected.
                    If cbEngines.Items(i) = VoiceMacro.AddMacro.CurrentCommand.MacroActions(VoiceMacro.AddMacro.dgSubComds.SelectedRows(0).Index).ChangeEngine Then
                        cbEngines.SelectedIndex = i
                        Exit For
                    End If
                Next i
            End If

        End If
    End Sub


End Class
