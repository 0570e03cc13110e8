''' <summary>
''' A dialog that creates or edits one resize/move-window action in the command held by AddMacro.
''' The caller sets AddNew before showing it. Save then either appends a new action to
''' CurrentCommand.MacroActions or overwrites the action at the row selected in AddMacro.dgSubComds,
''' and calls AddMacro.UpdateMe to refresh the parent. On show, the target combo lists "[Active
''' window]" and the titles of visible windows. A placeholder menu inserts text into whichever field
''' has focus. Test runs the action at once through Modules.ResizeMoveWindow, with a cancellable
''' countdown when the target is the active window.
''' </summary>
Public Class AddResizeMoveWindow
    ''' <summary>
    ''' Save, the window title and the target list all read this flag. When it is False they index
    ''' MacroActions by the first selected row of AddMacro.dgSubComds, so a row must be selected.
    ''' </summary>
    Public AddNew As Boolean

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ' The list is empty, so this creates a one-element array whose only slot is index
                ' 0.
                AddMacro.CurrentCommand.MacroActions = New Main.MacroAction(0) {}
            Else
                ' The new upper bound equals the old length, so the array grows by one. For
                ' example, length 3 becomes 4, and index 3 is the slot filled below.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ResizeMoveWindow.WindowTitle = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ResizeMoveWindow.Resize = cbResize.Checked
            ' Sizes and positions are stored as raw text, so values that are not numbers can be
            ' saved. Only Test insists on numbers.
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ResizeMoveWindow.ResizeWidth = txtWidth.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ResizeMoveWindow.ResizeHeight = txtHeight.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ResizeMoveWindow.Move = cbMove.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ResizeMoveWindow.MoveX = txtX.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ResizeMoveWindow.MoveY = txtY.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = VoiceMacro.Main.MacroTypes.ResizeMoveWindow
            ' The first argument is True here and False in the edit branch, the same as AddNew.
            AddMacro.UpdateMe(True, False)
        Else
            ' The grid row index is used directly as the MacroActions index.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.WindowTitle = cbTarget.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.Resize = cbResize.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.ResizeWidth = txtWidth.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.ResizeHeight = txtHeight.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.Move = cbMove.Checked
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.MoveX = txtX.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.MoveY = txtY.Text
            ' MacroType is set on edit too, so the slot becomes a resize/move action whatever type
            ' it had before.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = VoiceMacro.Main.MacroTypes.ResizeMoveWindow
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddResizeMoveWindow_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        SetWindowTitle()
        txtWidth.ContextMenu = Nothing
        txtHeight.ContextMenu = Nothing
        txtX.ContextMenu = Nothing
        txtY.ContextMenu = Nothing
        ' The placeholder menu is emptied before being refilled, so entries are not duplicated.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
        ' Passing Me as the sender fills the target list without keeping typed text, then selects
        ' the stored title or the first entry.
        cbTarget_DropDown(Me, Nothing)
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        ' "Stop!" means the countdown is running. Resetting the caption is what ends the loop
        ' below.
        If btnTest.Text = "Stop!" Then
            btnTest.Text = "Test"
        Else
            If cbTarget.Text = "" Then Exit Sub
            ' There is nothing to test if neither resize nor move is enabled.
            If Not cbResize.Checked And Not cbMove.Checked Then Exit Sub
            If cbResize.Checked And (Not IsNumeric(txtWidth.Text) Or Not IsNumeric(txtHeight.Text)) Then
                MsgBox("Can't test with variables or non-numeric values!", vbInformation, "VoiceMacro error")
                Exit Sub
            End If
            If cbMove.Checked And (Not IsNumeric(txtX.Text) Or Not IsNumeric(txtY.Text)) Then
                MsgBox("Can't test with variables or non-numeric values!", vbInformation, "VoiceMacro error")
                Exit Sub
            End If
            If cbTarget.Text = "*" Or cbTarget.Text = "[Active window]" Then
                ' Countdown gives time to switch to the target window: 60 passes with a 50 ms
                ' sleep each, so at least 3 seconds. The title shows i/20 to one decimal, e.g. i =
                ' 30 shows "1.5".
                Dim i As Integer = 60
                btnTest.Text = "Stop!"
                ' DoEvents lets a click on Stop, or a switch to another window, be processed while
                ' the loop sleeps.
                While (i > 0 And btnTest.Text = "Stop!")
                    i -= 1
                    Me.Text = "Resize/Moving in " & Format(Math.Round(i / 20, 1), "0.0") & " seconds..."
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                End While
                ' The test is abandoned if it was stopped, or if this dialog is still in the
                ' foreground, so the dialog does not resize itself.
                If btnTest.Text = "Test" Or NativeMethods.GetForegroundWindow() = Me.Handle Then
                    btnTest.Text = "Test"
                    SetWindowTitle()
                    Exit Sub
                End If
            End If
            Dim x As String = txtWidth.Text
            Dim y As String = txtHeight.Text
            Dim X2 As String = txtX.Text
            Dim Y2 As String = txtY.Text
            ' Blank or unused fields become "0" so CInt gets a number.
            If x = "" Or Not cbResize.Checked Then x = "0"
            If y = "" Or Not cbResize.Checked Then y = "0"
            If X2 = "" Or Not cbMove.Checked Then X2 = "0"
            If Y2 = "" Or Not cbMove.Checked Then Y2 = "0"
            Modules.ResizeMoveWindow(cbTarget.Text, cbResize.Checked, CInt(x), CInt(y), cbMove.Checked, CInt(X2), CInt(Y2), "")
            ' The caption only needs restoring if the countdown branch changed it.
            If btnTest.Text = "Stop!" Then
                btnTest.Text = "Test"
                SetWindowTitle()
            End If
        End If
    End Sub

    Private Sub SetWindowTitle()
        If AddNew Then
            Me.Text = "Add Resize/Move window action"
        Else
            Me.Text = "Edit Resize/Move window action"
        End If
    End Sub

    Private Sub cbTarget_DropDown(sender As Object, e As EventArgs) Handles cbTarget.DropDown
        ' The typed text is kept because clearing the items and Text wipes it.
        Dim typed As String = cbTarget.Text
        cbTarget.Items.Clear()
        cbTarget.Text = ""
        Dim s As String = ""
        If Not AddNew Then
            ' In edit mode the stored title is added first and filtered out of the window list, so
            ' it appears only once.
            s = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.WindowTitle
            cbTarget.Items.Add(s)
        End If
        ' "[Active window]" is added unless it is already the stored title. For a new action it is
        ' item 0.
        If s <> "[Active window]" Then cbTarget.Items.Add("[Active window]")
        For Each w As Modules.OpenWins In Modules.getAllVisibleWindows(True, False)
            If w.Title <> s Then
                cbTarget.Items.Add(w.Title)
            End If
        Next
        ' Typed text is restored only when the user opened the list. A call from Shown instead
        ' selects the stored title, or item 0.
        If sender Is cbTarget AndAlso typed <> "" Then
            cbTarget.Text = typed
        ElseIf Not AddNew And s <> "" Then
            cbTarget.SelectedText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.WindowTitle
        Else
            cbTarget.SelectedIndex = 0
        End If
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        ' Placeholders go into the focused field. If none of the five fields has focus, the click
        ' does nothing.
        If cbTarget.Focused Then
            HandleComboBoxCTM(cbTarget, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtWidth.Focused Then
            HandleTextBoxCTM(txtWidth, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtHeight.Focused Then
            HandleTextBoxCTM(txtHeight, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtX.Focused Then
            HandleTextBoxCTM(txtX, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtY.Focused Then
            HandleTextBoxCTM(txtY, e.ClickedItem.Tag, e.ClickedItem.Text)
        End If
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        If cbTarget.Focused Then
            ' The sender is used late-bound. Any submenu item passed to FillToolStrip supplies Tag
            ' and Text.
            HandleComboBoxCTM(cbTarget, sender.Tag, sender.Text)
        ElseIf txtWidth.Focused Then
            HandleTextBoxCTM(txtWidth, sender.Tag, sender.Text)
        ElseIf txtHeight.Focused Then
            HandleTextBoxCTM(txtHeight, sender.Tag, sender.Text)
        ElseIf txtX.Focused Then
            HandleTextBoxCTM(txtX, sender.Tag, sender.Text)
        ElseIf txtY.Focused Then
            HandleTextBoxCTM(txtY, sender.Tag, sender.Text)
        End If
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Focusing the control that opened the menu makes the Focused checks in the click handlers
        ' find it.
        ctmPlaceHolders.SourceControl.Focus()
        ctmPlaceHolders.Items.Clear()
        ' The menu is rebuilt each time it opens, so its entries are refreshed on every use.
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
