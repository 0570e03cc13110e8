''' <summary>
''' Edits one show-dialog macro action while mirroring it on the TestDialog form, which serves as a
''' live preview. On Shown the preview is disposed and recreated, filled from ShowDialogAction when
''' editing, placed, and then opened modeless and owned by this form. Edits in txtText and the
''' position controls update the preview immediately. OK copies the preview texts and the position,
''' modal and timeout settings into ShowDialogAction, then appends it to AddMacro's current command
''' or overwrites the selected row's action, and refreshes AddMacro. Callers set AddNew, and
''' ShowDialogAction when editing, before showing.
''' </summary>
Public Class AddDialog
  ''' <summary>
  ''' True appends a new action on OK; False overwrites the action at the row selected in
  ''' AddMacro.dgSubComds.
  ''' </summary>
  Public AddNew As Boolean

  ''' <summary>
  ''' Working copy of the action: read on Shown to fill the controls when editing, written on OK.
  ''' </summary>
  Public ShowDialogAction As Main.ShowDialogAction

  Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
    ' Texts come from the preview rather than txtText, because txtText_TextChanged writes each
    ' edit into the preview.
    ShowDialogAction.Title = My.Forms.TestDialog.Text
    ShowDialogAction.Text = My.Forms.TestDialog.lblText.Text
    ShowDialogAction.Button1 = My.Forms.TestDialog.btnButton1.Text
    ShowDialogAction.Button2 = My.Forms.TestDialog.btnButton2.Text
    ShowDialogAction.Button3 = My.Forms.TestDialog.btnButton3.Text
    ' If no radio button is checked, StartPosition keeps its earlier value.
    If rbStartPos0.Checked Then
      ShowDialogAction.StartPosition = 0
    ElseIf rbStartPos1.Checked Then
      ShowDialogAction.StartPosition = 1
    ElseIf rbStartPos2.Checked Then
      ShowDialogAction.StartPosition = 2
    End If
    ShowDialogAction.ManualPosition.X = nudX.Value
    ShowDialogAction.ManualPosition.Y = nudY.Value
    ShowDialogAction.WaitForClose = cbModal.Checked
    ShowDialogAction.UseTimeOut = cbTimeout.Checked
    ' nudTimeout shows seconds but Timeout holds milliseconds, e.g. 5 becomes 5000.
    ShowDialogAction.Timeout = nudTimeout.Value * 1000

    If AddNew = True Then
      ' A Nothing array gets one slot; otherwise ReDim Preserve to Length grows it by one (3 to
      ' 4), so Length - 1 is always the new slot.
      If My.Forms.AddMacro.CurrentCommand.MacroActions Is Nothing Then
        ReDim My.Forms.AddMacro.CurrentCommand.MacroActions(0)
      Else
        ReDim Preserve My.Forms.AddMacro.CurrentCommand.MacroActions(My.Forms.AddMacro.CurrentCommand.MacroActions.Length)
      End If
      My.Forms.AddMacro.CurrentCommand.MacroActions(My.Forms.AddMacro.CurrentCommand.MacroActions.Length - 1).ShowDialog = ShowDialogAction
      My.Forms.AddMacro.CurrentCommand.MacroActions(My.Forms.AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroTypes.OpenDialog
      My.Forms.AddMacro.UpdateMe(True, False)
    Else
      ' Editing needs a selected row; its index is the action's position in MacroActions.
      My.Forms.AddMacro.CurrentCommand.MacroActions(My.Forms.AddMacro.dgSubComds.SelectedRows(0).Index).ShowDialog = ShowDialogAction
      My.Forms.AddMacro.CurrentCommand.MacroActions(My.Forms.AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroTypes.OpenDialog
      My.Forms.AddMacro.UpdateMe(False, False)
    End If

    My.Forms.TestDialog.IsClosing = True
    My.Forms.TestDialog.Close()

    Close()
  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    ' Cancel leaves ShowDialogAction and MacroActions untouched and only closes the preview.
    My.Forms.TestDialog.IsClosing = True
    My.Forms.TestDialog.Close()
    Me.Close()
  End Sub

  Private Sub AddDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' After Dispose, the next My.Forms.TestDialog access creates a fresh instance, so nothing from
    ' an earlier edit carries over.
    My.Forms.TestDialog.Dispose()
    Dialog.HoldLayout(My.Forms.TestDialog)
    If AddNew = True Then
      Me.Text = "Add show dialog"
      If rbStartPos2.Checked = True Then
        ' nothing to do
      Else
        ' Without a manual position the preview sits directly above this dialog with left edges
        ' aligned.
        My.Forms.TestDialog.Left = Me.Left
        My.Forms.TestDialog.Top = Me.Top - My.Forms.TestDialog.Height
      End If
      txtLabel.Text = "Text"
      txtText.Text = "DialogText"
    Else
      Me.Text = "Edit show dialog"
      My.Forms.TestDialog.btnButton1.Text = ShowDialogAction.Button1
      My.Forms.TestDialog.btnButton2.Text = ShowDialogAction.Button2
      My.Forms.TestDialog.btnButton3.Text = ShowDialogAction.Button3
      cbModal.Checked = ShowDialogAction.WaitForClose
      cbTimeout.Checked = ShowDialogAction.UseTimeOut
      ' Out-of-range values reset to 5 seconds, since assigning a NumericUpDown a value outside
      ' Minimum..Maximum throws.
      If ShowDialogAction.Timeout / 1000 < nudTimeout.Minimum Or ShowDialogAction.Timeout / 1000 > nudTimeout.Maximum Then ShowDialogAction.Timeout = 5 * 1000
      nudTimeout.Value = ShowDialogAction.Timeout / 1000
      txtLabel.Text = "Text"
      txtText.Text = ShowDialogAction.Text
      My.Forms.TestDialog.Text = ShowDialogAction.Title
      My.Forms.TestDialog.lblText.Text = ShowDialogAction.Text
      ' Setting these also moves the preview through the ValueChanged handlers below.
      nudX.Value = ShowDialogAction.ManualPosition.X
      nudY.Value = ShowDialogAction.ManualPosition.Y
      Select Case ShowDialogAction.StartPosition
        Case 0 ' Center Screen
          rbStartPos0.Checked = True
        Case 1 ' Windows Default Location
          rbStartPos1.Checked = True
        Case 2 ' Manual Location
          rbStartPos2.Checked = True
          My.Forms.TestDialog.Left = ShowDialogAction.ManualPosition.X
          My.Forms.TestDialog.Top = ShowDialogAction.ManualPosition.Y
      End Select
    End If
    ' Runs for both modes, so in edit mode with position 0 or 1 this is what places the preview;
    ' manual keeps the coordinates set above.
    If rbStartPos2.Checked = True Then
      ' nothing to do
    Else
      My.Forms.TestDialog.Left = Me.Left
      My.Forms.TestDialog.Top = Me.Top - My.Forms.TestDialog.Height
    End If

    ' Width is kept at the button row's width plus 25 pixels; height 0 leaves height
    ' unconstrained.
    My.Forms.TestDialog.MinimumSize = New Size(My.Forms.TestDialog.TableLayoutPanel1.Width + 25, 0)

    ' Shown modeless and owned by this dialog, so both stay usable while editing. Posted, so it
    ' opens inside this dialog's modal loop: shown before the loop starts, Mono disables it with
    ' the other windows and it takes no mouse input.
    BeginInvoke(New Action(Of IWin32Window)(AddressOf My.Forms.TestDialog.Show), Me)
    ' Posted after Show, so focus is set once the preview has opened.
    BeginInvoke(New Func(Of Boolean)(AddressOf txtText.Focus))

    txtText.ContextMenu = Nothing
    ' Add the standard placeholders
    ctmPlaceHolders.Items.Clear()
    FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
  End Sub

  Private Sub txtValue_MouseDown(sender As Object, e As MouseEventArgs) Handles txtText.MouseDown
    txtText.Focus()
  End Sub

  Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
    ' Top-level items and submenu items both insert their Tag and Text into txtText through
    ' HandleTextBoxCTM.
    HandleTextBoxCTM(txtText, e.ClickedItem.Tag, e.ClickedItem.Text)
  End Sub

  Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
    HandleTextBoxCTM(txtText, sender.Tag, sender.Text)
  End Sub

  Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
    ' Rebuilt on every opening so the placeholder list is current.
    ctmPlaceHolders.Items.Clear()
    FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
  End Sub

#Region "Text control"
  Private Sub txtText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtText.KeyDown
    ' Ctrl+A selects all; SuppressKeyPress keeps the key from reaching the control.
    If e.Control = True And e.KeyCode = Keys.A Then
      txtText.SelectAll()
      e.SuppressKeyPress = True
      e.Handled = True
    End If
  End Sub

  Private Sub txtText_TextChanged(sender As Object, e As EventArgs) Handles txtText.TextChanged
    ' txtLabel chooses which preview part receives the text, e.g. "Text" writes lblText; button
    ' cases also recompute the minimum width because button text changes the row width.
    Select Case txtLabel.Text
      Case "Title"
        My.Forms.TestDialog.Text = txtText.Text
      Case "Text"
        My.Forms.TestDialog.lblText.Text = txtText.Text
      Case "Button1"
        My.Forms.TestDialog.btnButton1.Text = txtText.Text
        My.Forms.TestDialog.MinimumSize = New Size(My.Forms.TestDialog.TableLayoutPanel1.Width + 25, 0)
      Case "Button2"
        My.Forms.TestDialog.btnButton2.Text = txtText.Text
        My.Forms.TestDialog.MinimumSize = New Size(My.Forms.TestDialog.TableLayoutPanel1.Width + 25, 0)
      Case "Button3"
        My.Forms.TestDialog.btnButton3.Text = txtText.Text
        My.Forms.TestDialog.MinimumSize = New Size(My.Forms.TestDialog.TableLayoutPanel1.Width + 25, 0)
    End Select
    Me.Focus()
  End Sub

  ''' <summary>
  ''' Handles rbStartPos2 only: choosing manual moves the preview to the nudX/nudY coordinates.
  ''' </summary>
  Private Sub rbStartPos0_CheckedChanged(sender As Object, e As EventArgs) Handles rbStartPos2.CheckedChanged
    If rbStartPos2.Checked = True Then
      Dim Pos As New Point(nudX.Value, nudY.Value)
      My.Forms.TestDialog.Left = Pos.X
      My.Forms.TestDialog.Top = Pos.Y
    End If
  End Sub

  Private Sub nudX_ValueChanged(sender As Object, e As EventArgs) Handles nudX.ValueChanged
    ' Moves the preview on every change, whichever position option is checked.
    My.Forms.TestDialog.Left = nudX.Value
  End Sub

  Private Sub nudY_ValueChanged(sender As Object, e As EventArgs) Handles nudY.ValueChanged
    My.Forms.TestDialog.Top = nudY.Value
  End Sub
#End Region

End Class
