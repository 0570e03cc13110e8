Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Threading
Imports SR = System.Speech.Recognition

Partial Public Class ExecuteMacro

    Private Const INPUT_MOUSE As Integer = 0
    Private Const MOUSEEVENTF_XDOWN As Integer = &H80
    Private Const MOUSEEVENTF_XUP As Integer = &H100
    Private Const MOUSEEVENTF_WHEEL As Integer = &H800
    Private Const MOUSEEVENTF_VIRTUALDESK As Integer = &H4000

    ''' <summary>{SetWinExeName}, the process name that actions with a target window must match.</summary>
    Private Function WinExeName() As String
        Dim exe As String = GetVariable("SetWinExeName")
        If exe = "ERR!" Or exe = """""" Then Return ""
        Return exe
    End Function

#Region "Mouse"
    ''' <summary>
    ''' Moves (absolute, or from a corner of the foreground window, the pointer or the last set
    ''' position), clicks (-1 click, 1 down, 2 up; Clicks times, held ClickDuration ms), scrolls
    ''' (ScrollDistance, 120 per notch) and finally returns the pointer to where it was before the
    ''' pass's first mouse action. False when a position is not a number or overflows.
    ''' </summary>
    Private Function MouseAction(ByVal m As Main.MouseAction) As Boolean
        If Not FirstMouseActionDone Then
            OldPos = Cursor.Position
            FirstMouseActionDone = True
        End If
        If m.Move Then
            Dim x, y As Integer
            Try
                Dim sx As String = TextPlaceHolder(m.Position.X)
                Dim sy As String = TextPlaceHolder(m.Position.Y)
                If Not IsNumeric(sx) Or Not IsNumeric(sy) Then Return False
                x = CInt(sx)
                y = CInt(sy)
                If m.RelativeToWindowPos Then
                    Dim r As RECT
                    NativeMethods.GetWindowRect(NativeMethods.GetForegroundWindow, r)
                    Select Case m.RelativePosCorner
                        Case MacroCornerSelection.TopLeft : x = r.Left + x : y = r.Top + y
                        Case MacroCornerSelection.TopRight : x = r.Right - x : y = r.Top + y
                        Case MacroCornerSelection.BottomLeft : x = r.Left + x : y = r.Bottom - y
                        Case MacroCornerSelection.BottomRight : x = r.Right - x : y = r.Bottom - y
                        Case MacroCornerSelection.Center
                            x = CInt(r.Left + (r.Right - r.Left) / 2 + x)
                            y = CInt(r.Top + (r.Bottom - r.Top) / 2 + y)
                    End Select
                ElseIf m.RelativeToCurrentPos Then
                    x += Cursor.Position.X
                    y += Cursor.Position.Y
                ElseIf m.RelativeToLastSetPos Then
                    x += LastSetPos.X
                    y += LastSetPos.Y
                End If
            Catch ex As OverflowException
                Return False
            End Try
            MoveMouse(x, y)
            LastSetPos = New Point(x, y)
        End If
        If m.Click Then
            Dim buttons() As Short = {m.lButton, m.rButton, m.mButton, m.xButton1, m.xButton2}
            Dim downs() As Integer = {MouseEventFlags.LEFTDOWN, MouseEventFlags.RIGHTDOWN, MouseEventFlags.MIDDLEDOWN, MOUSEEVENTF_XDOWN, MOUSEEVENTF_XDOWN}
            Dim ups() As Integer = {MouseEventFlags.LEFTUP, MouseEventFlags.RIGHTUP, MouseEventFlags.MIDDLEUP, MOUSEEVENTF_XUP, MOUSEEVENTF_XUP}
            Dim data() As Integer = {0, 0, 0, 1, 2}
            For c As Integer = 1 To Math.Max(1, CInt(m.Clicks))
                If c > 1 Then Sleeper(m.ClickDuration)
                For b As Integer = 0 To 4
                    If buttons(b) = -1 Or buttons(b) = 1 Then SendMouse(downs(b), 0, 0, data(b))
                Next
                If Array.IndexOf(buttons, CShort(-1)) > -1 Then Sleeper(m.ClickDuration)
                For b As Integer = 0 To 4
                    If buttons(b) = -1 Or buttons(b) = 2 Then SendMouse(ups(b), 0, 0, data(b))
                Next
            Next
        End If
        If m.Scroll AndAlso m.ScrollDistance <> 0 Then SendMouse(MOUSEEVENTF_WHEEL, 0, 0, m.ScrollDistance)
        If m.ReturnToOldLocation Then MoveMouse(OldPos.X, OldPos.Y)
        Return True
    End Function

    ''' <summary>
    ''' Absolute move over the whole virtual screen, which SendInput maps to 0..65535 on each axis.
    ''' </summary>
    Private Sub MoveMouse(ByVal x As Integer, ByVal y As Integer)
        Dim vs As Rectangle = SystemInformation.VirtualScreen
        SendMouse(MouseEventFlags.MOVE Or MouseEventFlags.ABSOLUTE Or MOUSEEVENTF_VIRTUALDESK,
                  CInt(Math.Round((x - vs.Left) * 65535.0 / Math.Max(vs.Width - 1, 1))),
                  CInt(Math.Round((y - vs.Top) * 65535.0 / Math.Max(vs.Height - 1, 1))), 0)
    End Sub

    Private Sub SendMouse(ByVal flags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal data As Integer)
        Dim inp(0) As INPUT
        inp(0).type = INPUT_MOUSE
        inp(0).u.mi.dx = dx
        inp(0).u.mi.dy = dy
        inp(0).u.mi.mouseData = data
        inp(0).u.mi.dwFlags = flags
        NativeMethods.SendInput(1, inp, Marshal.SizeOf(inp(0)))
    End Sub
#End Region

#Region "Windows and processes"
    ''' <summary>
    ''' Brings the first visible window matching one of the ";"-separated titles (wildcards, ";;"
    ''' for a literal ";", "*" or "[Active window]" for the foreground window) to the front,
    ''' restoring it when minimized; honors {SetWinExeName}. False when nothing matches.
    ''' </summary>
    Private Function FindWindowAndActivate(ByVal WindowTitle As String) As Boolean
        Dim exe As String = WinExeName()
        For Each title As String In WindowTitle.Replace(";;", ChrW(0)).Split(";"c)
            Dim hwnd As IntPtr = GetWindowHandleByTitle(title.Replace(ChrW(0), ";"), exe)
            If hwnd = IntPtr.Zero Then Continue For
            ' &H20000000 is WS_MINIMIZE, 9 SW_RESTORE.
            If (NativeMethods.GetWindowLong(hwnd, GWL_STYLE) And &H20000000) <> 0 Then NativeMethods.ShowWindow(hwnd, 9)
            ' Up to 10 tries 100 ms apart; one Alt tap (18) first lets the system hand over focus.
            For i As Integer = 1 To 10
                If NativeMethods.GetForegroundWindow = hwnd Then Exit For
                If i = 1 Then GenerateKey(18, False, 2, 0)
                SetActiveWindow("", hwnd)
                Sleeper(100)
            Next
            Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Polls every 100 ms until a visible window matches one of the ";"-separated titles; timeout
    ''' in ms, -1 waits without end. False on timeout or when the thread is interrupted.
    ''' </summary>
    Private Function WaitForWindow(ByVal WindowTitle As String, ByVal timeout As Long) As Boolean
        Dim exe As String = WinExeName()
        Dim timestart As Long = Now.Ticks
        Try
            Do
                For Each title As String In WindowTitle.Replace(";;", ChrW(0)).Split(";"c)
                    If GetWindowHandleByTitle(title.Replace(ChrW(0), ";"), exe) <> IntPtr.Zero Then Return True
                Next
                If timeout > -1 AndAlso Now.Ticks - timestart >= timeout * 10000 Then Return False
                Thread.Sleep(100)
            Loop
        Catch ex As ThreadInterruptedException
            Return False
        End Try
    End Function

    ''' <summary>Ends every process of that name, given with or without ".exe".</summary>
    Private Sub KillProcess(ByVal processName As String)
        If processName Is Nothing OrElse processName.Trim = "" Then Exit Sub
        Dim name As String = processName.Trim
        If name.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then name = name.Substring(0, name.Length - 4)
        For Each p As Process In Process.GetProcessesByName(name)
            Try
                p.Kill()
            Catch ex As ThreadAbortException
            Catch ex As Exception
                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: can't kill process " & processName & ": " & ex.Message, GUIDP, GUID)
            Finally
                p.Dispose()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' As AddChangeDisplayStyle's Test, on the first window matching the title and
    ''' {SetWinExeName}: Style 1 normal / 2 minimized / 3 maximized, Transparency 0 (opaque) to 255
    ''' (invisible), topmost on/off, Border 1 hide / 2 show / 3 toggle. False when no window matches.
    ''' </summary>
    Private Function ChangeDisplayStyle(ByVal a As ChangeWindowStyleAction) As Boolean
        Dim handle As IntPtr = GetWindowHandleByTitle(TextPlaceHolder(a.WindowTitle), WinExeName())
        If handle = IntPtr.Zero Then Return False
        If a.SetStyle Then NativeMethods.ShowWindow(handle, a.Style)
        If a.SetTransparency Then
            Dim t As Integer = Math.Min(Math.Max(a.Transparency, 0), 255)
            NativeMethods.SetWindowLong(handle, GWL_EXSTYLE, NativeMethods.GetWindowLong(handle, GWL_EXSTYLE) Or WS_EX_LAYERED)
            NativeMethods.SetLayeredWindowAttributes(handle, 0, CByte(255 - t), LWA_ALPHA)
            SyncLock WindowTransparency
                WindowTransparency(handle) = t
            End SyncLock
        End If
        If a.SetTopMost Then
            NativeMethods.SetWindowPos(handle, New IntPtr(If(a.TopMost, -1, -2)), 0, 0, 0, 0, SPF.SWP_NOMOVE Or SPF.SWP_NOSIZE Or SPF.SWP_NOACTIVATE Or SPF.SWP_SHOWWINDOW)
        End If
        If a.SetBorder Then
            ' The caption bits (&HC00000) tell whether the border is shown; caption and sizing frame
            ' (&HC40000) are removed or added together.
            Dim style As Integer = NativeMethods.GetWindowLong(handle, GWL_STYLE)
            If a.Border = 1 Or (a.Border = 3 And (style And WS_CAPTION) <> 0) Then
                style = style And Not &HC40000
            ElseIf a.Border = 2 Or a.Border = 3 Then
                style = style Or &HC40000
            End If
            NativeMethods.SetWindowLongPtr(handle, GWL_STYLE, New IntPtr(style))
        End If
        Return True
    End Function
#End Region

#Region "Text and keys"
    ''' <summary>Pastes text into the focused window through the clipboard and Ctrl+V.</summary>
    Private Sub InsertText(ByVal text As String)
        If text Is Nothing OrElse text = "" Then Exit Sub
        f.Invoke(New Action(Sub() Clipboard.SetText(text)))
        GenerateKey(162, False, 0, 0)
        GenerateKey(86, False, 2, 0)
        GenerateKey(162, False, 1, 0)
    End Sub

    ''' <summary>
    ''' Types text with the keys of the current keyboard layout (Shift, Ctrl and Alt as the layout
    ''' needs them), each held clickDuration ms, clickDelay ms apart. Characters the layout lacks
    ''' go as Unicode input; line breaks are Enter.
    ''' </summary>
    Private Sub SimulateKeybEntry(ByVal text As String, ByVal clickDuration As Integer, ByVal clickDelay As Integer)
        If text Is Nothing Then Exit Sub
        Using kp As New KeyboardPointer(InputLanguage.CurrentInputLanguage.Culture)
            For Each ch As Char In text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
                Dim key As Keys
                If kp.GetKey(ch, key) Then
                    If (key And Keys.Control) = Keys.Control Then GenerateKey(162, False, 0, 0)
                    If (key And Keys.Alt) = Keys.Alt Then GenerateKey(164, False, 0, 0)
                    If (key And Keys.Shift) = Keys.Shift Then GenerateKey(160, False, 0, 0)
                    GenerateKey(key And Keys.KeyCode, False, 2, clickDuration)
                    If (key And Keys.Shift) = Keys.Shift Then GenerateKey(160, False, 1, 0)
                    If (key And Keys.Alt) = Keys.Alt Then GenerateKey(164, False, 1, 0)
                    If (key And Keys.Control) = Keys.Control Then GenerateKey(162, False, 1, 0)
                Else
                    SendUnicodeChar(ch, clickDuration)
                End If
                Sleeper(clickDelay)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The alternative method: every character as Unicode input (KEYEVENTF_UNICODE), independent
    ''' of the layout; line breaks are Enter.
    ''' </summary>
    Private Sub SimulateUnicodeEntry(ByVal text As String, ByVal clickDuration As Integer, ByVal clickDelay As Integer)
        If text Is Nothing Then Exit Sub
        For Each ch As Char In text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            If ch = vbCr Then
                GenerateKey(13, False, 2, clickDuration)
            Else
                SendUnicodeChar(ch, clickDuration)
            End If
            Sleeper(clickDelay)
        Next
    End Sub

    Private Sub SendUnicodeChar(ByVal ch As Char, ByVal clickDuration As Integer)
        Dim inp(0) As INPUT
        inp(0).type = INPUT_KEYBOARD
        inp(0).u.ki.wScan = CShort(If(AscW(ch) > 32767, AscW(ch) - 65536, AscW(ch)))
        inp(0).u.ki.dwFlags = KeyboardFlag.UNICODE
        NativeMethods.SendInput(1, inp, Marshal.SizeOf(inp(0)))
        Sleeper(clickDuration)
        inp(0).u.ki.dwFlags = KeyboardFlag.UNICODE Or KEYEVENTF_KEYUP
        NativeMethods.SendInput(1, inp, Marshal.SizeOf(inp(0)))
    End Sub

    ''' <summary>
    ''' Sends ";"-separated virtual-key codes (decimal, or hex written 0x.. or &amp;H..). Modifier
    ''' keys (Shift, Ctrl, Alt, Win) go down and stay down until the end, so "17;67" is Ctrl+C;
    ''' other keys are clicked, held clickDuration ms and clickDelay ms apart. With
    ''' sendToAnotherWindow they are posted to the first window matching targetWindow.
    ''' </summary>
    Private Sub SendVirtualKeys(ByVal keyCodes As String, ByVal clickDuration As Integer, ByVal clickDelay As Integer, ByVal sendToAnotherWindow As Boolean, ByVal targetWindow As String)
        Dim target As IntPtr = IntPtr.Zero
        If sendToAnotherWindow Then
            target = GetWindowHandleByTitle(TextPlaceHolder(targetWindow), WinExeName())
            If target = IntPtr.Zero Then
                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Window """ & TextPlaceHolder(targetWindow) & """ not found!", GUIDP, GUID)
                Exit Sub
            End If
        End If
        Dim held As New List(Of Integer)
        For Each code As String In ("" & keyCodes).Split(";"c)
            code = code.Trim
            If code = "" Then Continue For
            If code.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then code = "&H" & code.Substring(2)
            If Not IsNumeric(code) OrElse CDbl(code) < 1 OrElse CDbl(code) > 254 Then
                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: virtual key code """ & code & """ is not valid!", GUIDP, GUID)
                Continue For
            End If
            Dim vk As Integer = CInt(code)
            If (vk >= 16 And vk <= 18) Or (vk >= 160 And vk <= 165) Or vk = 91 Or vk = 92 Then
                SendVirtualKey(vk, target, Dn, 0)
                held.Add(vk)
            Else
                SendVirtualKey(vk, target, 2, clickDuration)
                Sleeper(clickDelay)
            End If
        Next
        For i As Integer = held.Count - 1 To 0 Step -1
            SendVirtualKey(held(i), target, Up, 0)
        Next
    End Sub

    Private Sub SendVirtualKey(ByVal vk As Integer, ByVal target As IntPtr, ByVal updownclick As Short, ByVal clicktime As Integer)
        ' The keys Modules.KeyboardAction sends with the extended flag, the Win keys included.
        Dim extended As Boolean = IsExtendedKey(CType(vk, Keys)) Or vk = Keys.LWin Or vk = Keys.RWin
        If target = IntPtr.Zero Then
            GenerateKey(vk, extended, updownclick, clicktime)
        Else
            GenerateKeyForTarget(vk, target, extended, updownclick, clicktime)
        End If
    End Sub
#End Region

#Region "Dialog"
    ''' <summary>
    ''' Shows Dialog with the action's texts (buttons without text are hidden) on a thread of its
    ''' own and puts the answer into {DialogResult}: 1-3 for the buttons, 0 when closed otherwise,
    ''' 7 on timeout. Without WaitForClose the macro goes on and the dialog closes when the macro
    ''' ends.
    ''' </summary>
    Private Sub ShowDialog(ByVal a As Main.ShowDialogAction)
        Dim texts() As String = {TextPlaceHolder(a.Title), TextPlaceHolder(a.Text), TextPlaceHolder(a.Button1), TextPlaceHolder(a.Button2), TextPlaceHolder(a.Button3)}
        Dim th As New Thread(AddressOf DialogThread)
        th.SetApartmentState(ApartmentState.STA)
        th.IsBackground = True
        th.Start(New Object() {a, texts, Thread.CurrentThread})
        If a.WaitForClose Then th.Join()
    End Sub

    ''' <summary>ShowDialog's thread; state: the action, its five texts and the macro's thread.</summary>
    Private Sub DialogThread(ByVal state As Object)
        Dim args() As Object = CType(state, Object())
        Dim a As Main.ShowDialogAction = CType(args(0), Main.ShowDialogAction)
        Dim texts() As String = CType(args(1), String())
        Using d As New Dialog
            d.Text = texts(0)
            d.lblText.Text = texts(1)
            Dim btns() As Button = {d.btnButton1, d.btnButton2, d.btnButton3}
            For i As Integer = 0 To 2
                btns(i).Text = texts(i + 2)
                btns(i).Visible = texts(i + 2) <> ""
            Next
            Dialog.HoldLayout(d)
            Select Case a.StartPosition
                Case 0 : d.StartPosition = FormStartPosition.CenterScreen
                Case 1 : d.StartPosition = FormStartPosition.WindowsDefaultLocation
                Case Else
                    d.StartPosition = FormStartPosition.Manual
                    d.Location = a.ManualPosition
            End Select
            If a.UseTimeOut Then d.timeout = a.Timeout
            Using watch As New System.Windows.Forms.Timer With {.Interval = 200, .Tag = New Object() {d, args(2)}}
                AddHandler watch.Tick, AddressOf DialogWatch_Tick
                watch.Start()
                Select Case d.ShowDialog()
                    Case System.Windows.Forms.DialogResult.OK : DialogResult = "1"
                    Case System.Windows.Forms.DialogResult.Cancel : DialogResult = "2"
                    Case System.Windows.Forms.DialogResult.Abort : DialogResult = "3"
                    Case System.Windows.Forms.DialogResult.No : DialogResult = "7"
                    Case Else : DialogResult = "0"
                End Select
            End Using
        End Using
    End Sub

    ''' <summary>Closes the dialog (the timer's Tag(0)) once the macro's thread (Tag(1)) has ended.</summary>
    Private Shared Sub DialogWatch_Tick(sender As Object, e As EventArgs)
        Dim watched() As Object = CType(CType(sender, System.Windows.Forms.Timer).Tag, Object())
        If Not CType(watched(1), Thread).IsAlive Then CType(watched(0), Dialog).Close()
    End Sub
#End Region

#Region "Speech to text"
    ''' <summary>
    ''' Dictation into the focused window. The recognizer hears the action's phrases (grid and
    ''' phrase file; text in quotes is typed but not spoken), the four commands and, with WriteAll,
    ''' any words. Confirm presses Enter, Delete erases what was typed since, Exit ends the action;
    ''' Abort or a failure returns -1, which sends the runner to the next OnTimeOut block.
    ''' </summary>
    Private Function SpeechToText(ByVal a As Main.SpeechToTextAction) As Integer
        ' spoken text -> (written text, AutoAction 0 none / 1 Confirm / 2 Confirm & Exit)
        Dim phrases As New Dictionary(Of String, Tuple(Of String, Integer))(StringComparer.OrdinalIgnoreCase)
        Dim engine As SR.SpeechRecognitionEngine = Nothing
        Dim context As SynchronizationContext = SynchronizationContext.Current
        Try
            If a.ttsPhrases IsNot Nothing Then
                For Each p In a.ttsPhrases
                    AddPhrase(phrases, p.Phrase, p.AutoAction)
                Next
            End If
            If a.SpeechToTextFile <> "" Then
                For Each line As String In IO.File.ReadAllLines(ResolveFilePath(TextPlaceHolder(a.SpeechToTextFile)))
                    AddPhrase(phrases, line, 0)
                Next
            End If
            Dim words As New List(Of String)(phrases.Keys)
            For Each c As String In {a.CommandExit, a.CommandConfirm, a.CommandDelete, a.CommandAbort}
                If c <> "" AndAlso Not words.Contains(c.Trim) Then words.Add(c.Trim)
            Next
            Try
                engine = New SR.SpeechRecognitionEngine(New CultureInfo(currentEngineCulti))
            Catch ex As ArgumentException
                engine = New SR.SpeechRecognitionEngine()
            End Try
            engine.SetInputToDefaultAudioDevice()
            engine.LoadGrammar(New SR.Grammar(New SR.GrammarBuilder(New SR.Choices(words.ToArray))))
            If a.WriteAll Then engine.LoadGrammar(New SR.DictationGrammar)
            heard = New Concurrent.ConcurrentQueue(Of String)
            AddHandler engine.SpeechRecognized, AddressOf SpeechToText_Recognized
            AddHandler engine.SpeechRecognitionRejected, AddressOf SpeechToText_Rejected
            ' Without a context the events come on the engine's thread instead of being posted to
            ' this one, which does not pump messages while it waits.
            SynchronizationContext.SetSynchronizationContext(Nothing)
            engine.RecognizeAsync(SR.RecognizeMode.Multiple)
            If a.PlaySounds Then SpeechToTextSound("Speech On.wav", a.Volume)
            Dim typed As String = ""
            Do
                Dim text As String = Nothing
                If Not heard.TryDequeue(text) Then
                    Thread.Sleep(50)
                    Continue Do
                End If
                If text Is Nothing Then
                    If a.PlaySounds Then SpeechToTextSound("Speech Misrecognition.wav", a.Volume)
                ElseIf String.Equals(text, a.CommandExit.Trim, StringComparison.OrdinalIgnoreCase) Then
                    Return 0
                ElseIf String.Equals(text, a.CommandAbort.Trim, StringComparison.OrdinalIgnoreCase) Then
                    Return -1
                ElseIf String.Equals(text, a.CommandConfirm.Trim, StringComparison.OrdinalIgnoreCase) Then
                    GenerateKey(13, False, 2, 10)
                    typed = ""
                ElseIf String.Equals(text, a.CommandDelete.Trim, StringComparison.OrdinalIgnoreCase) Then
                    For i As Integer = 1 To typed.Length
                        GenerateKey(8, False, 2, 5)
                    Next
                    typed = ""
                Else
                    Dim auto As Integer = 0
                    If phrases.ContainsKey(text) Then
                        auto = phrases(text).Item2
                        text = phrases(text).Item1
                    End If
                    If typed <> "" Then text = " " & text
                    SimulateKeybEntry(text, 10, 10)
                    typed &= text
                    If auto > 0 Then
                        GenerateKey(13, False, 2, 10)
                        typed = ""
                        If auto = 2 Then Return 0
                    End If
                End If
            Loop
        Catch ex As ThreadAbortException
        Catch ex As ThreadInterruptedException
            Return -1
        Catch ex As Exception
            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: speech to text failed: " & ex.Message, GUIDP, GUID)
            Return -1
        Finally
            SynchronizationContext.SetSynchronizationContext(context)
            If engine IsNot Nothing Then
                engine.RecognizeAsyncCancel()
                engine.Dispose()
            End If
        End Try
        Return -1
    End Function

    ''' <summary>Spoken without its quoted parts, written without the quotes.</summary>
    Private Shared Sub AddPhrase(ByVal phrases As Dictionary(Of String, Tuple(Of String, Integer)), ByVal p As String, ByVal auto As Integer)
        If p Is Nothing Then Exit Sub
        Dim spoken As String = String.Join(" ", System.Text.RegularExpressions.Regex.Replace(p, """[^""]*""", " ").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
        If spoken <> "" AndAlso Not phrases.ContainsKey(spoken) Then phrases.Add(spoken, Tuple.Create(p.Replace("""", "").Trim, auto))
    End Sub

    ' What SpeechToText's recognizer heard, in order; Nothing for a rejected utterance.
    Private heard As Concurrent.ConcurrentQueue(Of String)

    Private Sub SpeechToText_Recognized(sender As Object, e As SR.SpeechRecognizedEventArgs)
        heard.Enqueue(e.Result.Text)
    End Sub

    Private Sub SpeechToText_Rejected(sender As Object, e As SR.SpeechRecognitionRejectedEventArgs)
        heard.Enqueue(Nothing)
    End Sub

    ''' <summary>The system's speech feedback sound, through Main's player; missing files are skipped.</summary>
    Private Sub SpeechToTextSound(ByVal file As String, ByVal volume As Integer)
        Dim snd As Main.MacroAction = Nothing
        snd.MacroType = Commands.PlaySound
        snd.PlaySound.AudioFile = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "Media", file)
        snd.PlaySound.Volume = CStr(volume)
        snd.PlaySound.SoundDevice = ""
        PlaySoundNaudio(snd, f, GUIDP, GUID)
    End Sub
#End Region

End Class
