' Creates or edits one Open file action of the command being built in AddMacro. On Shown, the
' fields are loaded from OpenFileAction. For a new action this is a fresh object; otherwise it is
' whatever the field holds when the form opens. OK writes the fields back into that same object,
' stores it in a slot of AddMacro.CurrentCommand.MacroActions and calls AddMacro.UpdateMe. The
' placeholder menu is rebuilt each time it opens and always inserts into the arguments box.
Imports System.ComponentModel

Public Class AddOpenFile
    Public AddNew As Boolean
    Public OpenFileAction As Main.OpenFileAction

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Without a file name the dialog stays open and nothing is saved.
        If txtFileName.Text.Trim = "" Then Exit Sub
        OpenFileAction.FileName = txtFileName.Text.Trim
        OpenFileAction.Arguments = txtArguments.Text
        OpenFileAction.WorkingDirectory = txtWorkingDirectory.Text.Trim
        ' The list is in ProcessWindowStyle order: Normal 0, Hidden 1, Minimized 2, Maximized 3.
        OpenFileAction.WindowStyle = cbWindowStyle.SelectedIndex
        OpenFileAction.WaitForExit = cbWaitForExit.Checked

        Dim index As Integer
        ' A new action grows the array by one slot. ReDim of 0 gives one element, and ReDim
        ' Preserve to Length gives Length plus one. With 3 actions the array becomes 4 long and
        ' index is 3.
        If AddNew = True Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            index = AddMacro.CurrentCommand.MacroActions.Length - 1
        Else
            ' When editing, the grid's selected row number is used as the array index, so the grid
            ' rows must follow MacroActions order and a row must be selected.
            index = AddMacro.dgSubComds.SelectedRows(0).Index
        End If
        ' Only OpenFileAction and MacroType are written; any other fields of an edited slot keep
        ' their values.
        AddMacro.CurrentCommand.MacroActions(index).OpenFileAction = OpenFileAction
        AddMacro.CurrentCommand.MacroActions(index).MacroType = Main.MacroType.OpenFile
        AddMacro.UpdateMe(AddNew, False)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddOpenFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If AddNew = True Then
            Me.Text = "Add Execute / open file action"
            OpenFileAction = New Main.OpenFileAction
        Else
            Me.Text = "Edit Execute / open file action"
        End If
        txtFileName.Text = OpenFileAction.FileName
        txtArguments.Text = OpenFileAction.Arguments
        txtWorkingDirectory.Text = OpenFileAction.WorkingDirectory
        ' A stored style outside the list, such as a negative value, falls back to index 0
        ' (Normal).
        If OpenFileAction.WindowStyle >= 0 And OpenFileAction.WindowStyle < cbWindowStyle.Items.Count Then cbWindowStyle.SelectedIndex = OpenFileAction.WindowStyle Else cbWindowStyle.SelectedIndex = 0
        cbWaitForExit.Checked = OpenFileAction.WaitForExit
        txtFileName.Focus()
        ' Mono's text box shows its own Cut/Copy/Paste menu, not the placeholder menu, while it
        ' has one.
        txtArguments.ContextMenu = Nothing
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        ' Seeding the dialog with the current text preselects that file name.
        OpenFileDialog1.FileName = txtFileName.Text
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then txtFileName.Text = OpenFileDialog1.FileName
    End Sub

    ' Only the arguments are resolved when the action runs, so only they get the placeholder menu.
    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(txtArguments, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    ''' <summary>
    ''' Attached by FillToolStrip to the submenu items; Tag and Text are read late-bound from
    ''' sender.
    ''' </summary>
    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleTextBoxCTM(txtArguments, sender.Tag, sender.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Clearing first keeps repeated openings from piling up duplicate entries.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
