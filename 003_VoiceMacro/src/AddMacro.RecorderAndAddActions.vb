' Recorder and step-adding part of the macro editor form. The recorder attaches its handlers to
' GlobalHookMonitor.AddHook once, as HandlerKeys and HandlerMouse record, and removing them first
' stops any running recording. The START/STOP caption of btnStartRecord is the shared state that
' says whether input is being recorded. Starting sets the pause and pointer baselines, the poll
' timer and the blinking tray icon, and stopping turns these off again. Steps with no settings are
' appended by AddActionWithoutDialog and placed by UpdateMe. The rest open a dialog, the Goto one
' only when the macro has a label, with AddNew set and IsEditing held True until ShowDialog
' returns; dialogs such as AddIfElseIf and AddLoop then store the step themselves.
Partial Public Class AddMacro
    Inherits System.Windows.Forms.Form

#Region "Recorder"

    ''' <summary>
    ''' Attaches the recorder's handlers to the display-wide hook. HandlerKeys and HandlerMouse
    ''' record what is attached, so a second call attaches nothing twice.
    ''' </summary>
    Private Sub InstallGlobalHookHandlers()
        If Not HandlerKeys Then
            AddHandler GlobalHookMonitor.AddHook.KeyDown, AddressOf AddHook_KeyDown
            AddHandler GlobalHookMonitor.AddHook.KeyUp, AddressOf AddHook_KeyUp
            AddHandler GlobalHookMonitor.AddHook.KeyPress, AddressOf AddHook_KeyPress
            HandlerKeys = True
        End If
        If Not HandlerMouse Then
            AddHandler GlobalHookMonitor.AddHook.MouseMove, AddressOf AddHook_MouseMove
            AddHandler GlobalHookMonitor.AddHook.MouseClick, AddressOf AddHook_MouseClick
            AddHandler GlobalHookMonitor.AddHook.MouseDown, AddressOf AddHook_MouseDown
            AddHandler GlobalHookMonitor.AddHook.MouseUp, AddressOf AddHook_MouseUp
            AddHandler GlobalHookMonitor.AddHook.MouseWheel, AddressOf AddHook_MouseWheel
            HandlerMouse = True
        End If
    End Sub

    ''' <summary>
    ''' Detaches what InstallGlobalHookHandlers attached. Without the hook nothing more can be
    ''' recorded, so a running recording is stopped first.
    ''' </summary>
    Private Sub RemoveGlobalHookHandlers()
        ' With the caption reading STOP, btnStartRecord_Click takes its stop branch, which also
        ' turns off the poll timer and the tray blinking, so nothing keeps polling once the hook
        ' is gone.
        If btnStartRecord.Text = "STOP" Then btnStartRecord_Click(Me, Nothing)
        If HandlerKeys Then
            ' RemoveHandler must name the same methods AddHandler used; clearing the flags lets a
            ' later InstallGlobalHookHandlers attach them again.
            RemoveHandler GlobalHookMonitor.AddHook.KeyDown, AddressOf AddHook_KeyDown
            RemoveHandler GlobalHookMonitor.AddHook.KeyUp, AddressOf AddHook_KeyUp
            RemoveHandler GlobalHookMonitor.AddHook.KeyPress, AddressOf AddHook_KeyPress
            HandlerKeys = False
        End If
        If HandlerMouse Then
            RemoveHandler GlobalHookMonitor.AddHook.MouseMove, AddressOf AddHook_MouseMove
            RemoveHandler GlobalHookMonitor.AddHook.MouseClick, AddressOf AddHook_MouseClick
            RemoveHandler GlobalHookMonitor.AddHook.MouseDown, AddressOf AddHook_MouseDown
            RemoveHandler GlobalHookMonitor.AddHook.MouseUp, AddressOf AddHook_MouseUp
            RemoveHandler GlobalHookMonitor.AddHook.MouseWheel, AddressOf AddHook_MouseWheel
            HandlerMouse = False
        End If
    End Sub

    ''' <summary>
    ''' START begins storing the hooked input as actions (RecCommand stores only while the button
    ''' reads "STOP"), STOP ends it. CapsLock does the same through AddHook_KeyDown.
    ''' </summary>
    Sub btnStartRecord_Click(sender As Object, e As EventArgs) Handles btnStartRecord.Click
        ' The caption is the only record here of whether a recording runs: this handler,
        ' RemoveGlobalHookHandlers, cbKeysOnly_CheckedChanged and RecCommand all test it, so the
        ' captions and those tests must change together.
        If btnStartRecord.Text = "START" Then
            ' Commits a cell still being edited in the step list before recorded steps start
            ' arriving.
            dgSubComds.EndEdit()
            ' The first real-time pause counts from now, and the pointer's place now is no move.
            lastchangetime = DateTime.Now.Ticks
            lastmousepos = MousePosition
            btnStartRecord.Text = "STOP"
            ' A recorded Enter must not press Ok.
            AcceptButton = Nothing
            ' nudRealTime is the pointer poll rate in seconds.
            TimerRecorderPoll.Interval = CInt(nudRealTime.Value * 1000)
            ' Interval was just converted from seconds to milliseconds, so 0.5 gives 500. With
            ' Keys only ticked the pointer is not polled, and cbKeysOnly_CheckedChanged can change
            ' this during a recording.
            TimerRecorderPoll.Enabled = Not cbKeysOnly.Checked
            ' The tray icon blinks while recording; DisableRecordingIcon ends it.
            Main.NotifyIcon1.Visible = True
            Main.TimerRecord.Enabled = True
        Else
            TimerRecorderPoll.Enabled = False
            ' The caption goes back before the icon is reset, so input arriving meanwhile is no
            ' longer stored by RecCommand.
            btnStartRecord.Text = "START"
            DisableRecordingIcon()
        End If
    End Sub

    Private Sub cbKeysOnly_CheckedChanged(sender As Object, e As EventArgs) Handles cbKeysOnly.CheckedChanged
        ' The mouse options and the pointer poll apply only while the mouse is recorded too.
        cbRelativeWinPos.Enabled = Not cbKeysOnly.Checked
        cbWindowCorner.Enabled = Not cbKeysOnly.Checked
        nudRealTime.Enabled = Not cbKeysOnly.Checked
        ' The poll runs only while recording and recording the mouse, so ticking Keys only in the
        ' middle of a recording stops it at once and unticking restarts it.
        TimerRecorderPoll.Enabled = btnStartRecord.Text = "STOP" And Not cbKeysOnly.Checked
    End Sub

    ''' <summary>Closes the recorder panel the way its button does, when it is open.</summary>
    Private Sub CloseRecorder()
        ' Does nothing when the panel is already closed, so calling it twice is harmless.
        If Not tsbMacroRecorder.Checked Then Return
        ' Unchecked first, then the button's own click handler runs, so closing takes the same
        ' path as a user click on the checked button.
        tsbMacroRecorder.Checked = False
        tsbMacroRecorder_Click(Me, Nothing)
    End Sub

#End Region

#Region "Add actions"

    ''' <summary>
    ''' Appends an action that has no dialog of its own; UpdateMe moves it below the selected row
    ''' and selects it.
    ''' </summary>
    Private Sub AddActionWithoutDialog(ByVal action As Main.MacroAction)
        ' IsEditing is True while the array grows and UpdateMe redraws the list, and False again
        ' afterwards.
        IsEditing = True
        If CurrentCommand.MacroActions Is Nothing Then
            ReDim CurrentCommand.MacroActions(0)
        Else
            ' The old Length as the new upper bound adds one element: 5 steps become 6, and the
            ' new action lands at index 5.
            ReDim Preserve CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length)
        End If
        CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1) = action
        ' True tells UpdateMe that a step was added rather than edited, the same argument the
        ' dialogs pass from their AddNew flag.
        UpdateMe(True, False)
        IsEditing = False
    End Sub

    Private Sub addAbortMacrosProfile_Click(sender As Object, e As EventArgs) Handles addAbortMacrosProfile.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.AbortProfile})
    End Sub

    Private Sub tsmAddCopyClipboard_Click(sender As Object, e As EventArgs) Handles tsmAddCopyClipboard.Click
        ' Copy and paste share one step type; Clipboard 0 makes the copy step here, and 1 the
        ' paste step below.
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ClipboardCopyPaste, .Clipboard = 0})
    End Sub

    Private Sub tsmPasteClipboard_Click(sender As Object, e As EventArgs) Handles tsmPasteClipboard.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ClipboardCopyPaste, .Clipboard = 1})
    End Sub

    Private Sub tsmAddElse_Click(sender As Object, e As EventArgs) Handles tsmAddElse.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ConditionElse})
    End Sub

    Private Sub tsmAddEndIf_Click(sender As Object, e As EventArgs) Handles tsmAddEndIf.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ConditionEnd})
    End Sub

    Private Sub tsmLoopEnd_Click(sender As Object, e As EventArgs) Handles tsmLoopEnd.Click
        ' A loop end is a Loop step with LoopStartStop False; AddLoop writes the matching start
        ' with True.
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.Loop, .LoopAction = New Main.LoopAction With {.LoopStartStop = False}})
    End Sub

    Private Sub tsmExitLoop_Click(sender As Object, e As EventArgs) Handles tsmExitLoop.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ExitLoop})
    End Sub

    Private Sub tsmContinue_Click(sender As Object, e As EventArgs) Handles tsmContinue.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ContinueLoop})
    End Sub

    Private Sub tsmExitMacro_Click(sender As Object, e As EventArgs) Handles tsmExitMacro.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ExitMacro})
    End Sub

    Private Sub tsmAddOnTimeOut_Click(sender As Object, e As EventArgs) Handles tsmAddOnTimeOut.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.OnTimeOut})
    End Sub

    Private Sub tsmEndOnTimeOut_Click(sender As Object, e As EventArgs) Handles tsmEndOnTimeOut.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.EndOnTimeOut})
    End Sub

    Private Sub tsmToggleOn_Click(sender As Object, e As EventArgs) Handles tsmToggleOn.Click
        ' checkToggleCount receives the state being added, 1 on or 0 off, and a True result
        ' cancels the add.
        If checkToggleCount(1) Then Exit Sub
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ToggleOnOff, .Toggle = New Main.ToggleAction With {.ToggleOnOff = 1}})
    End Sub

    Private Sub tsmToggleOff_Click(sender As Object, e As EventArgs) Handles tsmToggleOff.Click
        If checkToggleCount(0) Then Exit Sub
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ToggleOnOff, .Toggle = New Main.ToggleAction With {.ToggleOnOff = 0}})
    End Sub

    Private Sub tsmAddRotate_Click(sender As Object, e As EventArgs) Handles tsmAddRotate.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.Rotate})
    End Sub

    Private Sub tsmRotateEnd_Click(sender As Object, e As EventArgs) Handles tsmRotateEnd.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.RotateEnd})
    End Sub

    Private Sub tsmAddResetAllToggleRotateStates_Click(sender As Object, e As EventArgs) Handles tsmAddResetAllToggleRotateStates.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.ResetAllToggleRotate})
    End Sub

    Private Sub tsmBlockInputOn_Click(sender As Object, e As EventArgs) Handles tsmBlockInputOn.Click
        ' One BlockInput type serves both menu items; the BlockInput field True makes the on step
        ' and False the off step.
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.BlockInput, .BlockInput = True})
    End Sub

    Private Sub tsmBlockInputOff_Click(sender As Object, e As EventArgs) Handles tsmBlockInputOff.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.BlockInput, .BlockInput = False})
    End Sub

    ''' <summary>Adds a comment and opens it for editing in place, as btnEdit does.</summary>
    Private Sub tsmAddInsertComment_Click(sender As Object, e As EventArgs) Handles tsmAddInsertComment.Click
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.Comment, .Comment = ""})
        ' Deferred until the menu has closed, so the cell editor gets the keyboard focus.
        BeginInvoke(New EventHandler(AddressOf btnEdit_Click), Me, Nothing)
    End Sub

    ''' <summary>
    ''' Adds a label with the first free name "Label1", "Label2"… and opens it for editing in
    ''' place, as btnEdit does.
    ''' </summary>
    Private Sub tsmInsertLabel_Click(sender As Object, e As EventArgs) Handles tsmInsertLabel.Click
        ' Names of the labels already in the macro; steps of other types are skipped.
        Dim labels As New List(Of String)
        If CurrentCommand.MacroActions IsNot Nothing Then
            For Each a As Main.MacroAction In CurrentCommand.MacroActions
                If a.MacroType = Main.MacroType.Label Then labels.Add(a.Label)
            Next
        End If
        ' Smallest free number from 1 upward: with Label1 and Label3 present, n stops at 2.
        ' Contains compares exactly, so a label named label1 does not block Label1.
        Dim n As Integer = 1
        While labels.Contains("Label" & n)
            n += 1
        End While
        AddActionWithoutDialog(New Main.MacroAction With {.MacroType = Main.MacroType.Label, .Label = "Label" & n})
        BeginInvoke(New EventHandler(AddressOf btnEdit_Click), Me, Nothing)
    End Sub

    Private Sub tsmAddChangeDisplayStyle_Click(sender As Object, e As EventArgs) Handles tsmAddChangeDisplayStyle.Click
        ' The dialogs are used through their default form instances, so AddNew is set before each
        ' showing; left False, a dialog such as AddIfElseIf would overwrite the selected row
        ' instead of adding one.
        AddChangeDisplayStyle.AddNew = True
        ' IsEditing stays True for the whole modal showing and is cleared once ShowDialog returns,
        ' as in AddActionWithoutDialog; the menu handlers below repeat this pattern.
        IsEditing = True
        AddChangeDisplayStyle.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddChangeTargetWin_Click(sender As Object, e As EventArgs) Handles tsmAddChangeTargetWin.Click
        AddChangeTargetWindow.AddNew = True
        IsEditing = True
        AddChangeTargetWindow.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddChangeWinTitle_Click(sender As Object, e As EventArgs) Handles tsmAddChangeWinTitle.Click
        AddChangeWinTitle.AddNew = True
        IsEditing = True
        AddChangeWinTitle.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddExecuteFile_Click(sender As Object, e As EventArgs) Handles tsmAddExecuteFile.Click
        AddOpenFile.AddNew = True
        IsEditing = True
        AddOpenFile.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddIfElseIf_Click(sender As Object, e As EventArgs) Handles tsmAddIfElseIf.Click
        AddIfElseIf.AddNew = True
        IsEditing = True
        AddIfElseIf.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddInsertText_Click(sender As Object, e As EventArgs) Handles tsmAddInsertText.Click
        AddText.AddNew = True
        IsEditing = True
        AddText.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddLoop_Click(sender As Object, e As EventArgs) Handles tsmAddLoop.Click
        AddLoop.AddNew = True
        IsEditing = True
        AddLoop.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddPlaySound_Click(sender As Object, e As EventArgs) Handles tsmAddPlaySound.Click
        AddPlaySound.AddNew = True
        IsEditing = True
        AddPlaySound.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddResizeMoveWindow_Click(sender As Object, e As EventArgs) Handles tsmAddResizeMoveWindow.Click
        AddResizeMoveWindow.AddNew = True
        IsEditing = True
        AddResizeMoveWindow.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddSendToPlugin_Click(sender As Object, e As EventArgs) Handles tsmAddSendToPlugin.Click
        AddSendToPlugin.AddNew = True
        IsEditing = True
        AddSendToPlugin.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddSetState_Click(sender As Object, e As EventArgs) Handles tsmAddSetState.Click
        AddSetState.AddNew = True
        IsEditing = True
        AddSetState.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddShowDialog_Click(sender As Object, e As EventArgs) Handles tsmAddShowDialog.Click
        AddDialog.AddNew = True
        IsEditing = True
        AddDialog.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddShowOSD_Click(sender As Object, e As EventArgs) Handles tsmAddShowOSD.Click
        AddOSD.AddNew = True
        IsEditing = True
        AddOSD.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddSpeakText_Click(sender As Object, e As EventArgs) Handles tsmAddSpeakText.Click
        AddSpeakText.AddNew = True
        IsEditing = True
        AddSpeakText.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddWaitForPixel_Click(sender As Object, e As EventArgs) Handles tsmAddWaitForPixel.Click
        AddWaitForPixel.AddNew = True
        IsEditing = True
        AddWaitForPixel.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmAddWriteToLog_Click(sender As Object, e As EventArgs) Handles tsmAddWriteToLog.Click
        AddWriteToLog.AddNew = True
        IsEditing = True
        AddWriteToLog.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmGetKeyState_Click(sender As Object, e As EventArgs) Handles tsmGetKeyState.Click
        AddGetKeyState.AddNew = True
        IsEditing = True
        AddGetKeyState.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmGotoLabel_Click(sender As Object, e As EventArgs) Handles tsmGotoLabel.Click
        ' As when editing, the dialog opens only when the macro has a label to go to.
        If AddGoto.updateLabels() Then
            AddGoto.AddNew = True
            IsEditing = True
            AddGoto.ShowDialog(Me)
            IsEditing = False
        End If
    End Sub

    Private Sub tsmHideOSD_Click(sender As Object, e As EventArgs) Handles tsmHideOSD.Click
        AddHideOSD.AddNew = True
        IsEditing = True
        AddHideOSD.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmSendVirtualKeys_Click(sender As Object, e As EventArgs) Handles tsmSendVirtualKeys.Click
        AddSendVirtualKeys.AddNew = True
        IsEditing = True
        AddSendVirtualKeys.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmSetVariable_Click(sender As Object, e As EventArgs) Handles tsmSetVariable.Click
        AddSetVariable.AddNew = True
        IsEditing = True
        AddSetVariable.ShowDialog(Me)
        IsEditing = False
    End Sub

    Private Sub tsmShowUI_Click(sender As Object, e As EventArgs) Handles tsmShowUI.Click
        AddShowUI.AddNew = True
        IsEditing = True
        AddShowUI.ShowDialog(Me)
        IsEditing = False
    End Sub

    ''' <summary>
    ''' The result of ShowDialog is not read here; whether a step gets stored is left to the dialog
    ''' itself.
    ''' </summary>
    Private Sub tsmSpeechToText_Click(sender As Object, e As EventArgs) Handles tsmSpeechToText.Click
        AddSpeechToText.AddNew = True
        IsEditing = True
        AddSpeechToText.ShowDialog(Me)
        IsEditing = False
    End Sub

#End Region

End Class
