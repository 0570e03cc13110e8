' Adds or edits a goto step in the macro being edited in AddMacro. In add mode the target list is
' filled from the label steps of AddMacro.CurrentCommand.MacroActions. Saving either appends a new
' action or overwrites the one selected in AddMacro's grid, then refreshes AddMacro. AddNew must
' be set before the dialog is shown.
Option Explicit On
Option Infer Off
Option Strict On

Imports VoiceMacro.Main

Public Class AddGoto

    ''' <summary>
    ''' True means a new step is being added. False means an existing step is being edited. 
    ''' </summary>
    ''' <remarks></remarks>
    Public AddNew As Boolean

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        If AddNew = True Then
            ' Grows the action array by one: with no actions it creates a single slot, and with 3
            ' actions ReDim to upper bound 3 gives 4 slots, so the new goto lands at index 3.
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If

            With AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1)
                .GotoLabel = cbTarget.Text
                .MacroType = MacroAction.ActionType.GotoLabel
            End With

            AddMacro.UpdateMe(True, False)
        Else
            ' Overwrites the action at the first selected grid row's index, which relies on grid
            ' rows matching array positions.
            With AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index)
                .GotoLabel = cbTarget.Text
                .MacroType = MacroAction.ActionType.GotoLabel
            End With
            AddMacro.UpdateMe(False, False)
        End If

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddGoto_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If AddNew = True Then
            Me.Text = "Add goto statement"
            ' Index 0 is only selected when updateLabels found at least one label.
            If updateLabels() Then
                cbTarget.SelectedIndex = 0
            End If
        Else
            Me.Text = "Edit goto statement"
        End If
    End Sub

    Public Function updateLabels() As Boolean

        Dim succeeded As Boolean

        If AddMacro.CurrentCommand.MacroActions IsNot Nothing Then

            cbTarget.Items.Clear()
            cbTarget.Text = ""

            With AddMacro
                For Each i As MacroAction In .CurrentCommand.MacroActions
                    If i.MacroType = MacroAction.ActionType.AddLabel Then
                        ' Label steps whose Label is Nothing are left out of the target list.
                        If i.Label IsNot Nothing Then cbTarget.Items.Add(i.Label)
                    End If
                Next
            End With

            If cbTarget.Items.Count <> 0 Then
                succeeded = True
            End If

        End If

        ' Warns the user both when there are no actions and when no label steps exist.
        If Not succeeded Then
            MsgBox("Please add some labels first!", MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
        End If

        Return succeeded

    End Function


End Class
