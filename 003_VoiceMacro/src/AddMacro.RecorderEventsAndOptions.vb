' Turns keyboard and mouse events into recorded macro steps and wires the macro editor's option
' controls and shortcut keys to the command being edited. The hook handlers build a MacroAction
' for each event and pass it to RecCommand. RecCommand appends it to CurrentCommand.MacroActions,
' optionally with a pause step, and mirrors each new array element as a row in dgSubComds through
' Addrow. Array elements and grid rows stay in the same order, so later handlers use a selected
' row's Index directly as the array index. The caption of btnStartRecord doubles as the recording
' state: "START" means idle and "STOP" means recording.
Imports System.ComponentModel
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports vmNativeMethods
Imports System.Runtime.InteropServices
Imports VoiceMacro.Main

Partial Public Class AddMacro
    Inherits Form

#Region "Other Stuff"

    Private Sub btnTestMacro_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTestMacro.Click
        ' Testing needs at least one action, so both a missing array and an empty one return
        ' before anything in the main form is touched.
        If CurrentCommand.MacroActions Is Nothing Then Exit Sub
        If CurrentCommand.MacroActions.Length = 0 Then Exit Sub
        'select the correct profile in the main form before running macro
        If Main.CurrentProfileIndex >= 0 And ProfilesMacros.CurrentProfileIndex >= 0 Then
            ' Profiles are matched by GUID, not by index, because the main form's profile list and
            ' the one open in ProfilesMacros can be ordered differently. The main form is switched
            ' only when the two selections differ.
            If Not ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).GUID = Main._Profiles(Main.CurrentProfileIndex).GUID Then
                For intLoop As Integer = 0 To Main._Profiles.Length - 1
                    If ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).GUID = Main._Profiles(intLoop).GUID Then
                        ' oldProfileIndex is set before SelectedIndex because changing
                        ' SelectedIndex raises the combo box's change event, which then sees the
                        ' matching previous index.
                        Main.oldProfileIndex = intLoop
                        Main.cbProfiles.SelectedIndex = intLoop

                        Exit For
                    End If
                Next
            End If
        End If

        ' The run starts at the first action unless "start from" is ticked and a row is selected.
        ' In that case it starts at that row, which is also the array index because rows and
        ' actions line up.
        Dim index As Integer = 0

        If cbStartFrom.Checked And dgSubComds.SelectedRows.Count > 0 Then index = dgSubComds.SelectedRows(0).Index

        Main.MacroTest(CurrentCommand, index, False)
    End Sub

    Private Sub cbVoiceActivated_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVoiceActivated.CheckedChanged
        CurrentCommand.UseRecognition = cbVoiceActivated.Checked
    End Sub

    Private Sub cbRepeatMacro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRepeatMacro.CheckedChanged
        CurrentCommand.Repeat = cbRepeatMacro.Checked
    End Sub

    Private Sub cbOnlyIfTargetWinActive_CheckedChanged(sender As Object, e As EventArgs) Handles cbOnlyIfTargetWinActive.CheckedChanged
        CurrentCommand.OnlyIfTargetWinActive = cbOnlyIfTargetWinActive.Checked
    End Sub

    Private Sub cbActivateTargetWin_CheckedChanged(sender As Object, e As EventArgs) Handles cbActivateTargetWin.CheckedChanged
        CurrentCommand.ActivateTargetWin = cbActivateTargetWin.Checked
    End Sub

    'recording

    Private Sub DisableRecordingIcon()
        ' Ends the recording-icon timer. If the tray icon must stay visible, the reset timer
        ' restores it; otherwise the icon is simply hidden.
        With Main
            .TimerRecord.Enabled = False
            If ._AppConfig.AlwaysShowTrayIcon = True Then
                .TimerResetIcon.Enabled = True
            Else
                .NotifyIcon1.Visible = False
            End If

        End With
    End Sub

    ''' <summary>
    ''' Records a key press as a keyboard action with ClickDownUp 1, the down half. AddHook_KeyUp
    ''' writes the matching half with ClickDownUp 2, so a replay reproduces press and release
    ''' separately.
    ''' </summary>
    Private Sub AddHook_KeyDown(sender As Object, e As KeyEventArgs)
        Text = String.Format("KeyDown - {0}", e.KeyCode)
        ' CapsLock is reserved as the start/stop toggle for recording and is never stored as a
        ' step.
        If e.KeyCode = Keys.CapsLock Then
            If btnStartRecord.Text = "STOP" Then
                ' While recording, switching TopMost on and then off brings the editor to the
                ' front without leaving it pinned above other windows.
                TopMost = True
                TopMost = False
            Else
                TimerRecorderPoll.Enabled = False
            End If
            btnStartRecord_Click(Me, Nothing)
        Else
            ' MacroType 1 marks a keyboard action; Addrow labels such rows "Keyboard".
            Dim MacroAction As New MacroAction With {.MacroType = 1}
            With MacroAction.Keyboard
                ' Left and right modifiers get separate flags, so a replay can tell left Shift
                ' from right Shift, or Alt from AltGr.
                Select Case e.KeyCode
                    Case Keys.LShiftKey
                        .lShift = True
                    Case Keys.RShiftKey
                        .rShift = True
                    Case Keys.LControlKey
                        .lCTRL = True
                    Case Keys.RControlKey
                        .rCTRL = True
                    Case Keys.LWin
                        .LWin = True
                    Case Keys.RWin
                        .RWin = True
                    Case Keys.LMenu
                        .Alt = True
                    Case Keys.RMenu
                        .ALTGR = True
                End Select

                ' A modifier carries no main key, only its flag. Any other key is stored as Key
                ' with no modifier flags, because modifiers held at the same time arrive as their
                ' own events.
                Select Case e.KeyCode
                    Case Keys.LWin, Keys.RWin, Keys.LShiftKey, Keys.RShiftKey, Keys.LControlKey, Keys.RControlKey, Keys.LMenu, Keys.RMenu
                        .Key = Keys.None
                    Case Else
                        .Key = e.KeyCode
                End Select
                .ClickDownUp = 1
                ' Every recorded key uses a fixed 30 ms click duration.
                .ClickDuration = 30
            End With

            RecCommand(MacroAction)
        End If
    End Sub

    Private Sub AddHook_KeyUp(sender As Object, e As KeyEventArgs)
        Text = String.Format("KeyUp - {0}", e.KeyCode)
        ' CapsLock is skipped here too, so its release does not leave an orphaned key-up step
        ' after the toggle.
        If e.KeyCode = Keys.CapsLock Then Exit Sub
        Dim MacroAction As New MacroAction With {.MacroType = 1}
        With MacroAction.Keyboard
            Select Case e.KeyCode
                Case Keys.LShiftKey
                    .lShift = True
                Case Keys.RShiftKey
                    .rShift = True
                Case Keys.LControlKey
                    .lCTRL = True
                Case Keys.RControlKey
                    .rCTRL = True
                Case Keys.LWin
                    .LWin = True
                Case Keys.RWin
                    .RWin = True
                Case Keys.LMenu
                    .Alt = True
                Case Keys.RMenu
                    .ALTGR = True
            End Select

            Select Case e.KeyCode
                Case Keys.LWin, Keys.RWin, Keys.LShiftKey, Keys.RShiftKey, Keys.LControlKey, Keys.RControlKey, Keys.LMenu, Keys.RMenu
                    .Key = Keys.None
                Case Else
                    .Key = e.KeyCode
            End Select

            .ClickDownUp = 2
            .ClickDuration = 30
        End With
        RecCommand(MacroAction)
    End Sub

    ''' <summary>
    ''' Key presses only show feedback in the title bar; the down and up handlers already record the
    ''' key.
    ''' </summary>
    Private Sub AddHook_KeyPress(sender As Object, e As KeyPressEventArgs)
        Text = String.Format("KeyPress - {0}", e.KeyChar)
    End Sub

    Private Sub AddHook_MouseMove(sender As Object, e As MouseEventArgs)
        ' With "keys only" ticked, every mouse handler returns first, so nothing about the mouse
        ' is shown or recorded.
        If cbKeysOnly.Checked = True Then Exit Sub
        If cbRelativeWinPos.Checked Then
            ' The offset is measured from the window that is in the foreground when the event
            ' arrives, which may not be this editor.
            Dim hwnd = NativeMethods.GetForegroundWindow()
            Dim rec As New Modules.RECT
            NativeMethods.GetWindowRect(hwnd, rec)
            ' The corner index picks the origin. 0 is top-left, 1 top-right, 2 bottom-left and 3
            ' bottom-right, each giving distances inward from that corner, and 4 is the window
            ' centre. For a window with Left 100 and Right 500 and the cursor at X 350, these give
            ' 250, 150, 250, 150 and 50.
            Select Case cbWindowCorner.SelectedIndex
                Case 0
                    Me.Text = String.Format("x={0:0000}; y={1:0000}", MousePosition.X - rec.Left, MousePosition.Y - rec.Top)
                Case 1
                    Me.Text = String.Format("x={0:0000}; y={1:0000}", rec.Right - MousePosition.X, MousePosition.Y - rec.Top)
                Case 2
                    Me.Text = String.Format("x={0:0000}; y={1:0000}", MousePosition.X - rec.Left, rec.Bottom - MousePosition.Y)
                Case 3
                    Me.Text = String.Format("x={0:0000}; y={1:0000}", rec.Right - MousePosition.X, rec.Bottom - MousePosition.Y)
                Case 4
                    ' For the centre case the half-width is a fractional division, so Math.Round
                    ' turns odd sizes into whole pixels. A width of 401 gives a half of 200.5
                    ' before rounding.
                    Me.Text = String.Format("x={0:0000}; y={1:0000}", Math.Round(MousePosition.X - rec.Left - ((rec.Right - rec.Left) / 2)), Math.Round(MousePosition.Y - rec.Top - ((rec.Bottom - rec.Top) / 2)))
            End Select
        Else
            ' Without relative positioning the title shows absolute screen coordinates, padded to
            ' four digits.
            Me.Text = String.Format("x={0:0000}; y={1:0000}", MousePosition.X, MousePosition.Y)
        End If
    End Sub

    Private Sub AddHook_MouseClick(sender As Object, e As MouseEventArgs)
        If cbKeysOnly.Checked = True Then Exit Sub
        ' Clicks only update the title; the separate down and up handlers record the mouse steps.
        Text = String.Format("MouseClick - {0}", e.Button)
    End Sub

    Private Sub AddHook_MouseUp(sender As Object, e As MouseEventArgs)
        If cbKeysOnly.Checked = True Then Exit Sub
        Text = String.Format("MouseUp - {0}", e.Button)
        ' MacroType 2 marks a mouse action. Move is set as well, so the replay moves to the
        ' recorded position before the button is released there.
        Dim MacroAction As New MacroAction With {.MacroType = 2}
        With MacroAction.Mouse
            .Move = True
            If cbRelativeWinPos.Checked Then
                Dim hwnd = NativeMethods.GetForegroundWindow()
                Dim rec As New Modules.RECT
                NativeMethods.GetWindowRect(hwnd, rec)
                Select Case cbWindowCorner.SelectedIndex
                    Case 0
                        .Position.X = MousePosition.X - rec.Left
                        .Position.Y = MousePosition.Y - rec.Top
                    Case 1
                        .Position.X = rec.Right - MousePosition.X
                        .Position.Y = MousePosition.Y - rec.Top
                    Case 2
                        .Position.X = MousePosition.X - rec.Left
                        .Position.Y = rec.Bottom - MousePosition.Y
                    Case 3
                        .Position.X = rec.Right - MousePosition.X
                        .Position.Y = rec.Bottom - MousePosition.Y
                    Case 4
                        .Position.X = Math.Round(MousePosition.X - rec.Left - ((rec.Right - rec.Left) / 2))
                        .Position.Y = Math.Round(MousePosition.Y - rec.Top - ((rec.Bottom - rec.Top) / 2))
                End Select
                ' RelativeToWindowPos plus RelativePosCorner lets the replay rebuild the absolute
                ' position from whichever window is in front at that time.
                .RelativeToWindowPos = True
            Else
                .Position.X = MousePosition.X
                .Position.Y = MousePosition.Y
            End If
            .Click = True
            .ClickDuration = 30
            ' The value 2 on a button means release, the mouse counterpart of ClickDownUp 2 on
            ' keys.
            .Clicks = e.Clicks
            If e.Button = MouseButtons.Left Then .lButton = 2
            If e.Button = MouseButtons.Middle Then .mButton = 2
            If e.Button = MouseButtons.Right Then .rButton = 2
            If e.Button = MouseButtons.XButton1 Then .xButton1 = 2
            If e.Button = MouseButtons.XButton2 Then .xButton2 = 2
            ' The corner index is stored even when relative positioning is off;
            ' RelativeToWindowPos then stays unset, and that flag decides how the position is
            ' used.
            .RelativePosCorner = CShort(cbWindowCorner.SelectedIndex)
        End With
        RecCommand(MacroAction)
    End Sub


    Private Sub AddHook_MouseDown(sender As Object, e As MouseEventArgs)
        If cbKeysOnly.Checked = True Then Exit Sub
        Text = String.Format("MouseDown - {0}", e.Button)
        Dim MacroAction As New MacroAction With {.MacroType = 2}
        With MacroAction.Mouse
            .Move = True
            If cbRelativeWinPos.Checked Then
                Dim hwnd = NativeMethods.GetForegroundWindow()
                Dim rec As New Modules.RECT
                NativeMethods.GetWindowRect(hwnd, rec)
                Select Case cbWindowCorner.SelectedIndex
                    Case 0
                        .Position.X = MousePosition.X - rec.Left
                        .Position.Y = MousePosition.Y - rec.Top
                    Case 1
                        .Position.X = rec.Right - MousePosition.X
                        .Position.Y = MousePosition.Y - rec.Top
                    Case 2
                        .Position.X = MousePosition.X - rec.Left
                        .Position.Y = rec.Bottom - MousePosition.Y
                    Case 3
                        .Position.X = rec.Right - MousePosition.X
                        .Position.Y = rec.Bottom - MousePosition.Y
                    Case 4
                        .Position.X = Math.Round(MousePosition.X - rec.Left - ((rec.Right - rec.Left) / 2))
                        .Position.Y = Math.Round(MousePosition.Y - rec.Top - ((rec.Bottom - rec.Top) / 2))
                End Select
                .RelativeToWindowPos = True
            Else
                .Position.X = MousePosition.X
                .Position.Y = MousePosition.Y
            End If
            .Click = True
            .ClickDuration = 30
            .Clicks = e.Clicks
            ' The value 1 on a button means press. It is paired with the 2 written by
            ' AddHook_MouseUp.
            If e.Button = MouseButtons.Left Then .lButton = 1
            If e.Button = MouseButtons.Middle Then .mButton = 1
            If e.Button = MouseButtons.Right Then .rButton = 1
            If e.Button = MouseButtons.XButton1 Then .xButton1 = 1
            If e.Button = MouseButtons.XButton2 Then .xButton2 = 1
            .RelativePosCorner = CShort(cbWindowCorner.SelectedIndex)
        End With

        RecCommand(MacroAction)
    End Sub

    Private Sub AddHook_MouseWheel(sender As Object, e As MouseEventArgs, ByVal scrolldirection As Short)
        If cbKeysOnly.Checked = True Then Exit Sub
        ' Only e.Delta is used for the recorded step. One wheel notch usually reports 120, with
        ' the sign giving the direction.
        Text = String.Format("Wheel={0:000}", e.Delta)

        Dim MacroAction As New MacroAction With {.MacroType = 2}
        ' A scroll step stores only the scroll flag and its distance; it carries no position, so
        ' it acts wherever the cursor is at replay time.
        MacroAction.Mouse.Scroll = True
        MacroAction.Mouse.ScrollDistance = e.Delta
        RecCommand(MacroAction)
    End Sub

    Private Sub RecCommand(ByVal _MacroAction As MacroAction)
        ' Hook events keep arriving while recording is stopped, and this check is what discards
        ' them.
        If btnStartRecord.Text = "START" Then Exit Sub
        Dim PauseMacroAction As New MacroAction With {.MacroType = 3}

        ' With "insert pause" ticked, every event adds two elements: the action, then a pause
        ' taken from nudPause. For example, 3 existing actions become 5 after ReDim Preserve to
        ' upper bound 4, with the action at index 3 and the pause at index 4.
        If cbInsertPause.Checked Then

            If CurrentCommand.MacroActions Is Nothing Then
                ' ReDim with upper bound 1 creates two slots for the first action and its pause.
                ReDim CurrentCommand.MacroActions(1)
            Else
                ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length + 1)
            End If

            CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 2) = _MacroAction
            Addrow(_MacroAction)

            CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 3
            ' The control value is multiplied by 1000 to give the stored pause, so 0.5 becomes
            ' 500.
            CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).Pause = nudPause.Value * 1000
            ' The grid gets its own PauseMacroAction holding the same values as the array slot, so
            ' its row text matches the stored pause.
            PauseMacroAction.Pause = CType(nudPause.Value * 1000, Int64)
            Addrow(PauseMacroAction)
        Else
            ' Real-time mode puts the pause before the action. The pause is the time since the
            ' previous recorded event, so a replay keeps the original timing.
            If cbRealtime.Checked Then
                ' Ticks count 100 ns units, so dividing by 10000 gives milliseconds. A gap of
                ' 2,500,000 ticks becomes a 250 ms pause.
                Dim ms As Long = CLng((Microsoft.VisualBasic.DateAndTime.Now.Ticks - lastchangetime) / 10000)
                ' A gap of zero or less falls back to the fixed real-time value times 1000. This
                ' also happens if lastchangetime is later than the current time.
                If ms <= 0 Then
                    ms = CType(nudRealTime.Value * 1000, Int64)
                End If
                ' The timestamp is updated before the action is stored, so the next event measures
                ' its gap from this one.
                lastchangetime = Microsoft.VisualBasic.DateAndTime.Now.Ticks
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(1)
                Else
                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length + 1)
                End If
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 2).MacroType = 3
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 2).Pause = ms
                PauseMacroAction.Pause = ms
                Addrow(PauseMacroAction)
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1) = _MacroAction
                Addrow(_MacroAction)
            Else
                ' With neither option ticked, the array grows by exactly one element and only the
                ' action is added.
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else
                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If

                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1) = _MacroAction
                Addrow(_MacroAction)
            End If
        End If

        ' Scrolling to the last row keeps the newest recorded step visible during recording.
        dgSubComds.FirstDisplayedScrollingRowIndex = dgSubComds.Rows.Count - 1
    End Sub

    ''' <summary>
    ''' Adds one grid row per action type: 1 as "Keyboard", 2 as "Mouse" and 3 as "Pause". Other
    ''' types add no row. Column 1 holds the text from GetMacroActionDesc; keyboard rows pass False
    ''' as its second argument and the other two pass True.
    ''' </summary>
    Private Sub Addrow(ByRef macroaction As MacroAction)
        Select Case macroaction.MacroType
            Case 1
                dgSubComds.Rows.Add(New String() {"Keyboard"})
                dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(macroaction, False, 0)
            Case 2
                dgSubComds.Rows.Add(New String() {"Mouse"})
                dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(macroaction, True, 0)
            Case 3
                dgSubComds.Rows.Add(New String() {"Pause"})
                dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(macroaction, True, 0)
        End Select
    End Sub

#End Region

    Private Sub TimerRecorderPoll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerRecorderPoll.Tick
        If cbKeysOnly.Checked = True Then Exit Sub
        ' The poll timer records a move only when the cursor has changed position since the last
        ' tick, so a still mouse adds no steps.
        If Not lastmousepos = MousePosition Then
            Dim MacroAction As New MacroAction
            ' The position is read once into pos so that the offsets, the stored value and
            ' lastmousepos all use the same sample.
            Dim pos = MousePosition
            MacroAction.MacroType = 2
            With MacroAction.Mouse
                ' Move is set without Click, so these steps move the cursor during replay without
                ' pressing any button.
                .Move = True

                If cbRelativeWinPos.Checked Then
                    Dim hwnd = NativeMethods.GetForegroundWindow()
                    Dim rec As New Modules.RECT
                    NativeMethods.GetWindowRect(hwnd, rec)
                    Select Case cbWindowCorner.SelectedIndex
                        Case 0
                            .Position.X = pos.X - rec.Left
                            .Position.Y = pos.Y - rec.Top
                        Case 1
                            .Position.X = rec.Right - pos.X
                            .Position.Y = pos.Y - rec.Top
                        Case 2
                            .Position.X = pos.X - rec.Left
                            .Position.Y = rec.Bottom - pos.Y
                        Case 3
                            .Position.X = rec.Right - pos.X
                            .Position.Y = rec.Bottom - pos.Y
                        Case 4
                            .Position.X = Math.Round(pos.X - rec.Left - ((rec.Right - rec.Left) / 2))
                            .Position.Y = Math.Round(pos.Y - rec.Top - ((rec.Bottom - rec.Top) / 2))
                    End Select
                    .RelativeToWindowPos = True
                Else
                    .Position.X = pos.X
                    .Position.Y = pos.Y
                End If
                .RelativePosCorner = CShort(cbWindowCorner.SelectedIndex)
            End With
            ' lastmousepos is updated even when RecCommand then ignores the step because recording
            ' is idle. Once recording starts, only later movement is recorded.
            lastmousepos = pos
            RecCommand(MacroAction)
        End If
    End Sub

    'options
#Region "Options"

    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' The shift field records whether Shift is held, and btnClone_Click reads it to choose how
        ' the grid refreshes after cloning.
        If e.KeyCode = Keys.ShiftKey Then shift = True
        ' Shift+Escape is excluded, so only a plain Escape can close the editor.
        If e.KeyCode = Keys.Escape And e.Shift = False Then
            ' Escape closes the window only when CheckChanges allows it. With no macro row selected
            ' in the profiles list, the check is left to FormClosing.
            If ProfilesMacros.dgMacros.SelectedRows.Count > 0 AndAlso CheckChanges(ProfilesMacros.dgMacros.SelectedRows(0).Tag) = False Then Exit Sub
            btnCancel_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F2 Then btnEdit_Click(Me, Nothing)
        ' Enter here only ends an edit in progress; saving on Enter is handled in the grid's own
        ' key handler.
        If e.KeyCode = Keys.Enter Then
            If IsEditing = True Then
                IsEditing = False
            End If
        ElseIf e.KeyCode = Keys.Delete And dgSubComds.Focused = True Then
            btnDeleteCom_Click(Me, Nothing)
        End If
    End Sub

    Private Sub me_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ShiftKey Then shift = False
    End Sub

    Private Sub dgSubComds_KeyDown(sender As Object, e As KeyEventArgs) Handles dgSubComds.KeyDown
        ' Enter in the grid saves the macro, unless an edit is in progress, in which case the
        ' first Enter only ends editing.
        If e.KeyCode = Keys.Enter Then
            If IsEditing = True Then
                IsEditing = False
            Else
                btnSave_Click(Me, Nothing, False)
            End If
        End If
        ' The context-menu key sets the menu items' enabled states just as a right-click would.
        ' Cut, copy and copy-selected need a selected row, and copy-all needs at least one row.
        If e.KeyCode = Keys.Apps Then
            If dgSubComds.SelectedRows.Count = 0 Then
                ctmCutAction.Enabled = False
                ctmCopyAction.Enabled = False
                tsmCopySelectedToClip.Enabled = False
                If dgSubComds.RowCount = 0 Then
                    tsmCopyAllToClip.Enabled = False
                Else
                    tsmCopyAllToClip.Enabled = True
                End If
            Else
                ctmCutAction.Enabled = True
                ctmCopyAction.Enabled = True
                tsmCopySelectedToClip.Enabled = True
                tsmCopyAllToClip.Enabled = True
            End If
            ctmMacros.Show(MousePosition)
        ElseIf e.KeyCode = Keys.V And e.Control = True Then
            ctmPasteAction_Click(Me, Nothing)
        End If

        ' The remaining shortcuts act on selected rows, so nothing happens without a selection. W
        ' and S move the selection up and down, like the arrow buttons.
        If dgSubComds.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Space Then
            tsbToggleActive_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.W Then
            btnUp_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.S Then
            btnDown_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.C And e.Control = True Then
            ctmCopyAction_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.X And e.Control = True Then
            ctmCutAction_Click(Me, Nothing)
        End If
    End Sub

    Private Sub txtRecocnitionText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRecocnitionText.TextChanged
        CurrentCommand.RecocnitionText = txtRecocnitionText.Text
    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        CurrentCommand.Description = txtDescription.Text
        ' The tooltip repeats the full description, so text too long for the box can still be
        ' read.
        ToolTip1.SetToolTip(txtDescription, txtDescription.Text)

    End Sub

    Private Sub nudRepeatCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudRepeatCount.ValueChanged
        ' The numeric value is converted to Int64, the type stored in RepeatCount.
        CurrentCommand.RepeatCount = CType(nudRepeatCount.Value, Int64)
    End Sub
#End Region

#Region "Sub Comds"

    Private Sub btnClone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClone.Click
        ' Cloning is blocked while recording, since recording appends to the same array at the
        ' same time.
        If dgSubComds.SelectedRows.Count = 0 Or btnStartRecord.Text = "STOP" Then Exit Sub
        ' IsEditing stays True while the array and grid are updated, and is cleared only after
        ' UpdateMe returns.
        IsEditing = True
        If CurrentCommand.MacroActions Is Nothing Then
            ReDim CurrentCommand.MacroActions(0)
        Else
            ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
        End If
        ' The selected action is copied to the end of the array, not inserted after the row; the
        ' row Index doubles as the array index.
        CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1) = CurrentCommand.MacroActions(dgSubComds.SelectedRows(0).Index)
        If shift Then
            ' With Shift held the refresh uses UpdateMe(True, False). Without Shift, the current
            ' cell first moves to the row after the source, or stays on the last row, and then the
            ' grid refreshes.
            UpdateMe(True, False)
        Else
            If dgSubComds.SelectedRows(0).Index + 1 < dgSubComds.Rows.Count Then
                dgSubComds.CurrentCell = dgSubComds(0, dgSubComds.SelectedRows(0).Index + 1)
            Else
                dgSubComds.CurrentCell = dgSubComds(0, dgSubComds.Rows.Count - 1)
            End If
            UpdateMe(False, False)
        End If
        IsEditing = False
    End Sub

#End Region

    Private Sub cbOnlyOneThread_CheckedChanged(sender As Object, e As EventArgs) Handles cbOnlyOneThread.CheckedChanged
        CurrentCommand.OnlyOneThread = cbOnlyOneThread.Checked
    End Sub

    Private Sub cbGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGroup.SelectedIndexChanged
        ' Group is written both on list selection and on every text change, so a group picked from
        ' the list and a newly typed group both reach the command.
        CurrentCommand.Group = cbGroup.Text
    End Sub

    Private Sub cbGroup_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbGroup.TextChanged
        CurrentCommand.Group = cbGroup.Text
    End Sub

    Private Sub tsbToggleActive_Click(sender As Object, e As EventArgs) Handles tsbToggleActive.Click
        If dgSubComds.SelectedRows.Count = 0 Then Exit Sub
        For i As Integer = 0 To dgSubComds.SelectedRows.Count - 1
            Dim index As Integer = dgSubComds.SelectedRows(i).Index
            ' Actions of type 61 are never toggled.
            If CurrentCommand.MacroActions(index).MacroType = 61 Then Continue For
            IsEditing = True
            ' An action is disabled by adding 1000 to its type and enabled again by subtracting
            ' 1000. A mouse action goes from 2 to 1002 and back, so the original type is always
            ' recoverable.
            If CurrentCommand.MacroActions(index).MacroType < 1000 Then
                CurrentCommand.MacroActions(index).MacroType += 1000
            Else
                CurrentCommand.MacroActions(index).MacroType -= 1000
            End If
        Next i
        UpdateMe(False, False)
        ' With a single row selected, the cursor moves to the next row, so pressing Space
        ' repeatedly toggles consecutive actions.
        If dgSubComds.SelectedRows.Count = 1 Then
            If dgSubComds.Rows.Count - 1 > dgSubComds.SelectedRows(0).Index Then dgSubComds.CurrentCell = dgSubComds(0, dgSubComds.SelectedRows(0).Index + 1)
        End If
        IsEditing = False
    End Sub

    Private Sub tsmDropDown_DropDownOpened(sender As Object, e As EventArgs) Handles tsmDropDown.DropDownOpened
        ' A pending cell edit is committed before the menu opens, so menu commands work on the
        ' edited value.
        dgSubComds.EndEdit()
    End Sub
End Class
