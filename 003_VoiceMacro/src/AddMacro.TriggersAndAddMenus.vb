' Handles the macro editor's trigger settings and its menu of actions to append. The shortcut and
' controller buttons copy CurrentCommand's trigger into the shared SetHotkey or SetDXInput form
' and show it modally. On OK they write the result back, refresh through UpdateMe and rescan the
' current profile for another active command with the same trigger, showing a warning label on a
' match. The autoshortcutcheck flag lets code tick cbShortcut without starting that scan. Each
' simple add-action handler grows CurrentCommand.MacroActions by one slot, fills the new last
' entry with a MacroType code and its setting, and calls UpdateMe(True, False); handlers for
' richer actions only set AddNew on their dialog and show it, leaving MacroActions to that dialog.
Partial Public Class AddMacro
    Inherits System.Windows.Forms.Form

    Private Sub btnShortCut_Click(sender As Object, e As EventArgs) Handles btnShortCut.Click

        ' Loads every field of the stored shortcut into the shared SetHotkey form before it is
        ' shown, so the dialog opens on the current trigger rather than on whatever it held from
        ' its last use.
        With CurrentCommand.ShortCut
            ' KEYCODES_TEXT is indexed by the key code to get the caption for the key button,
            ' while currentkey below gets the raw code itself.
            Dim CurrentShortcut = Main.KEYCODES_TEXT((.Key))
            Dim CurrentShortcutkey = .Key
            SetHotkey.btnKeypress.Text = CurrentShortcut
            SetHotkey.cbAlt.Checked = .Alt
            SetHotkey.cbRAlt.Checked = .ALTGR
            SetHotkey.cbCTRL.Checked = .lCTRL
            SetHotkey.cbRCTRL.Checked = .rCTRL
            SetHotkey.cbShift.Checked = .lShift
            SetHotkey.cbRShift.Checked = .rShift
            SetHotkey.cbWin.Checked = .LWin
            SetHotkey.cbRWin.Checked = .RWin
            SetHotkey.currentkey = CurrentShortcutkey
            SetHotkey.cbLeftMouse.Checked = .lButton
            SetHotkey.cbRightMouse.Checked = .rButton
            SetHotkey.cbMiddleMouse.Checked = .mButton
            SetHotkey.cbX1.Checked = .xButton1
            SetHotkey.cbX2.Checked = .xButton2
            SetHotkey.cbMouseWheelUp.Checked = .ScrollUp
            SetHotkey.cbMouseWheelDown.Checked = .ScrollDown
            SetHotkey.cbMouseWheelLeft.Checked = .ScrollLeft
            SetHotkey.cbMouseWheelRight.Checked = .ScrollRight
            SetHotkey.cbPassThrough.Checked = .PassThrough
            SetHotkey.cbIgnoreModifiers.Checked = .IgnoreModifiers
            ' Clicks of 0 and 1 both select single click, so a default shortcut with Clicks 0
            ' shows as single. Any value above 3 leaves the radio buttons as they were.
            Select Case .Clicks
                Case 0, 1
                    SetHotkey.rbSingleClick.Checked = True
                Case 2
                    SetHotkey.rbDoubleClick.Checked = True
                Case 3
                    SetHotkey.rbTrippleClick.Checked = True
            End Select
            ' Each case sets all three radio buttons explicitly. An OnKeyAction outside 0 to 2
            ' leaves them as the previous use of the dialog left them.
            Select Case .OnKeyAction
                Case 0
                    SetHotkey.rbKeyPress.Checked = True
                    SetHotkey.rbKeyDown.Checked = False
                    SetHotkey.rbKeyUp.Checked = False
                Case 1
                    SetHotkey.rbKeyDown.Checked = True
                    SetHotkey.rbKeyPress.Checked = False
                    SetHotkey.rbKeyUp.Checked = False
                Case 2
                    SetHotkey.rbKeyUp.Checked = True
                    SetHotkey.rbKeyPress.Checked = False
                    SetHotkey.rbKeyDown.Checked = False
            End Select

        End With

        ' ShowDialog blocks until SetHotkey closes; the result is then read again from the form's
        ' own DialogResult property.
        Dim res = SetHotkey.ShowDialog(Me)

        res = SetHotkey.DialogResult
        If res = Windows.Forms.DialogResult.OK Then
            Dim x As Main.ShortCut
            ' x is a default-constructed ShortCut here, so this compares the shortcut stored
            ' before the edit with an empty one. When they differ, cbShortcut is ticked with
            ' autoshortcutcheck raised, so cbShortcut_CheckedChanged sets UseShortCut but returns
            ' before its duplicate scan.
            If Not x.Equals(CurrentCommand.ShortCut) Then
                autoshortcutcheck = True
                cbShortcut.Checked = True
                autoshortcutcheck = False
            End If

            x = New Main.ShortCut
            ' x2 is a default ShortCut with Clicks set to 1, which is the state the dialog returns
            ' when nothing was chosen. For example, no key, no modifiers, no mouse buttons and a
            ' single click matches x2, so UseShortCut becomes False; adding only Ctrl makes it
            ' differ and UseShortCut becomes True.
            Dim x2 As New Main.ShortCut
            x2.Clicks = 1
            If (Equals(SetHotkey.ShortCut, x2)) Then
                CurrentCommand.UseShortCut = False
            Else
                CurrentCommand.UseShortCut = True
            End If
            ' The new shortcut is stored only after UseShortCut has been decided, and only on OK.
            ' Cancel leaves CurrentCommand untouched.
            CurrentCommand.ShortCut = SetHotkey.ShortCut

            UpdateMe(False, False)
        End If

    End Sub

    ''' <summary>
    ''' Fires both on user clicks and when code sets Checked, as the shortcut and controller
    ''' handlers do. The warning is hidden first, so it only reappears if a new scan finds a match.
    ''' </summary>
    Private Sub cbShortcut_CheckedChanged(sender As Object, e As EventArgs) Handles cbShortcut.CheckedChanged
        CurrentCommand.UseShortCut = cbShortcut.Checked
        txtShortCut.Enabled = cbShortcut.Checked
        lblDuplicateHotkeyWarning.Visible = False

        ' Skips the scan when the tick came from btnShortCut_Click, which raises autoshortcutcheck
        ' around its own change to cbShortcut.Checked.
        If autoshortcutcheck = True Then Exit Sub
        If Not cbShortcut.Checked Then Exit Sub


        FindDuplicateHotkeys()
    End Sub

    ''' <summary>
    ''' Works like cbShortcut_CheckedChanged but has no suppression flag, so any change that leaves
    ''' the box ticked, including one made from code, runs FindDuplicateButtons.
    ''' </summary>
    Private Sub cbController_CheckedChanged(sender As Object, e As EventArgs) Handles cbController.CheckedChanged
        CurrentCommand.UseController = cbController.Checked
        txtController.Enabled = cbController.Checked
        lblDuplicateControllersWarning.Visible = False
        If Not cbController.Checked Then Exit Sub

        FindDuplicateButtons()
    End Sub

    ''' <summary>
    ''' The current controller binding is passed into the shared SetDXInput form, and only an OK
    ''' result copies the edited binding back.
    ''' </summary>
    Private Sub btnController_Click(sender As Object, e As EventArgs) Handles btnController.Click
        SetDXInput.Controller = CurrentCommand.Controller

        Dim res = SetDXInput.ShowDialog(Me)
        If res = Windows.Forms.DialogResult.OK Then

            CurrentCommand.Controller = SetDXInput.Controller
            UpdateMe(False, False)
            ' This scan runs before UseController is updated below, so it still sees the previous
            ' flag. If ticking cbController changes its state, cbController_CheckedChanged rescans
            ' with the new flag.
            FindDuplicateButtons()
            ' txtController.Text is read after UpdateMe has run. The literal "None" decides
            ' whether the controller trigger is turned on or off, and both the checkbox and
            ' UseController are set to match.
            If txtController.Text <> "None" Then
                cbController.Checked = True
                CurrentCommand.UseController = True
            Else
                cbController.Checked = False
                CurrentCommand.UseController = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Returns True and shows lblDuplicateHotkeyWarning when another command in the current profile
    ''' is active, uses a shortcut, and has a shortcut equal to CurrentCommand's. Otherwise it hides
    ''' the label and returns False.
    ''' </summary>
    Private Function FindDuplicateHotkeys() As Boolean
        Dim FoundOne As Boolean = False
        ' With the shortcut trigger off there is nothing to clash with, so the warning is cleared
        ' without touching the profile.
        If CurrentCommand.UseShortCut = False Then
            lblDuplicateHotkeyWarning.Visible = False
            Return False
        End If
        ' A profile with no Commands array leaves FoundOne False, so the label is hidden and False
        ' is returned.
        If ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands Is Nothing Then
        Else


            ' The loop index j is a position in Commands, and it is compared with the Tag of the
            ' first selected row in ProfilesMacros.dgMacros, so that row's Tag is expected to hold
            ' the index of the command being edited. Example: editing the command in row Tag 4
            ' with the same shortcut as command 2 stops the loop at j = 2; a match only at j = 4
            ' is the command itself and is ignored.
            For j As Integer = 0 To ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands.Length - 1

                If ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands(j).Inactive Then Continue For
                If Not ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands(j).UseShortCut Then Continue For
                ' Equality is decided by ShortCut.Equals on the whole structure, so the same key
                ' with different modifiers, clicks or key action counts as no match.
                Dim Match = CurrentCommand.ShortCut.Equals(ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands(j).ShortCut)
                If Match Then
                    If ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands(j).UseShortCut And ProfilesMacros.dgMacros.SelectedRows(0).Tag <> j Then
                        FoundOne = True
                        Exit For
                    End If
                End If

            Next
        End If
        If FoundOne Then
            lblDuplicateHotkeyWarning.Visible = True
            Return True
        Else
            lblDuplicateHotkeyWarning.Visible = False
            Return False
        End If


    End Function
    ''' <summary>
    ''' Same scan as FindDuplicateHotkeys but for controller bindings, using
    ''' lblDuplicateControllersWarning and the Controller field. Here the edited command is skipped
    ''' before any other test rather than after a match.
    ''' </summary>
    Private Function FindDuplicateButtons() As Boolean
        Dim FoundOne As Boolean = False
        ' Returns False without touching the warning label when there is no current command or no
        ' selected row in ProfilesMacros.dgMacros. SelectedRows(0) is read in the loop below.
        If CurrentCommand = Nothing Then Return False
        If ProfilesMacros.dgMacros.SelectedRows.Count = 0 Then Return False
        If CurrentCommand.UseController = False Then
            lblDuplicateControllersWarning.Visible = False
            Return False
        End If
        If ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands Is Nothing Then
        Else


            For j As Integer = 0 To ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands.Length - 1
                If ProfilesMacros.dgMacros.SelectedRows(0).Tag = j Then Continue For
                If ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands(j).Inactive Then Continue For
                If Not ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands(j).UseController Then Continue For

                ' Bindings are compared with the = operator on the Controller values; the first
                ' active match ends the loop.
                If CurrentCommand.Controller = ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands(j).Controller Then

                    If ProfilesMacros.CurrentProfiles((ProfilesMacros.CurrentProfileIndex)).Commands(j).UseController Then
                        FoundOne = True
                        Exit For
                    End If

                End If

            Next
        End If
        If FoundOne Then
            lblDuplicateControllersWarning.Visible = True
            Return True
        Else
            lblDuplicateControllersWarning.Visible = False
            Return False
        End If


    End Function
    ''' <summary>
    ''' Shows the shared SetScheduler form modally; any change to the command is left to that form,
    ''' since nothing here reads its result.
    ''' </summary>
    Public Sub btnScheduler_Click(sender As Object, e As EventArgs) Handles btnScheduler.Click

        Dim res = SetScheduler.ShowDialog(Me)
        res = SetScheduler.DialogResult
    End Sub


    ''' <summary>
    ''' EndEdit commits any cell being typed in dgSubComds before the recorder opens or closes, so a
    ''' pending edit is not lost while the form's layout and key handling change.
    ''' </summary>
    Private Sub tsbMacroRecorder_Click(sender As Object, e As EventArgs) Handles tsbMacroRecorder.Click
        dgSubComds.EndEdit()
        If tsbMacroRecorder.Checked Then
            btnStartRecord.Text = "START"
            ' The splitter is set to the recorder panel's height before Panel1 is shown, and the
            ' panel is widened to the grid. KeyPreview is switched off so the form's own key
            ' handlers do not act on keys while global hooks capture them.
            SplitContainer1.SplitterDistance = tlpRecorder.Height
            SplitContainer1.Panel1Collapsed = False
            tlpRecorder.Width = dgSubComds.Width
            Me.KeyPreview = False
            InstallGlobalHookHandlers
        Else
            ' Closing the recorder removes the global hooks first, then restores the title chosen
            ' by AddNew, KeyPreview and btnSave as AcceptButton before collapsing the panel.
            RemoveGlobalHookHandlers()
            If AddNew Then
                Me.Text = "Add new macro" & Title
            Else
                Me.Text = "Edit macro" & Title
            End If

            DisableRecordingIcon()
            Me.KeyPreview = True
            Me.AcceptButton = btnSave
            SplitContainer1.Panel1Collapsed = True
        End If

    End Sub


    ''' <summary>
    ''' Appends one keyboard action from the AddKeyboard dialog. AddKey is set so the dialog runs in
    ''' add mode.
    ''' </summary>
    Private Sub tsbAddKeyboard_Click(sender As Object, e As EventArgs) Handles tsbAddKeyboard.Click
        dgSubComds.EndEdit()
        AddKeyboard.AddKey = True

        IsEditing = True
        Dim result = AddKeyboard.ShowDialog(Me)
        result = AddKeyboard.DialogResult
        If result = DialogResult.OK Then
            With AddKeyboard.KeyBoard
                ' A result with Keys.None and no modifier flags set adds nothing. IsEditing is
                ' cleared before the early exit so it is not left raised.
                If .Key = Keys.None And .Alt = False And .ALTGR = False And .lCTRL = False And .lShift = False And .LWin = False And .rCTRL = False And .lShift = False And .LWin = False And .rCTRL = False And .rShift = False And .RWin = False Then
                    IsEditing = False
                    Exit Sub
                End If

                ' Append pattern used by every handler below: a Nothing array becomes one element
                ' with ReDim (0), otherwise ReDim Preserve to the current Length adds one slot.
                ' For example, Length 3 becomes upper bound 3, Length 4, and the new entry is
                ' index 3.
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else
                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).Keyboard = AddKeyboard.KeyBoard
                ' MacroType is set after the payload and pairs with the Keyboard field filled on
                ' the line above. UpdateMe is then called with True as its first argument, as in
                ' every handler that appends here.
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 1
                UpdateMe(True, False)
            End With
        End If
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Only sets AddNew on AddMouse and shows it modally; this handler does not change MacroActions
    ''' itself.
    ''' </summary>
    Private Sub tsbAddMouse_Click(sender As Object, e As EventArgs) Handles tsbAddMouse.Click
        dgSubComds.EndEdit()
        AddMouse.AddNew = True
        IsEditing = True
        AddMouse.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsbAddPause_Click(sender As Object, e As EventArgs) Handles tsbAddPause.Click
        dgSubComds.EndEdit()
        AddPause.AddNew = True
        IsEditing = True
        AddPause.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmMakeWinTopMost_Click(sender As Object, e As EventArgs) Handles tsmAddMakeWinTopMost.Click
        AddFindWindowAndActivate.AddNew = True
        IsEditing = True
        AddFindWindowAndActivate.ShowDialog(Me)
        IsEditing = False
    End Sub

    ''' <summary>
    ''' AddStartStop is one form reused by several menu items, so its caption and prompt are set on
    ''' every call. The chosen option comes back through its Tag, converted to Short, and is stored
    ''' in the field matching this menu item.
    ''' </summary>
    Private Sub tsmAddStartStopListen_Click(sender As Object, e As EventArgs) Handles tsmAddStartStopListen.Click

        IsEditing = True
        With AddStartStop
            .Text = "Add Start/stop listen action"
            .lblPrompt.Text = "Select start, stop or toggle listen"
            Dim res = .ShowDialog(Me)
            If res = Windows.Forms.DialogResult.OK Then
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else

                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If
                ' The Tag value is written into StartStopListen, and MacroType 5 marks which field
                ' of the entry holds it.
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).StartStopListen = CType(.Tag, Short)
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 5
                UpdateMe(True, False)
            End If

        End With
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Same AddStartStop flow as above, storing the choice in StartStopExecute with MacroType 6.
    ''' </summary>
    Private Sub StartStopExecutingMacrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmAddStartStopExecute.Click
        IsEditing = True
        With AddStartStop
            .Text = "Add start/stop execute macros"
            .lblPrompt.Text = "Select start, stop or toggle execute macros"
            Dim res = .ShowDialog(Me)
            If res = Windows.Forms.DialogResult.OK Then
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else

                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).StartStopExecute = CType(.Tag, Short)
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 6
                UpdateMe(True, False)
            End If

        End With
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Same AddStartStop flow, storing the choice in StartStopAutoProfile with MacroType 7.
    ''' </summary>
    Private Sub tsmStartStopAutoSwtiching_Click(sender As Object, e As EventArgs) Handles tsmAddStartStopAutoSwtiching.Click
        IsEditing = True
        With AddStartStop
            .Text = "Add Start/Stop Auto Profile Switch"
            .lblPrompt.Text = "Select Start, Stop or Toggle Auto Profile Switch"
            Dim res = .ShowDialog(Me)
            If res = Windows.Forms.DialogResult.OK Then
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else

                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).StartStopAutoProfile = CType(.Tag, Short)
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 7
                UpdateMe(True, False)
            End If

        End With
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Same AddStartStop flow, storing the choice in StartStopShortCuts with MacroType 8.
    ''' </summary>
    Private Sub tsmAddChangeKeyboardShortcuts_Click(sender As Object, e As EventArgs) Handles tsmAddChangeKeyboardShortcuts.Click
        IsEditing = True
        With AddStartStop
            .Text = "Add Enable/Disable ShortCuts"
            .lblPrompt.Text = "Select Enable, Disable or Toggle ShortCut"
            Dim res = .ShowDialog(Me)
            If res = Windows.Forms.DialogResult.OK Then
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else

                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).StartStopShortCuts = CType(.Tag, Short)
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 8
                UpdateMe(True, False)
            End If

        End With
        IsEditing = False
    End Sub

    Private Sub tsmAddWaitForWin_Click(sender As Object, e As EventArgs) Handles tsmAddWaitForWin.Click
        AddWaitForWindow.AddNew = True
        IsEditing = True
        AddWaitForWindow.ShowDialog(Me)
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Appends an entry that carries only a MacroType of 10, with no dialog and no setting of its
    ''' own.
    ''' </summary>
    Private Sub addAbortMacros_Click(sender As Object, e As EventArgs) Handles addAbortMacros.Click
        IsEditing = True
        If CurrentCommand.MacroActions Is Nothing Then
            ReDim CurrentCommand.MacroActions(0)
        Else
            ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
        End If
        CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 10
        UpdateMe(True, False)
        IsEditing = False

    End Sub

    Private Sub tsmCloseWindow_Click(sender As Object, e As EventArgs) Handles tsmCloseWindow.Click
        AddCloseWindow.AddNew = True
        IsEditing = True
        AddCloseWindow.ShowDialog(Me)
        IsEditing = False
    End Sub

    ''' <summary>
    ''' AddMiniMaxiMain returns its choice through its Tag, like AddStartStop. Only an OK result
    ''' appends an entry with MinRestToggleVM and MacroType 9.
    ''' </summary>
    Private Sub tsmMinimizeAppWindow_Click(sender As Object, e As EventArgs) Handles tsmMinimizeAppWindow.Click
        AddMiniMaxiMain.AddNew = True
        IsEditing = True
        Dim res = AddMiniMaxiMain.ShowDialog(Me)
        If res = Windows.Forms.DialogResult.OK Then
            If CurrentCommand.MacroActions Is Nothing Then
                ReDim CurrentCommand.MacroActions(0)
            Else

                ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
            End If
            CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MinRestToggleVM = CType(AddMiniMaxiMain.Tag, Short)
            CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 9
            UpdateMe(True, False)
        End If
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Same AddStartStop flow, storing the choice in StartStopScheduler with MacroType 13.
    ''' </summary>
    Private Sub StartstopschedulerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartstopschedulerToolStripMenuItem.Click
        IsEditing = True
        With AddStartStop
            .Text = "Add Start/stop scheduler action"
            .lblPrompt.Text = "Select start, stop or toggle scheduler"
            Dim res = .ShowDialog(Me)
            If res = Windows.Forms.DialogResult.OK Then
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else

                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).StartStopScheduler = CType(.Tag, Short)
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 13
                UpdateMe(True, False)
            End If

        End With
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Same AddStartStop flow, storing the choice in StartStopIgnoreCommands with MacroType 14.
    ''' </summary>
    Private Sub tsmAddStartStopIgnoreCommands_Click(sender As Object, e As EventArgs) Handles tsmAddStartStopIgnoreCommands.Click
        IsEditing = True
        With AddStartStop
            .Text = "Add Start/stop ignore commands action"
            .lblPrompt.Text = "Select start, stop or toggle ignore commands"
            Dim res = .ShowDialog(Me)
            If res = Windows.Forms.DialogResult.OK Then
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else

                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).StartStopIgnoreCommands = CType(.Tag, Short)
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 14
                UpdateMe(True, False)
            End If

        End With
        IsEditing = False
    End Sub

    Private Sub tsmAddKillProcess_Click(sender As Object, e As EventArgs) Handles tsmAddKillProcess.Click
        AddKillProcess.AddNew = True
        IsEditing = True
        AddKillProcess.ShowDialog(Me)
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Same AddStartStop flow, storing the choice in StartStopControllers with MacroType 18.
    ''' </summary>
    Private Sub tsmAddChangeControllers_Click(sender As Object, e As EventArgs) Handles tsmAddChangeControllers.Click
        IsEditing = True
        With AddStartStop
            .Text = "Add Enable/Disable Controllers"
            .lblPrompt.Text = "Select Enable, Disable or Toggle Controllers"
            Dim res = .ShowDialog(Me)
            If res = Windows.Forms.DialogResult.OK Then
                If CurrentCommand.MacroActions Is Nothing Then
                    ReDim CurrentCommand.MacroActions(0)
                Else

                    ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
                End If
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).StartStopControllers = CType(.Tag, Short)
                CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 18
                UpdateMe(True, False)
            End If

        End With
        IsEditing = False
    End Sub


    Private Sub tsmChangeRecognizerEngine_Click(sender As Object, e As EventArgs) Handles tsmChangeRecognizerEngine.Click
        AddChangeRecognition.AddNew = True
        IsEditing = True
        AddChangeRecognition.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddSwitchProfile_Click(sender As Object, e As EventArgs) Handles tsmAddSwitchProfile.Click
        AddSwitchProfile.AddNew = True
        IsEditing = True
        AddSwitchProfile.ShowDialog(Me)
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Appends an entry with MacroType 21 and no further fields, without opening a dialog.
    ''' </summary>
    Private Sub tsmAbortThisMacro_Click(sender As Object, e As EventArgs) Handles tsmAbortThisMacro.Click
        IsEditing = True
        If CurrentCommand.MacroActions Is Nothing Then
            ReDim CurrentCommand.MacroActions(0)
        Else
            ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
        End If
        CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 21
        UpdateMe(True, False)
        IsEditing = False
    End Sub

    Private Sub tsmAddRunOtherMacro_Click(sender As Object, e As EventArgs) Handles tsmAddRunOtherMacro.Click
        AddRunOtherMacro.AddNew = True
        IsEditing = True
        AddRunOtherMacro.ShowDialog(Me)
        IsEditing = False
    End Sub

    ''' <summary>
    ''' Appends an entry with MacroType 23 and no further fields; as with the other dialog-free
    ''' entries, it is added at the end of the list and UpdateMe is called at once.
    ''' </summary>
    Private Sub StopSoundToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopSoundToolStripMenuItem.Click
        IsEditing = True
        If CurrentCommand.MacroActions Is Nothing Then
            ReDim CurrentCommand.MacroActions(0)
        Else
            ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
        End If
        CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1).MacroType = 23
        UpdateMe(True, False)
        IsEditing = False

    End Sub

End Class
