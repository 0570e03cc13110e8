' Edits the macro action selected in the dgSubComds grid by looking up its entry in
' CurrentCommand.MacroActions, branching on its MacroType, loading the stored values into the
' matching dialog form and showing that form modally. For the keyboard, start/stop and
' minimise/maximise types, this handler copies the dialog's result back into the action and
' refreshes with UpdateMe(False, False) when the dialog returns OK. The other dialog types only
' get AddNew = False and their data before being shown, and nothing is written back here after
' they close. Comment and Label rows are not edited in a dialog but inline in grid column 1.
' IsEditing and AcceptButton are changed on entry and restored at the end, except on the
' inline-edit paths, which return early.
Imports System.ComponentModel
Imports System.Threading

Partial Public Class AddMacro
    Inherits Form


    ''' <summary>
    ''' Runs for both the Edit button and a double-click on any grid cell, so either gesture edits
    ''' the row that is currently selected; only the first selected row is used even if several are
    ''' selected.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click, dgSubComds.CellDoubleClick
        ' Does nothing when no row is selected or while btnStartRecord shows "STOP"; Or evaluates
        ' both tests, which is harmless here because neither has side effects.
        If dgSubComds.SelectedRows.Count = 0 Or btnStartRecord.Text = "STOP" Then Exit Sub
        ' IsEditing stays True while the dialog or inline edit is open and is reset at the end of
        ' the method; the Comment and Label branches exit early and leave it True.
        IsEditing = True
        ' Clearing AcceptButton stops Enter from clicking btnSave while the edit is in progress;
        ' it is set back to btnSave after the Select Case.
        AcceptButton = Nothing

        ' A stored MacroType above 1000 is reduced by 1000 before dispatch, so a value of 1001 is
        ' handled as 1. The change is written into the action itself and remains even if the
        ' dialog is later cancelled.
        If CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType > 1000 Then
            CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType -= 1000
        End If

        ' Each Case loads the dialog for one action type; a type with no matching Case falls
        ' through and only the IsEditing and AcceptButton reset runs.
        Select Case CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType

            Case Main.MacroType.Keyboard '-----------------------------------------------

                With CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index)
                    ' The key code indexes Main.KEYCODES_TEXT to get the caption for the key
                    ' button, while currentkey below holds the raw code.
                    AddKeyboard.btnKeypress.Text = Main.KEYCODES_TEXT(.Keyboard.Key)
                    AddKeyboard.cbLAlt.Checked = .Keyboard.Alt
                    AddKeyboard.cbRAlt.Checked = .Keyboard.ALTGR
                    AddKeyboard.cbLCTRL.Checked = .Keyboard.lCTRL
                    AddKeyboard.cbRCTRL.Checked = .Keyboard.rCTRL
                    AddKeyboard.cbLShift.Checked = .Keyboard.lShift
                    AddKeyboard.cbRShift.Checked = .Keyboard.rShift
                    AddKeyboard.cbLWin.Checked = .Keyboard.LWin
                    AddKeyboard.cbRWin.Checked = .Keyboard.RWin
                    AddKeyboard.currentkey = .Keyboard.Key
                    ' ClickDuration is stored in milliseconds and shown in seconds, so 250 appears
                    ' as 0.25; a NumericUpDown throws if the value falls outside its
                    ' Minimum..Maximum range.
                    AddKeyboard.nudClicksDelay.Value = .Keyboard.ClickDuration / 1000
                    ' ClickDownUp 1 selects key down and 2 selects key up; any other value,
                    ' including 0, selects a full click.
                    If .Keyboard.ClickDownUp = 1 Then
                        AddKeyboard.rbKeyDown.Checked = True
                    ElseIf .Keyboard.ClickDownUp = 2 Then
                        AddKeyboard.rbKeyUp.Checked = True
                    Else : AddKeyboard.rbClick.Checked = True
                    End If

                    ' AddKey = False puts the keyboard dialog in edit mode rather than add mode.
                    AddKeyboard.AddKey = False
                    Dim x As DialogResult = AddKeyboard.ShowDialog(Me)
                    ' Re-reads the form's DialogResult property, which holds the same value that
                    ' ShowDialog just returned.
                    x = AddKeyboard.DialogResult
                    If x = DialogResult.OK Then
                        ' On OK, the whole Keyboard value is replaced with the dialog's KeyBoard,
                        ' and the type is set to 1, which clears any 1000 offset.
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).Keyboard = AddKeyboard.KeyBoard
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = 1
                        UpdateMe(False, False)
                    End If
                End With

            Case Main.MacroType.Mouse '------------------------------------------------
                AddMouse.AddNew = False
                ' The Mouse object is handed to the dialog, and UpdateMe must run before
                ' ShowDialog so that its controls show this action rather than the previous one.
                AddMouse.MouseAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).Mouse
                AddMouse.UpdateMe()
                AddMouse.ShowDialog(Me)
            Case Main.MacroType.Pause '-------------------------------------------------
                AddPause.AddNew = False
                ' The pause is stored in milliseconds and shown in seconds, so 1500 appears as
                ' 1.5.
                AddPause.nudPause.Value = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).Pause / 1000
                AddPause.ShowDialog(Me)
            Case Main.MacroType.FindWindowAndActivate '---------------------------------
                AddFindWindowAndActivate.AddNew = False
                ' The stored window name goes into the combo box text, so it is shown even when it
                ' is not one of the list items.
                AddFindWindowAndActivate.cbTarget.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).FindWindowAndActivate
                AddFindWindowAndActivate.ShowDialog(Me)
            Case Main.MacroType.StartStopListen '--------------------------------------
                ' AddStartStop is one form shared by every start/stop type, so its caption and
                ' prompt are rewritten each time. SetRadioButtons loads the stored choice, and on
                ' OK the selected choice is read back from the form's Tag.
                With AddStartStop
                    .Text = "Edit Start/stop listen action"
                    .lblPrompt.Text = "Select start, stop or toggle listen"
                    .SetRadioButtons(CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopListen)
                    Dim x As DialogResult = .ShowDialog(Me)
                    If x = DialogResult.OK Then
                        ' Tag is typed Object and is converted implicitly to the field's type on
                        ' assignment.
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopListen = .Tag
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.StartStopListen
                        UpdateMe(False, False)
                    End If
                End With
            Case Main.MacroType.StartStopExecute '-------------------------------------
                With AddStartStop
                    ' Same shared-form pattern as above, applied to the StartStopExecute field.
                    .Text = "Edit start/stop execute macros"
                    .lblPrompt.Text = "Select start, stop or toggle execute macros"
                    .SetRadioButtons(CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopExecute)
                    Dim x As DialogResult = .ShowDialog(Me)
                    If x = DialogResult.OK Then
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopExecute = .Tag
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.StartStopExecute
                        UpdateMe(False, False)
                    End If
                End With
            Case Main.MacroType.StartStopAutoProfile '---------------------------------
                With AddStartStop
                    ' Same shared-form pattern as above, applied to the StartStopAutoProfile
                    ' field.
                    .Text = "Edit start/stop auto profile switch"
                    .lblPrompt.Text = "Select start, stop or toggle auto profile switch"
                    .SetRadioButtons(CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopAutoProfile)
                    Dim x As DialogResult = .ShowDialog(Me)
                    If x = DialogResult.OK Then
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopAutoProfile = .Tag
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.StartStopAutoProfile
                        UpdateMe(False, False)
                    End If
                End With
            Case Main.MacroType.StartStopShortCuts
                With AddStartStop
                    ' Same shared-form pattern as above, but the wording says enable/disable
                    ' instead of start/stop.
                    .Text = "Edit enable/disable shortcuts"
                    .lblPrompt.Text = "Select enable, disable or toggle shortcuts"
                    .SetRadioButtons(CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopShortCuts)
                    Dim x As DialogResult = .ShowDialog(Me)
                    If x = DialogResult.OK Then
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopShortCuts = .Tag
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.StartStopShortCuts
                        UpdateMe(False, False)
                    End If
                End With
            Case Main.MacroType.MiniMaxiRestoreToggleVM '---------------------------------
                ' Same pattern as the start/stop cases, using its own form, with the choice
                ' returned through AddMiniMaxiMain.Tag.
                AddMiniMaxiMain.AddNew = False
                AddMiniMaxiMain.SetRadioButtons(CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MinRestToggleVM)
                Dim x As DialogResult = AddMiniMaxiMain.ShowDialog(Me)
                If x = DialogResult.OK Then
                    CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MinRestToggleVM = AddMiniMaxiMain.Tag
                    CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.MiniMaxiRestoreToggleVM
                    UpdateMe(False, False)
                End If
            Case Main.MacroType.CloseWindow '-----------------------------------------
                ' No action values are loaded here before the close-window dialog is shown.
                AddCloseWindow.AddNew = False
                AddCloseWindow.ShowDialog(Me)
            Case Main.MacroType.WaitForWindow '---------------------------------------
                AddWaitForWindow.AddNew = False
                ' Loads the window name, the abort-on-timeout flag and the timeout; the timeout is
                ' stored in milliseconds and shown in seconds.
                AddWaitForWindow.cbTarget.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).WaitForWindow.WindowName
                AddWaitForWindow.cbTimeout.Checked = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).WaitForWindow.AbortTimeOut
                AddWaitForWindow.nudTimeout.Value = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).WaitForWindow.Timeout / 1000
                AddWaitForWindow.ShowDialog(Me)
            Case Main.MacroType.StartStopScheduler '----------------------------------
                With AddStartStop
                    ' Same shared-form pattern as above, applied to the StartStopScheduler field.
                    .Text = "Edit Start/stop scheduler action"
                    .lblPrompt.Text = "Select start, stop or toggle scheduler"
                    .SetRadioButtons(CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopScheduler)
                    Dim x As DialogResult = .ShowDialog(Me)
                    If x = DialogResult.OK Then
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopScheduler = .Tag
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.StartStopScheduler
                        UpdateMe(False, False)
                    End If
                End With
            Case Main.MacroType.StartStopIgnoreCommands '-------------------------------
                With AddStartStop
                    ' Same shared-form pattern as above, applied to the StartStopIgnoreCommands
                    ' field.
                    .Text = "Edit Start/stop ignore commands action"
                    .lblPrompt.Text = "Select start, stop or toggle ignore commands"
                    .SetRadioButtons(CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopIgnoreCommands)
                    Dim x As DialogResult = .ShowDialog(Me)
                    If x = DialogResult.OK Then
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopIgnoreCommands = .Tag
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.StartStopIgnoreCommands
                        UpdateMe(False, False)
                    End If
                End With
            Case Main.MacroType.KillProcess '-----------------------------------------
                ' No action values are loaded here; only edit mode is set before the dialog opens.
                AddKillProcess.AddNew = False
                AddKillProcess.ShowDialog(Me)

            Case Main.MacroType.StartStopControllers
                With AddStartStop
                    ' Same shared-form pattern as above, with enable/disable wording for the
                    ' StartStopControllers field.
                    .Text = "Edit enable/disable controllers"
                    .lblPrompt.Text = "Select enable, disable or toggle controllers"
                    .SetRadioButtons(CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopControllers)
                    Dim x As DialogResult = .ShowDialog(Me)
                    If x = DialogResult.OK Then
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).StartStopControllers = .Tag
                        CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.StartStopControllers
                        UpdateMe(False, False)
                    End If
                End With

            Case Main.MacroType.ChangeRecognitionEngine '-----------------------------------------
                ' Like the kill-process case, the change-recognition, switch-profile and run-macro
                ' dialogs get only AddNew = False from this handler.
                AddChangeRecognition.AddNew = False
                AddChangeRecognition.ShowDialog(Me)
            Case Main.MacroType.SwitchProfile '----------------------------------------
                AddSwitchProfile.AddNew = False
                AddSwitchProfile.ShowDialog(Me)
            Case Main.MacroType.RunMacro '--------------------------------------------
                AddRunOtherMacro.AddNew = False
                AddRunOtherMacro.ShowDialog(Me)
            Case Main.MacroType.ChangeTargetWindow '----------------------------------
                AddChangeTargetWindow.AddNew = False
                ' Only the target window text is loaded into the combo box before the dialog
                ' opens.
                AddChangeTargetWindow.cbTarget.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ChangeTargetWindow.TargetWindow
                AddChangeTargetWindow.ShowDialog(Me)
            Case Main.MacroType.ChangeWindowTitle '-----------------------------------
                AddChangeWinTitle.AddNew = False
                AddChangeWinTitle.txtTitle.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ChangeWindowTitle.Title
                AddChangeWinTitle.ShowDialog(Me)
            Case Main.MacroType.ResizeMoveTargetWindow '-----------------------------------
                AddResizeMoveWindow.AddNew = False
                AddResizeMoveWindow.cbTarget.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.WindowTitle
                AddResizeMoveWindow.cbResize.Checked = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.Resize
                ' Width, height and the X/Y values below are assigned to Text properties and are
                ' converted to strings implicitly.
                AddResizeMoveWindow.txtWidth.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.ResizeWidth
                AddResizeMoveWindow.txtHeight.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.ResizeHeight
                AddResizeMoveWindow.cbMove.Checked = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.Move
                AddResizeMoveWindow.txtX.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.MoveX
                AddResizeMoveWindow.txtY.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ResizeMoveWindow.MoveY
                AddResizeMoveWindow.ShowDialog(Me)
            Case Main.MacroType.ChangeDisplayStyle '----------------------------------------
                AddChangeDisplayStyle.AddNew = False
                ' From here on, most dialogs receive the action's whole sub-object through a
                ' property instead of having individual controls filled.
                AddChangeDisplayStyle.ChangeDisplayStyleAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ChangeDisplayStyle
                AddChangeDisplayStyle.ShowDialog(Me)
            Case Main.MacroType.SpeechToText
                AddSpeechToText.AddNew = False
                AddSpeechToText.SpeechToText = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).SpeechToText
                AddSpeechToText.ShowDialog(Me)
            Case Main.MacroType.WriteToLog
                AddWriteToLog.AddNew = False
                AddWriteToLog.WriteToLogAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).WriteToLog
                AddWriteToLog.ShowDialog(Me)
            Case Main.MacroType.OpenFile
                AddOpenFile.AddNew = False
                AddOpenFile.OpenFileAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).OpenFileAction
                AddOpenFile.ShowDialog(Me)
            Case Main.MacroType.PlaySound
                AddPlaySound.AddNew = False
                AddPlaySound.PlaySoundAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).PlaySound
                AddPlaySound.ShowDialog(Me)
            Case Main.MacroType.SpeakText
                AddSpeakText.AddNew = False
                AddSpeakText.SpeakTextAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).SpeakText
                AddSpeakText.ShowDialog(Me)
            Case Main.MacroType.InsertText
                AddText.AddNew = False
                AddText.InsertTextAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).InsertText
                AddText.ShowDialog(Me)
            Case Main.MacroType.ShowDialog
                AddDialog.AddNew = False
                AddDialog.ShowDialogAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ShowDialog
                AddDialog.ShowDialog(Me)
            Case Main.MacroType.ShowOSD
                AddOSD.AddNew = False
                AddOSD.ShowOSDAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ShowOSD
                AddOSD.ShowDialog(Me)
            Case Main.MacroType.HideOSD
                AddHideOSD.AddNew = False
                ' HideOSD is passed as the OSD name value itself, not as a sub-object.
                AddHideOSD.OSDName = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).HideOSD
                AddHideOSD.ShowDialog(Me)
            Case Main.MacroType.Loop
                With CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).LoopAction
                    ' The loop dialog opens only when LoopStartStop is True; for other loop rows
                    ' the edit gesture opens nothing.
                    If .LoopStartStop Then
                        AddLoop.AddNew = False
                        AddLoop.txtLoops.Text = .LoopCount
                        AddLoop.ShowDialog(Me)
                    End If
                End With

            Case Main.MacroType.Comment
                ' Comments are edited inline: the grid is made writable, switched to cell
                ' selection, and column 1 of the row becomes the current cell in edit mode.
                dgSubComds.ReadOnly = False
                ' The row index is captured first so that the lines below no longer depend on
                ' SelectedRows.
                Dim CurRow As Integer = dgSubComds.SelectedRows(0).Index
                dgSubComds.SelectionMode = DataGridViewSelectionMode.CellSelect
                dgSubComds.CurrentCell = dgSubComds.Item(1, CurRow)
                dgSubComds.Focus()
                ' BeginEdit(True) selects all existing text in the cell, so typing replaces the
                ' comment.
                dgSubComds.BeginEdit(True)
                ' Returning here skips the IsEditing and AcceptButton reset at the end of the
                ' method, so both stay in their editing state while the cell is edited.
                Exit Sub '----------------------------------------------------------------

            Case Main.MacroType.SetState '----------------------------------------------
                AddSetState.AddNew = False
                AddSetState.SetState = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).SetState
                AddSetState.ShowDialog(Me)
            Case Main.MacroType.WaitForPixels '----------------------------------------------
                With CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index)
                    AddWaitForPixel.AddNew = False
                    ' Every WaitForPixel field is copied into its control, because the dialog is a
                    ' reused form instance that would otherwise show stale values.
                    AddWaitForPixel.cbRelative.Checked = .WaitForPixel.RelativeToWindowPos
                    AddWaitForPixel.cbOnlyMouse.Checked = .WaitForPixel.CaptureMouseOnly
                    ' RelativePosCorner is used directly as the combo box index, so it must be a
                    ' valid item index.
                    AddWaitForPixel.cbWindowCorner.SelectedIndex = .WaitForPixel.RelativePosCorner
                    AddWaitForPixel.txtX.Text = .WaitForPixel.Position.X
                    AddWaitForPixel.txtY.Text = .WaitForPixel.Position.Y
                    AddWaitForPixel.nudRed.Value = .WaitForPixel.ColorRed
                    AddWaitForPixel.nudGreen.Value = .WaitForPixel.ColorGreen
                    AddWaitForPixel.nudBlue.Value = .WaitForPixel.ColorBlue
                    ' The colour preview is built from the stored RGB with alpha fixed at 255, so
                    ' it is always opaque.
                    AddWaitForPixel.lblColor.BackColor = Color.FromArgb(255, .WaitForPixel.ColorRed, .WaitForPixel.ColorGreen, .WaitForPixel.ColorBlue)
                    ' The timeout is stored in milliseconds and shown in seconds.
                    AddWaitForPixel.nudTimeout.Value = .WaitForPixel.Timeout / 1000
                    AddWaitForPixel.nudPoll.Value = .WaitForPixel.Pollrate
                    AddWaitForPixel.tbTolerance.Value = .WaitForPixel.Tolerance
                    ' The radius trackbar is one above the stored value, while the restrict limit
                    ' starts at the stored radius, so Radius 4 gives a trackbar value of 5 and a
                    ' restrict maximum of 4.
                    AddWaitForPixel.tbRadius.Value = .WaitForPixel.Radius + 1
                    AddWaitForPixel.NudRestrictRadius.Maximum = .WaitForPixel.Radius

                    ' RestrictXorY 0 clears both boxes, 1 checks only X and 2 checks only Y. In
                    ' cases 1 and 2 the other box is not touched and keeps its state from earlier
                    ' use of the form, and any other value changes neither box.
                    Select Case .WaitForPixel.RestrictXorY
                        Case 0
                            AddWaitForPixel.cbRestrictX.Checked = False
                            AddWaitForPixel.cbRestrictY.Checked = False
                        Case 1
                            AddWaitForPixel.cbRestrictX.Checked = True
                        Case 2
                            AddWaitForPixel.cbRestrictY.Checked = True
                    End Select
                    ' The maximum is raised before Value is set, because a NumericUpDown throws
                    ' when Value exceeds Maximum. With Radius 4 and RestrictPixel 6 the maximum
                    ' goes from 4 to 7 and the value becomes 7.
                    If .WaitForPixel.RestrictPixel + 1 > AddWaitForPixel.NudRestrictRadius.Maximum Then AddWaitForPixel.NudRestrictRadius.Maximum = .WaitForPixel.RestrictPixel + 1
                    AddWaitForPixel.NudRestrictRadius.Value = .WaitForPixel.RestrictPixel + 1
                    ' Only rbDisappear is set here, so the opposite radio button depends on the
                    ' dialog's grouping.
                    AddWaitForPixel.rbDisappear.Checked = .WaitForPixel.WaitForDisappear
                    AddWaitForPixel.cbExitLoop.Checked = .WaitForPixel.ExitLoop
                    AddWaitForPixel.ShowDialog(Me)
                End With

            Case Main.MacroType.GetKeyState '--------------------------------------------
                With CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index)
                    AddGetKeyState.AddNew = False
                    AddGetKeyState.cbToggle.Checked = .GetKeyState.GetToggle
                    ' Variables and key codes are loaded into their lists first, so the
                    ' SelectedItem and cbName assignments below can match existing entries.
                    AddGetKeyState.RefreshVariables()
                    AddGetKeyState.FillKeyCodes()

                    ' Builds the item text as "(code) name", using KEYCODES_TEXT when it has an
                    ' entry and the key's enum name otherwise; for Keys.A with an empty table
                    ' entry this gives "(65) A".
                    If Main.KEYCODES_TEXT(.GetKeyState.Key) = "" Then AddGetKeyState.cbKeyCodes.SelectedItem = "(" & CInt(.GetKeyState.Key) & ") " & .GetKeyState.Key.ToString Else AddGetKeyState.cbKeyCodes.SelectedItem = "(" & CInt(.GetKeyState.Key) & ") " & Main.KEYCODES_TEXT(.GetKeyState.Key)

                    AddGetKeyState.cbName.Text = .GetKeyState.VariableName
                    AddGetKeyState.cbWaitForKey.Checked = .GetKeyState.WaitForKey
                    ' The timeout is stored in milliseconds and shown in seconds.
                    AddGetKeyState.nudTimeout.Value = .GetKeyState.Timeout / 1000
                    ' Both radio buttons are set explicitly, so the state does not depend on
                    ' whether they share a group.
                    If .GetKeyState.DownOnUpOff = True Then
                        AddGetKeyState.rbDownOn.Checked = True
                        AddGetKeyState.rbUpOff.Checked = False
                    Else
                        AddGetKeyState.rbUpOff.Checked = True
                        AddGetKeyState.rbDownOn.Checked = False
                    End If
                    AddGetKeyState.ShowDialog(Me)
                End With
            Case Main.MacroType.SendVirtualKeys '----------------------------------------
                AddSendVirtualKeys.AddNew = False
                AddSendVirtualKeys.SendVirtualKeys = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).SendVirtualKeys
                AddSendVirtualKeys.ShowDialog(Me)
            Case Main.MacroType.ShowUI '-------------------------------------------------
                AddShowUI.AddNew = False
                AddShowUI.ShowUIAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).ShowUI
                AddShowUI.ShowDialog(Me)

            Case Main.MacroType.Label
                dgSubComds.ReadOnly = False
                Dim CurRow As Integer = dgSubComds.SelectedRows(0).Index

                ' Unlike the Comment case, the cell is first filled with the stored Label text, so
                ' the inline edit starts from the saved label rather than whatever the cell
                ' currently displays.
                dgSubComds.Item(1, CurRow).Value = CurrentCommand.MacroActions(CurRow).Label
                dgSubComds.SelectionMode = DataGridViewSelectionMode.CellSelect
                dgSubComds.CurrentCell = dgSubComds.Item(1, CurRow)
                dgSubComds.Focus()
                dgSubComds.BeginEdit(True)
                Exit Sub '----------------------------------------------------

            Case Main.MacroType.Goto

                ' updateLabels returns a Boolean, and the goto dialog is shown only when it
                ' returns True; otherwise the edit does nothing.
                If AddGoto.updateLabels() Then
                    AddGoto.AddNew = False
                    AddGoto.cbTarget.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).GotoLabel
                    AddGoto.ShowDialog(Me)
                End If

            Case Main.MacroType.IfElseIf

                AddIfElseIf.AddNew = False
                ' Loads the condition text; the two radio buttons below are set to opposite values
                ' of IfOrElseIf, so exactly one of them is checked.
                AddIfElseIf.txtCondition.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).IfElseIf.Condition
                AddIfElseIf.rbIf.Checked = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).IfElseIf.IfOrElseIf
                AddIfElseIf.rbElseIf.Checked = Not CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).IfElseIf.IfOrElseIf
                AddIfElseIf.ShowDialog(Me)
            Case Main.MacroType.SendToPlugin '--------------------------------------------
                AddSendToPlugin.AddNew = False
                AddSendToPlugin.SendToPluginAction = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).SendToPlugin
                AddSendToPlugin.ShowDialog(Me)
            Case Main.MacroType.SetVariable '----------------------------------------------

                AddSetVariable.AddNew = False
                ' Variables are refreshed before cbName is set, so the list is current when the
                ' stored name is shown.
                AddSetVariable.RefreshVariables()
                AddSetVariable.cbName.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).SetVariable.Name
                AddSetVariable.txtValue.Text = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index).SetVariable.Value
                AddSetVariable.ShowDialog(Me)


        End Select
        ' Restores the state changed at entry; every branch that does not exit early reaches this
        ' line, whether its dialog returned OK or was cancelled.
        IsEditing = False
        AcceptButton = btnSave
    End Sub


End Class
