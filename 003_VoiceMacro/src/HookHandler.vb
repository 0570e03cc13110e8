' Watches global keyboard and mouse hook events, matches each one against an array of configured
' hotkeys, and asks the owning Main form to run the bound command. StartHandlers subscribes to the
' hook events and then blocks in a message-pumping loop. It subscribes to mouse button and wheel
' events only when some hotkey needs them, and it re-subscribes whenever
' GlobalHookMonitor.CheckRestartHook.RestartHook is raised. The key handlers keep eight left/right
' modifier flags: KeyDown sets a flag before matching and KeyUp clears it only after matching, and
' the mouse handlers compare the same flags through CheckMouseHotkeyModifier. Per-hotkey state in
' the shared array (Clicked, DoubleClickTimer, HasPressed, IsHandled) carries multi-click counting
' and press/release pairing across events, and a match is reported through f.Invoke with the
' profile index, the command index and a direction code.
Imports VoiceMacro.Main
Public Class HookHandler

    ''' <summary>
    ''' Hotkey table shared with the caller. The handlers read its triggers and also write per-entry
    ''' counters into its elements, and its order decides which entry acts when several entries
    ''' match the same input.
    ''' </summary>
    Private CurrentHotkeys() As HotkeyCollection
    ''' <summary>
    ''' Summary of which mouse buttons and scroll directions any hotkey uses, built by
    ''' SetShortCutMouseQuickCheck, so the mouse handlers can drop unused events before scanning the
    ''' whole table.
    ''' </summary>
    Private _ShortCutQuickCheck As ShortCutQuickCheck
    ''' <summary>
    ''' Double-click time in milliseconds, read once at construction. Multiplied by 10000 it becomes
    ''' DateTime ticks of 100 ns: for example, 500 ms gives 5,000,000 ticks for the double-click
    ''' window and 7,500,000 ticks with the 15000 factor used for triple clicks.
    ''' </summary>
    Private dclcktime As Integer = SystemInformation.DoubleClickTime
    ''' <summary>
    ''' Live modifier state maintained by the key handlers. The names without the r prefix track the
    ''' left keys and the r-prefixed ones track the right keys; rALTpressed follows the right Menu
    ''' key and is compared against ShortCut.ALTGR.
    ''' </summary>
    Private SHIFTpressed, ALTpressed, CTRLpressed, WINpressed, rSHIFTpressed, rALTpressed, rCTRLpressed, rWINpressed As Boolean
    ''' <summary>
    ''' This flag and the two below record which subscriptions exist, so RemoveHandlers detaches
    ''' only what StartHandlers attached.
    ''' </summary>
    Private KeyboardHandlerInstalled As Boolean = False
    Private MouseButtonHandlersInstalled As Boolean = False
    Private MouseScrollHandlersInstalled As Boolean = False
    ''' <summary>
    ''' Owning form. It is checked for AppIsClosing and used to invoke ProcessHotKeyEvent on each
    ''' match.
    ''' </summary>
    Private f As Main

    Public Sub New(ByVal _CurrentHotkeys() As HotkeyCollection, ByRef _f As Main)
        SHIFTpressed = False
        ALTpressed = False
        CTRLpressed = False
        WINpressed = False
        rSHIFTpressed = False
        rALTpressed = False
        rCTRLpressed = False
        rWINpressed = False
        f = _f
        CurrentHotkeys = _CurrentHotkeys
        ' The mouse quick check is built here from the table once; the restart path in
        ' StartHandlers does not rebuild it.
        SetShortCutMouseQuickCheck(False)
    End Sub

    ''' <summary>
    ''' Does not return while the hooks run, so the caller must run it on a thread dedicated to it.
    ''' It returns only after an exception inside the loop.
    ''' </summary>
    Public Sub StartHandlers()
' Target of the restart path: jumping here re-adds every handler after RemoveHandlers has detached
' them all.
StartHandlers:
        'start keyboard handlers
        AddHandler GlobalHookMonitor.AddHook.KeyDown, AddressOf AddHook_KeyDown
        AddHandler GlobalHookMonitor.AddHook.KeyUp, AddressOf AddHook_KeyUp
        KeyboardHandlerInstalled = True
        ' With no table, only the keyboard handlers are attached, and they do nothing beyond
        ' tracking modifiers.
        If CurrentHotkeys Is Nothing = False Then
            Dim hasmousetriggers As Boolean = False
            Dim hasscrolltriggers As Boolean = False
            ' This single pass decides whether any hotkey uses a button trigger or a wheel
            ' trigger; if none does, that kind of mouse event is never subscribed.
            For f1 As Integer = 0 To CurrentHotkeys.Length - 1
                With CurrentHotkeys(f1).ShortCut
                    If .lButton = True Or .rButton = True Or .mButton = True Or .xButton1 = True Or .xButton2 = True Then
                        hasmousetriggers = True
                    End If
                    If .ScrollUp = True Or .ScrollDown = True Or .ScrollLeft = True Or .ScrollRight = True Then
                        hasscrolltriggers = True
                    End If
                End With
            Next
            'start mouse handlers
            If hasmousetriggers = True Then
                MouseButtonHandlersInstalled = True
                AddHandler GlobalHookMonitor.AddHook.MouseDown, AddressOf AddHook_MouseDown
                AddHandler GlobalHookMonitor.AddHook.MouseUp, AddressOf AddHook_MouseUp
            End If
            If hasscrolltriggers = True Then
                MouseScrollHandlersInstalled = True
                AddHandler GlobalHookMonitor.AddHook.MouseWheel, AddressOf AddHook_MouseWheel
            End If
        End If

        ' Keeps the thread alive, pumping messages with DoEvents and polling the restart flag
        ' about once per millisecond.
        While 1 = 1
            Try
                Application.DoEvents()
                System.Threading.Thread.Sleep(1)
                ' The flag is cleared first so each request causes exactly one restart. The
                ' handlers are then detached, the loop waits one second, and control jumps back to
                ' re-subscribe.
                If GlobalHookMonitor.CheckRestartHook.RestartHook = True Then
                    GlobalHookMonitor.CheckRestartHook.RestartHook = False
                    RemoveHandlers()
                    System.Threading.Thread.Sleep(1000)
                    Application.DoEvents()
                    GoTo StartHandlers
                End If
            Catch ex As Exception
                RemoveHandlers()
                Exit Sub
            End Try
        End While
    End Sub

    Private Sub RemoveHandlers()
        ' Each group sits in its own Try so that a failure removing the keyboard handlers still
        ' lets the mouse handlers be removed. Each flag is cleared before its removal, so a
        ' repeated call removes nothing twice.
        Try
            If KeyboardHandlerInstalled = True Then
                KeyboardHandlerInstalled = False
                RemoveHandler GlobalHookMonitor.AddHook.KeyDown, AddressOf AddHook_KeyDown
                RemoveHandler GlobalHookMonitor.AddHook.KeyUp, AddressOf AddHook_KeyUp
            End If
        Catch ex As Exception
        End Try
        Try
            If MouseButtonHandlersInstalled = True Then
                MouseButtonHandlersInstalled = False
                RemoveHandler GlobalHookMonitor.AddHook.MouseDown, AddressOf AddHook_MouseDown
                RemoveHandler GlobalHookMonitor.AddHook.MouseUp, AddressOf AddHook_MouseUp
            End If
            If MouseScrollHandlersInstalled = True Then
                MouseScrollHandlersInstalled = False
                RemoveHandler GlobalHookMonitor.AddHook.MouseWheel, AddressOf AddHook_MouseWheel
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when Key is equal and, unless the hotkey or the caller ignores modifiers,
    ''' all eight modifier flags are exactly equal. So Ctrl+A does not match a press of
    ''' Ctrl+Shift+A, and Key is compared even when modifiers are ignored.
    ''' </summary>
    Private Function compareHotkey(ByRef hotkey As ShortCut, ByRef pressedkey As ShortCut, Optional ByVal ignoreModifiers As Boolean = False) As Boolean
        If hotkey.IgnoreModifiers = False And ignoreModifiers = False Then
            If hotkey.lShift <> pressedkey.lShift Then Return False
            If hotkey.rShift <> pressedkey.rShift Then Return False
            If hotkey.lCTRL <> pressedkey.lCTRL Then Return False
            If hotkey.Alt <> pressedkey.Alt Then Return False
            If hotkey.ALTGR <> pressedkey.ALTGR Then Return False
            If hotkey.rCTRL <> pressedkey.rCTRL Then Return False
            If hotkey.RWin <> pressedkey.RWin Then Return False
            If hotkey.LWin <> pressedkey.LWin Then Return False
        End If
        If hotkey.Key <> pressedkey.Key Then Return False
        Return True
    End Function

    <DebuggerStepThrough>
    Private Sub AddHook_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' The flag is set before the key is built, so pressing a modifier is itself matched with
        ' the updated flags and Key = Keys.None.
        Select Case e.KeyCode
            Case Keys.LShiftKey
                SHIFTpressed = True
            Case Keys.LMenu
                ALTpressed = True
            Case Keys.LControlKey
                CTRLpressed = True
            Case Keys.LWin
                WINpressed = True
            Case Keys.RShiftKey
                rSHIFTpressed = True
            Case Keys.RMenu
                rALTpressed = True
            Case Keys.RControlKey
                rCTRLpressed = True
            Case Keys.RWin
                rWINpressed = True
        End Select
        If CurrentHotkeys Is Nothing = False Then
            Dim key As New ShortCut
            key.lShift = SHIFTpressed
            key.Alt = ALTpressed
            key.lCTRL = CTRLpressed
            key.LWin = WINpressed
            key.rShift = rSHIFTpressed
            key.ALTGR = rALTpressed
            key.rCTRL = rCTRLpressed
            key.RWin = rWINpressed
            key.Key = Keys.None
            ' And binds tighter than Or, so this reads < 91 Or (> 92 And < 160) Or > 165. Codes
            ' 91–92 (Keys.LWin, Keys.RWin) and 160–165 (left/right Shift, Control and Menu) leave
            ' Key at Keys.None, so a modifier press is described only by its flags.
            If e.KeyCode < 91 Or e.KeyCode > 92 And e.KeyCode < 160 Or e.KeyCode > 165 Then
                key.Key = e.KeyCode
            End If
            Dim i As Integer
            ' Scan rule: an entry that does not match keeps the scan going. After a match the scan
            ' stops, unless that entry's HasMoreOfThis is set, so normally only the first matching
            ' entry acts. Mouse entries are skipped without changing the state.
            Dim IsInSearchSession As Boolean = True
            For i = 0 To CurrentHotkeys.Length - 1
                If IsInSearchSession = False Then Exit For
                If CurrentHotkeys(i).IsMouse Then Continue For
                ' The scan is assumed to stop here; it is set back to True below on a miss or when
                ' HasMoreOfThis is set. Because of this, a Continue For in the click logic ends
                ' the scan unless HasMoreOfThis is set.
                IsInSearchSession = False
                If compareHotkey(CurrentHotkeys(i).ShortCut, key) = True Then
                    If CurrentHotkeys(i).HasMoreOfThis = True Then IsInSearchSession = True
                    'On Key Down
                    If CurrentHotkeys(i).ShortCut.OnKeyAction < 2 And CurrentHotkeys(i).ShortCut.Clicks > 1 Then
                        With CurrentHotkeys(i)
                            Dim dtime As Integer
                            If .ShortCut.Clicks = 2 Then
                                dtime = dclcktime * 10000
                            Else
                                dtime = dclcktime * 15000
                            End If
                            ' A fresh window starts on the first press, or when the previous
                            ' window has expired. For example, at 500 ms a press 6,000,000 ticks
                            ' after the timer restarts the count at this press.
                            If .Clicked = 0 Or .Clicked > 0 And Now.Ticks - .DoubleClickTimer > dtime Then
                                .DoubleClickTimer = Now.Ticks
                                .Clicked = 0
                            End If
                            ' For action 0, HasPressed stops auto-repeated KeyDown events from
                            ' counting as extra clicks until AddHook_KeyUp clears it. A repeat
                            ' while the key is held skips this entry without firing and without
                            ' suppressing the key.
                            If .ShortCut.OnKeyAction = 0 And .HasPressed = False Then
                                .Clicked += 1
                                .HasPressed = True
                            ElseIf .ShortCut.OnKeyAction = 1 Then
                                .Clicked += 1
                            Else
                                ' Skipping with Continue For also skips the PassTrough check
                                ' below, so presses that only advance the count are not marked
                                ' handled.
                                Continue For
                            End If
                            ' Example with Clicks = 2 at 500 ms: the first press sets Clicked to 1
                            ' and skips. A second press within 5,000,000 ticks reaches 2 and falls
                            ' through to fire. A slower second press has already restarted the
                            ' window above, so it counts as 1 again.
                            If .ShortCut.Clicks = 2 Then
                                If .Clicked >= 2 Then
                                    If Now.Ticks - .DoubleClickTimer <= dtime Then
                                    Else
                                        .Clicked = 0
                                        Continue For
                                    End If
                                Else
                                    Continue For
                                End If
                            ' Triple clicks use the same scheme with a window of dclcktime * 15000
                            ' ticks and need Clicked to reach 3.
                            ElseIf .ShortCut.Clicks = 3 Then
                                If .Clicked >= 3 Then
                                    If Now.Ticks - .DoubleClickTimer > dtime Then
                                        .Clicked = 0
                                        Continue For
                                    Else
                                    End If
                                Else
                                    Continue For
                                End If
                            End If
                            ' After a completed sequence the counter is cleared, so the next press
                            ' starts a new count.
                            .Clicked = 0
                        End With
                    End If
                    Select Case CurrentHotkeys(i).ShortCut.OnKeyAction
                        Case 0 ' on key down
                            ' for key hold only one click is allowed, other will be ignored
                            If CurrentHotkeys(i).IsHandled = False Then
                                If f.AppIsClosing = False Then
                                    Try
                                        ' Direction 0 marks a key-down action. Exceptions from the
                                        ' call are swallowed so that the hook event keeps being
                                        ' processed.
                                        f.Invoke(New HookHandler.ProcessHotKeyEvent(AddressOf f.ProcessHotKeyEvent), CurrentHotkeys(i).ProfileIndex, CurrentHotkeys(i).CommandIndex, 0, 0)
                                    Catch ex As Exception
                                    End Try
                                End If
                                CurrentHotkeys(i).IsHandled = True
                            End If
                        ' Action 1 has no IsHandled gate, so every auto-repeated KeyDown fires
                        ' again, with direction 1.
                        Case 1 ' on key value
                            If f.AppIsClosing = False Then
                                Try
                                    f.Invoke(New HookHandler.ProcessHotKeyEvent(AddressOf f.ProcessHotKeyEvent), CurrentHotkeys(i).ProfileIndex, CurrentHotkeys(i).CommandIndex, 1, 0)
                                Catch ex As Exception
                                End Try
                            End If
                    End Select
                    ' Unless the entry passes keys through, the key event is marked handled and
                    ' its key press is suppressed.
                    If CurrentHotkeys(i).PassTrough = False Then
                        e.Handled = True
                        e.SuppressKeyPress = True
                    End If
                Else
                    IsInSearchSession = True
                End If
            Next
            key = New ShortCut
        End If
    End Sub

    <DebuggerStepThrough>
    Private Sub AddHook_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        If CurrentHotkeys Is Nothing = False Then
            Dim key As New ShortCut
            key.Key = Keys.None
            If e.KeyCode < 91 Or e.KeyCode > 92 And e.KeyCode < 160 Or e.KeyCode > 165 Then
                key.Key = e.KeyCode
            End If
            key.lShift = SHIFTpressed
            key.Alt = ALTpressed
            key.lCTRL = CTRLpressed
            key.LWin = WINpressed
            key.rShift = rSHIFTpressed
            key.ALTGR = rALTpressed
            key.rCTRL = rCTRLpressed
            key.RWin = rWINpressed
            Dim i As Integer
            ' Same scan rule as in AddHook_KeyDown: misses continue the scan, and a match stops it
            ' unless HasMoreOfThis is set.
            Dim LastShortCut As Boolean = True
            For i = 0 To CurrentHotkeys.Length - 1
                If LastShortCut = False Then Exit For
                If CurrentHotkeys(i).IsMouse Then Continue For
                LastShortCut = False
                Dim ignoreModifiers As Boolean = False
                ' Action-0 entries are matched while ignoring modifiers. This way, releasing the
                ' main key after letting go of a modifier still finds the entry and clears its
                ' IsHandled.
                If CurrentHotkeys(i).ShortCut.OnKeyAction = 0 Then ignoreModifiers = True
                If compareHotkey(CurrentHotkeys(i).ShortCut, key, ignoreModifiers) = True Then
                    If CurrentHotkeys(i).HasMoreOfThis = True Then LastShortCut = True
                    'On Key Up
                    If CurrentHotkeys(i).ShortCut.Clicks > 1 Then
                        With CurrentHotkeys(i)
                            .HasPressed = False
                            If .ShortCut.OnKeyAction = 2 Then
                                Dim dtime As Integer
                                If .ShortCut.Clicks = 2 Then
                                    dtime = dclcktime * 10000
                                Else
                                    dtime = dclcktime * 15000
                                End If
                                If .Clicked = 0 Or .Clicked > 0 And Now.Ticks - .DoubleClickTimer > dtime Then
                                    .DoubleClickTimer = Now.Ticks
                                    .Clicked = 0
                                End If
                                .Clicked += 1
                                If .ShortCut.Clicks = 2 Then
                                    If .Clicked >= 2 Then
                                        If Now.Ticks - .DoubleClickTimer <= dtime Then
                                        Else
                                            .Clicked = 0
                                            Continue For
                                        End If
                                    Else
                                        Continue For
                                    End If
                                ElseIf .ShortCut.Clicks = 3 Then
                                    If .Clicked >= 3 Then
                                        If Now.Ticks - .DoubleClickTimer > dtime Then
                                            .Clicked = 0
                                            Continue For
                                        Else
                                        End If
                                    Else
                                        Continue For
                                    End If
                                End If
                                .Clicked = 0
                            End If
                        End With
                    End If
                    Select Case CurrentHotkeys(i).ShortCut.OnKeyAction
                        ' Releasing an action-0 key rearms the entry for its next press. Nothing
                        ' is fired, and the release is not suppressed.
                        Case 0 ' on key down
                            CurrentHotkeys(i).IsHandled = False
                            Continue For
                        Case 2 'on key up
                            ' A key-up action fires with direction 2, then suppresses the release
                            ' unless the entry passes keys through.
                            If f.AppIsClosing = False Then
                                Try
                                    f.Invoke(New HookHandler.ProcessHotKeyEvent(AddressOf f.ProcessHotKeyEvent), CurrentHotkeys(i).ProfileIndex, CurrentHotkeys(i).CommandIndex, 2, 0)
                                Catch ex As Exception
                                End Try
                            End If
                            If CurrentHotkeys(i).PassTrough = False Then
                                e.Handled = True
                                e.SuppressKeyPress = True
                            End If
                            Continue For
                    End Select
                Else
                    LastShortCut = True
                End If
            Next
            key = New ShortCut
        End If
        ' The flags are cleared only after matching, as explained at the top of this method.
        Select Case e.KeyCode
            Case Keys.LShiftKey
                SHIFTpressed = False
            Case Keys.LMenu
                ALTpressed = False
            Case Keys.LControlKey
                CTRLpressed = False
            Case Keys.LWin
                WINpressed = False
            Case Keys.RShiftKey
                rSHIFTpressed = False
            Case Keys.RMenu
                rALTpressed = False
            Case Keys.RControlKey
                rCTRLpressed = False
            Case Keys.RWin
                rWINpressed = False
        End Select
    End Sub

    ''' <summary>
    ''' Same meaning as the modifier test in compareHotkey, but against the live flags. The first
    ''' block rejects a required modifier that is up, and the second rejects an extra modifier that
    ''' is down, so together every flag must equal its live state.
    ''' </summary>
    Private Function CheckMouseHotkeyModifier(ByVal index As Integer) As Boolean
        If CurrentHotkeys(index).ShortCut.IgnoreModifiers = True Then Return True
        With CurrentHotkeys(index).ShortCut
            If .lShift = True And SHIFTpressed = False Then Return False
            If .lCTRL = True And CTRLpressed = False Then Return False
            If .LWin = True And WINpressed = False Then Return False
            If .Alt = True And ALTpressed = False Then Return False
            If .rShift = True And rSHIFTpressed = False Then Return False
            If .rCTRL = True And rCTRLpressed = False Then Return False
            If .RWin = True And rWINpressed = False Then Return False
            If .ALTGR = True And rALTpressed = False Then Return False
            If .lShift = False And SHIFTpressed = True Then Return False
            If .lCTRL = False And CTRLpressed = True Then Return False
            If .LWin = False And WINpressed = True Then Return False
            If .Alt = False And ALTpressed = True Then Return False
            If .rShift = False And rSHIFTpressed = True Then Return False
            If .rCTRL = False And rCTRLpressed = True Then Return False
            If .RWin = False And rWINpressed = True Then Return False
            If .ALTGR = False And rALTpressed = True Then Return False
        End With
        Return True
    End Function

    Private Sub AddHook_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        'on mousedown = direction 1
        AddHook_MouseClick(e, 1)
    End Sub

    Private Sub AddHook_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        'on mouseup = direction 2
        AddHook_MouseClick(e, 2)
    End Sub

    ''' <summary>
    ''' Handles both button edges. It finds the first mouse entry bound to the button whose
    ''' modifiers match, pairs presses with releases, counts multi-clicks, and then fires with
    ''' direction 1 for a press or 2 for a release.
    ''' </summary>
    Private Sub AddHook_MouseClick(ByVal e As MouseEventArgs, ByVal direction As Short)
        If Not (CurrentHotkeys Is Nothing) Then
            'quick check
            Dim i As Integer
            Dim TriggerFound As Boolean
            ' Returns without scanning when no hotkey uses this button. Buttons not listed here,
            ' such as None, fall through to the full scan.
            Select Case e.Button
                Case MouseButtons.Left
                    If _ShortCutQuickCheck.lButton = False Then Exit Sub
                Case MouseButtons.Middle
                    If _ShortCutQuickCheck.mButton = False Then Exit Sub
                Case MouseButtons.Right
                    If _ShortCutQuickCheck.rButton = False Then Exit Sub
                Case MouseButtons.XButton1
                    If _ShortCutQuickCheck.xButton1 = False Then Exit Sub
                Case MouseButtons.XButton2
                    If _ShortCutQuickCheck.xButton2 = False Then Exit Sub
            End Select

            'full check
            TriggerFound = False
            ' After Exit For, i keeps the index of the matching entry. The code below reads
            ' CurrentHotkeys(i) only when TriggerFound is True.
            For i = 0 To CurrentHotkeys.Length - 1
                If CurrentHotkeys(i).IsMouse = True Then
                    Select Case e.Button
                        Case MouseButtons.Left
                            If CurrentHotkeys(i).ShortCut.lButton = True And CheckMouseHotkeyModifier(i) = True Then
                                TriggerFound = True
                                Exit For
                            End If
                        Case MouseButtons.Middle
                            If CurrentHotkeys(i).ShortCut.mButton = True And CheckMouseHotkeyModifier(i) = True Then
                                TriggerFound = True
                                Exit For
                            End If
                        Case MouseButtons.Right
                            If CurrentHotkeys(i).ShortCut.rButton = True And CheckMouseHotkeyModifier(i) = True Then
                                TriggerFound = True
                                Exit For
                            End If
                        Case MouseButtons.XButton1
                            If CurrentHotkeys(i).ShortCut.xButton1 = True And CheckMouseHotkeyModifier(i) = True Then
                                TriggerFound = True
                                Exit For
                            End If
                        Case MouseButtons.XButton2
                            If CurrentHotkeys(i).ShortCut.xButton2 = True And CheckMouseHotkeyModifier(i) = True Then
                                TriggerFound = True
                                Exit For
                            End If
                    End Select
                End If
            Next
            If TriggerFound = True Then
                'up / down detection
                If direction = 1 Then 'on mousedown
                    Select Case CurrentHotkeys(i).ShortCut.OnKeyAction
                        Case 2 'on key up
                            Exit Sub
                        Case 0, 1 'on key down, on key value
                            If CurrentHotkeys(i).IsHandled = False Then
                                CurrentHotkeys(i).IsHandled = True
                            Else
                                'ignore press
                            End If
                    End Select
                ElseIf direction = 2 Then 'on mouseup
                    ' On a release, actions 0 and 1 only clear IsHandled and never fire. A release
                    ' for action 2 falls through to counting and firing.
                    If CurrentHotkeys(i).ShortCut.OnKeyAction = 0 Or CurrentHotkeys(i).ShortCut.OnKeyAction = 1 Then
                        If CurrentHotkeys(i).IsHandled = True Then
                            CurrentHotkeys(i).IsHandled = False
                        Else
                            'ignore
                        End If
                        Exit Sub
                    End If
                End If

                'double/trippple click
                If CurrentHotkeys(i).ShortCut.Clicks > 1 Then
                    With CurrentHotkeys(i)
                        ' The count restarts after dclcktime * 10000 ticks for both double and
                        ' triple clicks, and this test runs before the 15000 check. So at 500 ms,
                        ' all three clicks of a triple must land within 5,000,000 ticks of the
                        ' first click.
                        If .Clicked = 0 Or .Clicked > 0 And Now.Ticks - .DoubleClickTimer > dclcktime * 10000 Then
                            .DoubleClickTimer = Now.Ticks
                            .Clicked = 0
                        End If
                        .Clicked += 1
                        If .ShortCut.Clicks = 2 Then
                            If .Clicked >= 2 Then
                                If Now.Ticks - .DoubleClickTimer > dclcktime * 10000 Then
                                    .Clicked = 0
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If
                        ElseIf .ShortCut.Clicks = 3 Then
                            If .Clicked >= 3 Then
                                If Now.Ticks - .DoubleClickTimer > dclcktime * 15000 Then
                                    .Clicked = 0
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If
                        End If
                        .Clicked = 0
                    End With
                End If

                'execute
                Try
                    ' The direction passes through unchanged. The mouse path never sets e.Handled,
                    ' unlike the keyboard path.
                    If TriggerFound = True Then f.Invoke(New HookHandler.ProcessHotKeyEvent(AddressOf f.ProcessHotKeyEvent), CurrentHotkeys(i).ProfileIndex, CurrentHotkeys(i).CommandIndex, direction, 0)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' ext 1 means a scroll to the left and ext 2 a scroll to the right. The sign of Delta gives up
    ''' or down, and one event can carry both, in which case each is checked.
    ''' </summary>
    Private Sub AddHook_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs, ByVal ext As Short)
        If CurrentHotkeys Is Nothing Then Exit Sub
        Dim TriggerFound As Boolean

        'quick check 
        TriggerFound = False
        If ext = 1 Then
            If _ShortCutQuickCheck.ScrollLeft = True Then
                TriggerFound = True
            End If
        ElseIf ext = 2 Then
            If _ShortCutQuickCheck.ScrollRight = True Then
                TriggerFound = True
            End If
        End If
        ' A positive Delta counts as ScrollUp, a negative one as ScrollDown, and zero as neither.
        If e.Delta <> 0 Then
            If e.Delta > 0 Then
                If _ShortCutQuickCheck.ScrollUp = True Then
                    TriggerFound = True
                End If
            ElseIf e.Delta < 0 Then
                If _ShortCutQuickCheck.ScrollDown = True Then
                    TriggerFound = True
                End If
            End If
        End If
        If TriggerFound = False Then Exit Sub

        'full check
        TriggerFound = False
        Dim i As Integer
        ' Within each mouse entry, the horizontal direction is tested before the vertical one. The
        ' first entry with any matching direction and matching modifiers wins.
        For i = 0 To CurrentHotkeys.Length - 1
            If CurrentHotkeys(i).IsMouse = True Then
                If ext = 1 Then
                    If CurrentHotkeys(i).ShortCut.ScrollLeft = True And CheckMouseHotkeyModifier(i) = True Then
                        TriggerFound = True
                        Exit For
                    End If
                ElseIf ext = 2 Then
                    If CurrentHotkeys(i).ShortCut.ScrollRight = True And CheckMouseHotkeyModifier(i) = True Then
                        TriggerFound = True
                        Exit For
                    End If
                End If
                If e.Delta <> 0 Then
                    If e.Delta > 0 Then
                        If CurrentHotkeys(i).ShortCut.ScrollUp = True And CheckMouseHotkeyModifier(i) = True Then
                            TriggerFound = True
                            Exit For
                        End If
                    ElseIf e.Delta < 0 Then
                        If CurrentHotkeys(i).ShortCut.ScrollDown = True And CheckMouseHotkeyModifier(i) = True Then
                            TriggerFound = True
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
        If TriggerFound = True Then

            ' Same multi-click counting as the button path: the window restarts after dclcktime *
            ' 10000 ticks, and a triple is then accepted within dclcktime * 15000 ticks.
            If CurrentHotkeys(i).ShortCut.Clicks > 1 Then
                With CurrentHotkeys(i)
                    If .Clicked = 0 Or .Clicked > 0 And Now.Ticks - .DoubleClickTimer > dclcktime * 10000 Then
                        .DoubleClickTimer = Now.Ticks
                        .Clicked = 0
                    End If
                    .Clicked += 1
                    If .ShortCut.Clicks = 2 Then
                        If .Clicked >= 2 Then
                            If Now.Ticks - .DoubleClickTimer > dclcktime * 10000 Then
                                .Clicked = 0
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    ElseIf .ShortCut.Clicks = 3 Then
                        If .Clicked >= 3 Then
                            If Now.Ticks - .DoubleClickTimer > dclcktime * 15000 Then
                                .Clicked = 0
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    End If
                    .Clicked = 0
                End With
            End If
            Try
                ' Wheel hotkeys always fire with direction 0, since there is no release to pair
                ' with.
                If TriggerFound = True Then f.Invoke(New HookHandler.ProcessHotKeyEvent(AddressOf f.ProcessHotKeyEvent), CurrentHotkeys(i).ProfileIndex, CurrentHotkeys(i).CommandIndex, 0, 0)
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' One flag per mouse trigger, True when at least one hotkey in the table uses that trigger.
    ''' </summary>
    Private Structure ShortCutQuickCheck
        Dim HookInstalled As Boolean
        Dim lButton As Boolean
        Dim rButton As Boolean
        Dim mButton As Boolean
        Dim xButton1 As Boolean
        Dim xButton2 As Boolean
        Dim ScrollUp As Boolean
        Dim ScrollDown As Boolean
        Dim ScrollLeft As Boolean
        Dim ScrollRight As Boolean
    End Structure

    ''' <summary>
    ''' Clears every flag, then ORs in each hotkey's triggers. With onlyclear set, or with no table,
    ''' all flags stay False, so both mouse handlers exit at their quick check.
    ''' </summary>
    Private Sub SetShortCutMouseQuickCheck(Optional ByVal onlyclear As Boolean = False)
        _ShortCutQuickCheck.lButton = False
        _ShortCutQuickCheck.rButton = False
        _ShortCutQuickCheck.mButton = False
        _ShortCutQuickCheck.xButton1 = False
        _ShortCutQuickCheck.xButton2 = False
        _ShortCutQuickCheck.ScrollUp = False
        _ShortCutQuickCheck.ScrollDown = False
        _ShortCutQuickCheck.ScrollLeft = False
        _ShortCutQuickCheck.ScrollRight = False
        If onlyclear = True Or CurrentHotkeys Is Nothing = True Then Exit Sub
        ' Inside this loop, the loop variable f shadows the form field f.
        For f As Integer = 0 To CurrentHotkeys.Length - 1
            If CurrentHotkeys(f).ShortCut.lButton = True Then _ShortCutQuickCheck.lButton = True
            If CurrentHotkeys(f).ShortCut.mButton = True Then _ShortCutQuickCheck.mButton = True
            If CurrentHotkeys(f).ShortCut.rButton = True Then _ShortCutQuickCheck.rButton = True
            If CurrentHotkeys(f).ShortCut.xButton1 = True Then _ShortCutQuickCheck.xButton1 = True
            If CurrentHotkeys(f).ShortCut.xButton2 = True Then _ShortCutQuickCheck.xButton2 = True
            If CurrentHotkeys(f).ShortCut.ScrollUp = True Then _ShortCutQuickCheck.ScrollUp = True
            If CurrentHotkeys(f).ShortCut.ScrollDown = True Then _ShortCutQuickCheck.ScrollDown = True
            If CurrentHotkeys(f).ShortCut.ScrollLeft = True Then _ShortCutQuickCheck.ScrollLeft = True
            If CurrentHotkeys(f).ShortCut.ScrollRight = True Then _ShortCutQuickCheck.ScrollRight = True
        Next
    End Sub

#Region "Events"
    ''' <summary>
    ''' Signature used with f.Invoke. pIndex and cIndex come from the entry's ProfileIndex and
    ''' CommandIndex, Direction is 0, 1 or 2 as set by the handlers above, and this class always
    ''' passes 0 for type.
    ''' </summary>
    Public Delegate Sub ProcessHotKeyEvent(ByVal pIndex As Integer, ByVal cIndex As Integer, ByVal Direction As Integer, ByVal type As Integer)
    Public Delegate Sub AbortAllMacros()
    Public Delegate Sub HandlerClosed()
#End Region

End Class
