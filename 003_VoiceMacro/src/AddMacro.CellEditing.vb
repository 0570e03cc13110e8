' Manages in-place edits of the action grid's second column and writes comment text and label
' names back to the current command's actions. When an edit starts, the cut/copy/paste shortcuts
' are cleared and multi-select is turned off. When it ends, the value is checked and the grid is
' restored later through BeginInvoke. UpdateMethod handles an accepted edit by re-enabling row
' selection and the shortcuts. CancelMethod handles a rejected label by reopening the edit.
Partial Public Class AddMacro
    Inherits System.Windows.Forms.Form

    'handle the beginning of an edit in the datagridview action column
    Private Sub dgSubComds_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgSubComds.CellBeginEdit
        ' Clearing these shortcuts lets Ctrl+X/C/V reach the cell's text editor instead of the
        ' menu's action commands; UpdateMethod puts them back once editing ends.
        ctmCutAction.ShortcutKeys = Keys.None
        ctmCopyAction.ShortcutKeys = Keys.None
        ctmPasteAction.ShortcutKeys = Keys.None

        dgSubComds.MultiSelect = False

        IsEditing = True
    End Sub

    'handle the ending of an edit in the datagridview action column
    Private Sub dgSubComds_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgSubComds.CellEndEdit
        Dim DoUpdate As Boolean = False
        Dim DoCancel As Boolean = False
        Try
            ' The grid row index is used directly as the MacroActions index, so rows and actions
            ' must stay in the same order; macro types other than comment and labelset are not
            ' written back.
            Select Case CurrentCommand.MacroActions(e.RowIndex).MacroType
                Case Main.MacroTypes.comment
                    CurrentCommand.MacroActions(e.RowIndex).Comment = dgSubComds.Item(1, e.RowIndex).Value
                Case Main.MacroTypes.labelset
                    ' An emptied cell falls back to the existing label, so the error below fires
                    ' only when the stored label is empty too.
                    If dgSubComds.Item(1, e.RowIndex).Value = "" Then dgSubComds.Item(1, e.RowIndex).Value = CurrentCommand.MacroActions(e.RowIndex).Label
                    If dgSubComds.Item(1, e.RowIndex).Value = "" Then
                        MsgBox("You can not have an empty label!", MsgBoxStyle.OkOnly, "VoiceMacro - Error!") : DoCancel = True 'user tried to name a label empty
                    Else
                        If dgSubComds.Item(1, e.RowIndex).Value <> CurrentCommand.MacroActions(e.RowIndex).Label Then 'We're changing a label name
                            ' The edited row cannot match itself here, because its stored label
                            ' still differs from the new value.
                            For i = 0 To CurrentCommand.MacroActions.Length - 1 'check if label does not exist
                                If CurrentCommand.MacroActions(i).MacroType = Main.MacroTypes.labelset Then
                                    If CurrentCommand.MacroActions(i).Label = dgSubComds.Item(1, e.RowIndex).Value Then
                                        MsgBox("There already exists a label with this name!", MsgBoxStyle.OkOnly, "VoiceMacro - Error!") : DoCancel = True : Exit Select
                                    End If
                                End If
                            Next

                            For iMacro = 0 To CurrentCommand.MacroActions.Length - 1 'replace all gotolabels with the new name
                                If CurrentCommand.MacroActions(iMacro).MacroType = Main.MacroTypes.gotolabel Then
                                    If CurrentCommand.MacroActions(iMacro).GotoLabel = CurrentCommand.MacroActions(e.RowIndex).Label Then CurrentCommand.MacroActions(iMacro).GotoLabel = dgSubComds.Item(1, e.RowIndex).Value
                                End If
                            Next
                        End If
                        CurrentCommand.MacroActions(e.RowIndex).Label = dgSubComds.Item(1, e.RowIndex).Value
                        DoUpdate = True
                    End If
            End Select
            IsEditing = False
            If Not DoCancel Then
                ' Deferring through BeginInvoke lets the selection and edit changes run after the
                ' grid has finished ending the current edit.
                Dim delupdater As New StartUpdateMethod(AddressOf UpdateMethod)
                dgSubComds.BeginInvoke(delupdater, New Object() {DoUpdate, e.RowIndex})
            Else
                Dim delcancel As New StartCancelMethod(AddressOf CancelMethod)
                dgSubComds.BeginInvoke(delcancel, New Object() {e.RowIndex})
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateMethod(DoUpdate As Boolean, rowindex As Integer)
        dgSubComds.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgSubComds.MultiSelect = True
        dgSubComds.ReadOnly = True
        dgSubComds.ClearSelection()
        dgSubComds.Rows(rowindex).Selected = True
        dgSubComds.CurrentCell = dgSubComds.Item(1, rowindex)
        IsEditing = False
        ctmCutAction.ShortcutKeys = Keys.X Or Keys.Control
        ctmCopyAction.ShortcutKeys = Keys.C Or Keys.Control
        ctmPasteAction.ShortcutKeys = Keys.V Or Keys.Control
        ' Only a label rename sets DoUpdate, so edits to comments do not call UpdateMe.
        If DoUpdate Then UpdateMe(False, False)
    End Sub

    Private Sub CancelMethod(rowindex As Integer)
        dgSubComds.CurrentCell = dgSubComds.Item(1, rowindex)
        dgSubComds.Item(1, rowindex).Selected = True
        ' Reopens the edit on the same cell so the user can correct the rejected label; the stored
        ' label was left unchanged.
        dgSubComds.BeginEdit(False)
    End Sub

End Class
