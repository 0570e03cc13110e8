Public Class AddLoop

    Public AddNew As Boolean

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' An empty count leaves the dialog open. Text that is no number is kept as it is, because
        ' it may be a variable that is resolved when the loop starts.
        If txtLoops.Text.Trim = "" Then Exit Sub

        ' AddNew appends a loop start; the matching loop end is a step of its own. Editing
        ' changes the selected loop start.
        Dim index As Integer
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            index = AddMacro.CurrentCommand.MacroActions.Length - 1
        Else
            index = AddMacro.dgSubComds.SelectedRows(0).Index
        End If
        With AddMacro.CurrentCommand.MacroActions(index)
            .LoopAction.LoopStartStop = True
            .LoopAction.LoopCount = txtLoops.Text.Trim
            .MacroType = Main.MacroType.Loop
        End With
        AddMacro.UpdateMe(AddNew, False)

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddLoop_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Add Loop"
            txtLoops.Text = "2"
        Else
            ' The caller has put the stored count into txtLoops.
            Me.Text = "Edit Loop"
        End If
        txtLoops.Focus()
        txtLoops.SelectAll()
        ' Mono's text box shows its own Cut/Copy/Paste menu, not the placeholder menu, while it
        ' has one.
        txtLoops.ContextMenu = Nothing
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(txtLoops, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleTextBoxCTM(txtLoops, sender.Tag, sender.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
