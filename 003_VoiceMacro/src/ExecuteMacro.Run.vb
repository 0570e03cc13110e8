' Runs a macro's action list on the current thread. It steps j through MacroActions and dispatches
' on each MacroType, and work that needs f is handed over through f.Invoke with a
' SendExecuteEvent. Flow-control actions move j or set terminatefindendif, and the shared
' CalculateIndex tail trims the Loops and IfIters stacks before the jump applies. Because j is the
' For variable, Next follows every jump, so execution resumes just after the target. The list runs
' Repeat times, or endlessly when Repeat equals False, until an exit action or error leaves the
' outer loop.
Imports System.IO
Imports System.Speech.Synthesis
Imports System.Threading
Imports System.Threading.Thread

Partial Public Class ExecuteMacro
    ''' <summary>
    ''' State shared through fields carries across the call: StartFrom picks the first action of the
    ''' first pass only, CurrentIndex follows j, and Loops and IfIters are the stacks of open loop
    ''' frames and if-branch results. A synchronous RunOtherMacro step blocks this thread with an
    ''' infinite sleep, so the thread must be one that can be interrupted from elsewhere.
    ''' </summary>
    Public Sub Run()
        Try
            ' When CheckTargetWindow reports False the method returns at once. That early exit
            ' also skips the THREADFINISHED notice and the ShowUIForm close at the end.
            If CheckTargetWindow() = False Then
                Exit Sub
            End If
            ' Repeat equal to False selects endless repetition. suppressrepeat keeps the While
            ' condition true on its own, and Repeat is overwritten with 2, so later reads of the
            ' field no longer see False.
            Dim suppressrepeat As Boolean = False
            If Repeat = False Then
                suppressrepeat = True
                Repeat = 2
            End If
            ' Per-run state is reset so a second call starts clean: the loop stack is emptied and
            ' the pass counter starts at zero.
            OldPos = New Drawing.Point(0, 0)
            Loops = Nothing
            Repeats = 0
            ' Repeats is incremented before each pass, so with Repeat 3 the test sees 0, 1 and 2
            ' and exactly three passes run. With suppressrepeat set, only ExitMacro or an
            ' exception ends the loop.
            While Repeats < Repeat Or suppressrepeat
                Dim j As Integer
                ' rotateitered is declared inside the While, so each pass starts with no
                ' round-robin jump taken yet.
                Dim rotateitered As Boolean = False
                If suppressrepeat Then
                    ' In endless mode the pass counter wraps back to 1 (2 after the increment)
                    ' instead of overflowing Long.
                    If Repeats = Long.MaxValue Then Repeats = 1
                End If
                Repeats += 1
                FirstMouseActionDone = False
                ' The upper bound is read once when the For starts, and assignments to j inside
                ' the body redirect the loop. After any jump Next adds one, so setting j to a
                ' marker's index makes the action after that marker run next.
                For j = StartFrom To MacroActions.Length - 1
                    CurrentIndex = j
                    ' StartFrom applies only to the first pass; clearing it makes every later
                    ' repeat begin at index 0.
                    StartFrom = 0
                    ' terminatefindendif stays -1 when no jump is pending. Any other value is the
                    ' target index that CalculateIndex applies after adjusting the stacks.
                    Dim terminatefindendif As Integer = -1
                    Dim toggleexit As Integer = -1
                    If j > MacroActions.Length - 1 Then
                        Exit For
                    End If
                    If j < 0 Then j = 0
                    ' Exit-safe toggle region: an ON marker whose Toggle is False jumps past the
                    ' first OFF marker in the whole list, searched from index 0 rather than from
                    ' j. The action after that marker is dispatched in this same iteration, so
                    ' with ON at 3 and OFF at 7, j becomes 8. Reaching a marker that is not ON
                    ' ends the current pass through Exit For; this includes the OFF marker itself
                    ' when the region was executed.
                    If MacroActions(j).MacroType = Commands.toggleexitsafe Then
                        If MacroActions(j).Toggle.ToggleOnOff = Status.ON Then
                            If MacroActions(j).Toggle.Toggle = False Then
                                For i As Integer = 0 To MacroActions.Length - 1
                                    If MacroActions(i).MacroType = Commands.toggleexitsafe And MacroActions(i).Toggle.ToggleOnOff = Status.OFF Then
                                        j = i + 1
                                        toggleexit = j
                                        If j > MacroActions.Length - 1 Then j = MacroActions.Length - 1
                                        If j < 0 Then j = 0
                                        Exit For
                                    End If
                                Next
                            End If
                        Else
                            Exit For
                        End If
                    End If
                    ' Loop end markers are handled before dispatch. Each one decrements the top
                    ' frame's count unless it is -1, bumps total and publishes it as
                    ' LastLoopIndex. A count reaching 0 pops the frame; otherwise j returns to
                    ' returnto and that first body action runs in this same iteration. With
                    ' LoopCount 3 the ends see counts 2, 1, 0, so the body runs three times with
                    ' LastLoopIndex 1, 2 and 3. A count starting at 0 or below never reaches 0
                    ' here, so such a loop ends only through a jump or exit.
                    If MacroActions(j).MacroType = Commands.loopaction Then
                        If MacroActions(j).LoopAction.LoopStartStop = False Then
                            If Not Loops Is Nothing Then
                                If Loops(Loops.Count - 1).count > -1 Then
                                    Loops(Loops.Count - 1).count -= 1
                                End If
                                Loops(Loops.Count - 1).total += 1
                                LastLoopIndex = Loops(Loops.Count - 1).total
                                If Loops(Loops.Count - 1).count = 0 Then
                                    ' LastLoopIndex is stepped back so that, once the loop
                                    ' finishes, it holds the number of the last iteration run (3
                                    ' in a three-pass loop, not the 4 that total reached).
                                    LastLoopIndex -= 1
                                    If Loops.Count > 1 Then
                                        ' Popping the last frame sets Loops to Nothing instead of
                                        ' leaving an empty array. The code here tests Loops
                                        ' against Nothing rather than for zero length.
                                        Loops(Loops.Count - 1) = Nothing
                                        ReDim Preserve Loops(Loops.Count - 2)
                                    Else
                                        Loops = Nothing
                                    End If
                                Else
                                    j = Loops(Loops.Count - 1).returnto
                                    toggleexit = j
                                    If j > MacroActions.Length - 1 Then j = MacroActions.Length - 1
                                    ' StartFrom is already 0 at this point, so this clamp only
                                    ' guards against a negative index.
                                    If j < StartFrom Then j = StartFrom
                                End If
                            End If
                        End If
                    End If
                    ' With Repbck set, f is told the index about to run, tagged "REPBCK". The same
                    ' report is repeated after the index is recalculated at the end of the
                    ' iteration.
                    If Repbck Then
                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, j, "REPBCK", GUIDP, GUID)
                    End If
                    stopparsing = False
                    ' CurrentIndex is refreshed because the toggle and loop-end handling above may
                    ' have moved j.
                    CurrentIndex = j
                    Select Case MacroActions(j).MacroType
                        Case Commands.keymanagement
                            KeyboardAction(MacroActions(j).Keyboard)
                        Case Commands.mouseaction
                            ' A False result from MouseAction ends the whole run, not just this
                            ' pass, because ExitMacro leaves the While.
                            If MouseAction(MacroActions(j).Mouse) = False Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: variable in mouse action is not numeric or too big!", GUIDP, GUID)
                                GoTo ExitMacro
                            End If
                        Case Commands.pause
                            Sleeper(MacroActions(j).Pause)
                        Case Commands.findwindowandactivate
                            ' The window text passes through TextPlaceHolder first. KillProcess
                            ' below, by contrast, receives ProcessName as stored.
                            FindWindowAndActivate(TextPlaceHolder(MacroActions(j).FindWindowAndActivate))
                        ' These commands are forwarded to f unchanged. The range form covers every
                        ' Commands value numerically between [Private] and sortwindow, so the
                        ' enum's order decides what is forwarded here.
                        Case Commands.[Private] To Commands.sortwindow, Commands.sleep, Commands.pwrschm, Commands.commandIDD, Commands.Analyzewave, Commands.commandDDD, Commands.commandDDE, Commands.commandDDF, Commands.GetCurrentPosition, Commands.JoystickMove, Commands.JoystickButton
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), MacroActions(j), CommandIndex, Nothing, GUIDP, GUID)
                        Case Commands.message
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), MacroActions(j), CommandIndex, Nothing, GUIDP, GUID)
                        Case Commands.close
                            CloseWindow(TextPlaceHolder(MacroActions(j).CloseWindow.WindowName))
                        Case Commands.waitforwindow
                            Dim timeouti As Long
                            ' With AbortTimeOut off, -1 is passed as the timeout and a False
                            ' result is ignored. With it on, a False result goes to nextCommand,
                            ' which jumps to the first intellicmdexit marker at or after j, or
                            ' ends the run if there is none.
                            If MacroActions(j).WaitForWindow.AbortTimeOut = False Then
                                timeouti = -1
                            Else
                                timeouti = MacroActions(j).WaitForWindow.Timeout
                            End If
                            If WaitForWindow(TextPlaceHolder(MacroActions(j).WaitForWindow.WindowName), timeouti) = False Then
                                If MacroActions(j).WaitForWindow.AbortTimeOut Then
                                    GoTo nextCommand
                                End If
                            End If
                        Case Commands.killprocess
                            KillProcess(MacroActions(j).KillProcess.ProcessName)
                        Case Commands.runothermacro
                            Dim macroparamsx As New Main.MacroAction
                            macroparamsx = MacroActions(j)
                            ' When RunOtherMacro.Variable is set, its resolved text must hold at
                            ' least two "/"-separated parts. The first becomes ProfileGUID and the
                            ' second MacroGUID; with "a/b/c" the third part is ignored. A text
                            ' without "/" reports an error and goes to nextCommand.
                            If macroparamsx.RunOtherMacro.Variable <> "" Then
                                Dim param() As String = TextPlaceHolder(macroparamsx.RunOtherMacro.Variable).Split("/")
                                If param.Count < 2 Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: RunOtherMacro variable is malformed! Value is: " & macroparamsx.RunOtherMacro.Variable, GUIDP, GUID)
                                    GoTo nextCommand
                                End If
                                macroparamsx.RunOtherMacro.ProfileGUID = param(0)
                                macroparamsx.RunOtherMacro.MacroGUID = param(1)
                            End If
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), macroparamsx, CommandIndex, Nothing, GUIDP, GUID)
                            ' In Sync mode the thread sleeps without limit after handing the
                            ' request to f and continues only when interrupted. The interrupt is
                            ' swallowed, so the macro resumes with the next action.
                            If MacroActions(j).RunOtherMacro.Sync Then
                                Try
                                    Sleep(Timeout.Infinite)
                                Catch ex As ThreadInterruptedException

                                End Try
                            End If
                        Case Commands.changetargetwindow
                            Dim macroparams As New Main.MacroAction
                            macroparams = MacroActions(j)
                            ' Placeholders in TargetWindow are resolved before forwarding, so f
                            ' receives the final window text.
                            macroparams.ChangeTargetWindow.TargetWindow = TextPlaceHolder(macroparams.ChangeTargetWindow.TargetWindow)
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), macroparams, CommandIndex, Nothing, GUIDP, GUID)
                            If MacroActions(j).MacroType = Commands.runothermacro Then
                                If MacroActions(j).RunOtherMacro.Sync Then
                                    Try
                                        Sleep(Timeout.Infinite)
                                    Catch ex As ThreadAbortException

                                    Catch ex2 As ThreadInterruptedException

                                    End Try
                                End If
                            End If
                        Case Commands.changewindowtitle
                            Try
                                ' The resolved title is applied to the window returned by
                                ' GetActiveWindow. A False return or an exception is only
                                ' reported, and execution continues with the next action.
                                If Not NativeMethods.SetWindowText(GetActiveWindow(), TextPlaceHolder(MacroActions(j).ChangeWindowTitle.Title)) Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: trying to change window title!", GUIDP, GUID)
                                End If
                            Catch ex As ThreadAbortException

                            Catch ex2 As ThreadInterruptedException

                            Catch ex3 As Exception
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: trying to change window title! " & ex3.Message.ToString, GUIDP, GUID)
                            End Try
                        Case Commands.resizemovewindow
                            With MacroActions(j).ResizeMoveWindow
                                Dim varwinexe As String = GetVariable("SetWinExeName")
                                ' A SetWinExeName value of "ERR!" is treated the same as having no
                                ' executable name before it reaches ResizeMoveWindow.
                                If varwinexe = "ERR!" Then varwinexe = ""
                                Dim rewidth As String = TextPlaceHolder(.ResizeWidth)
                                Dim reheight As String = TextPlaceHolder(.ResizeHeight)
                                Dim pmoveX As String = TextPlaceHolder(.MoveX)
                                Dim pmoveY As String = TextPlaceHolder(.MoveY)
                                ' Empty texts become "0" so the numeric checks pass. For example,
                                ' Move on with MoveX empty and MoveY "40" moves with "0" and "40".
                                If rewidth = "" Then rewidth = "0"
                                If reheight = "" Then reheight = "0"
                                If pmoveX = "" Then pmoveX = "0"
                                If pmoveY = "" Then pmoveY = "0"
                                ' Each pair is validated only when its flag is on, and a pair
                                ' whose flag is off is forced to "0". A failed check reports an
                                ' error and skips just this action through CalculateIndex, so the
                                ' run continues.
                                If .Resize And (Not IsNumeric(rewidth) Or Not IsNumeric(reheight)) Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Window resize width or height is not numeric!", GUIDP, GUID)
                                    GoTo CalculateIndex
                                Else
                                    If .Resize = False Then
                                        rewidth = "0"
                                        reheight = "0"
                                    End If
                                End If
                                If .Move And (Not IsNumeric(pmoveX) Or Not IsNumeric(pmoveY)) Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Window move x or y is not numeric!", GUIDP, GUID)
                                    GoTo CalculateIndex
                                Else
                                    If .Move = False Then
                                        pmoveX = "0"
                                        pmoveY = "0"
                                    End If
                                End If
                                If Not ResizeMoveWindow(TextPlaceHolder(.WindowTitle), .Resize, rewidth, reheight, .Move, pmoveX, pmoveY, varwinexe) Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Window """ & TextPlaceHolder(.WindowTitle) & """ not found!", GUIDP, GUID)
                                End If
                            End With
                        Case Commands.changedisplaystyle
                            ' The error text names the executable only when SetWinExeName holds
                            ' something other than an empty value or "ERR!".
                            If ChangeDisplayStyle(MacroActions(j).ChangeDisplayStyle) = False Then
                                Dim varwinexe As String = GetVariable("SetWinExeName")
                                Dim varwinexename As String = ""
                                If varwinexe <> "" And varwinexe <> "ERR!" Then varwinexename = " with executable name """ & varwinexe & """"
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Window """ & TextPlaceHolder(MacroActions(j).ChangeDisplayStyle.WindowTitle) & """" & varwinexename & " not found!", GUIDP, GUID)
                            End If
                        Case Commands.BlockInput
                            ' Both branches swallow every exception from BlockInput, so a failed
                            ' call is silent and execution continues.
                            If MacroActions(j).BlockInput Then
                                Try
                                    NativeMethods.BlockInput(True)
                                Catch ex As ThreadAbortException

                                Catch ex2 As ThreadInterruptedException

                                Catch ex3 As Exception

                                End Try
                            Else
                                Try
                                    NativeMethods.BlockInput(False)
                                Catch ex As ThreadAbortException

                                Catch ex2 As ThreadInterruptedException

                                Catch ex3 As Exception

                                End Try
                            End If
                        Case Commands.speechtotext
                            ' A result of -1 moves j to the first intellicmdexit marker at or
                            ' after j, so the section following that marker runs next. With no
                            ' marker, j ends at MacroActions.Length; the clamp at the end of the
                            ' iteration pulls it to the last index and the pass ends.
                            If SpeechToText(MacroActions(j).SpeechToText) = -1 Then
                                Dim i As Long
                                For i = j To MacroActions.Length - 1
                                    If MacroActions(i).MacroType = Commands.intellicmdexit Then
                                        Exit For
                                    End If
                                Next
                                j = i
                            End If
                        Case Commands.WriteToLog
                            Dim writeLog As New Main.MacroAction
                            writeLog = MacroActions(j)
                            ' Text and label are resolved before forwarding, so f receives final
                            ' strings.
                            writeLog.WriteToLog.Text = TextPlaceHolder(writeLog.WriteToLog.Text)
                            writeLog.WriteToLog.Label = TextPlaceHolder(writeLog.WriteToLog.Label)
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), writeLog, CommandIndex, Nothing, GUIDP, GUID)
                        Case Commands.OpenFileAction
                            ' The first attempt uses FileName as stored. On any failure other than
                            ' abort or interrupt, relativestart is set and GoTo ForError retries
                            ' once with ResolveFilePath. On that retry, when no WorkingDirectory
                            ' is given, the resolved file's own directory is used. A second
                            ' failure sends three messages and ends the run through ExitMacro. The
                            ' Finally block closes the Process object after each attempt,
                            ' including the one abandoned by the GoTo.
                            Dim relativestart As Boolean = False
ForError:
                            Dim MyProcess As New Process()
                            Try
                                MyProcess.StartInfo.WindowStyle = MacroActions(j).OpenFileAction.WindowStyle
                                If relativestart Then
                                    MyProcess.StartInfo.FileName = ResolveFilePath(MacroActions(j).OpenFileAction.FileName)
                                Else
                                    MyProcess.StartInfo.FileName = MacroActions(j).OpenFileAction.FileName
                                End If
                                MyProcess.StartInfo.Arguments = TextPlaceHolder(MacroActions(j).OpenFileAction.Arguments)
                                If MacroActions(j).OpenFileAction.WorkingDirectory = "" And relativestart Then
                                    MyProcess.StartInfo.WorkingDirectory = Path.GetDirectoryName(Path.GetFullPath(ResolveFilePath(MacroActions(j).OpenFileAction.FileName)))
                                Else
                                    MyProcess.StartInfo.WorkingDirectory = Path.GetFullPath(ResolveDirectoryPath(MacroActions(j).OpenFileAction.WorkingDirectory))
                                End If
                                MyProcess.Start()
                                ' With WaitForExit set, the thread blocks until the process ends
                                ' and its exit code becomes ErrorLevel. Without it, ErrorLevel
                                ' keeps its previous value.
                                If MacroActions(j).OpenFileAction.WaitForExit Then
                                    Dim start As DateTime = Now
                                    MyProcess.WaitForExit()
                                    ErrorLevel = MyProcess.ExitCode
                                End If
                            Catch ex As ThreadAbortException

                            Catch ex2 As ThreadInterruptedException

                            Catch e As Exception
                                If relativestart = False Then
                                    relativestart = True
                                    GoTo ForError
                                End If
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Cause: " & e.Message.ToString, GUIDP, GUID)
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, MacroActions(j).OpenFileAction.FileName, GUIDP, GUID)
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: can not open the file", GUIDP, GUID)
                                GoTo ExitMacro
                            Finally
                                MyProcess.Close()
                                MyProcess = Nothing
                            End Try
                        Case Commands.PlaySound
                            Dim playsound As Main.MacroAction = MacroActions(j)
                            Dim soundfile As String
                            ' A ";" in the stored file list picks one entry at random before
                            ' placeholders are resolved, so a ";" inside a variable's value is not
                            ' treated as a separator. For example, "a.wav;b.wav" yields one of the
                            ' two names.
                            If playsound.PlaySound.AudioFile.Contains(";") Then
                                Dim fields() As String = playsound.PlaySound.AudioFile.Split(";")
                                soundfile = fields(GetRandom(0, fields.Length - 1))
                            Else
                                soundfile = playsound.PlaySound.AudioFile
                            End If
                            playsound.PlaySound.AudioFile = TextPlaceHolder(soundfile)
                            playsound.PlaySound.Volume = TextPlaceHolder(playsound.PlaySound.Volume)
                            playsound.PlaySound.SoundDevice = TextPlaceHolder(playsound.PlaySound.SoundDevice)
                            ' The checks run in this order, and the first failure reports an error
                            ' and skips the action through CalculateIndex. The device must be
                            ' numeric when given, PlayStart and PlayEnd numeric when given, Volume
                            ' numeric and between 0 and 100, and the resolved file name non-empty.
                            If playsound.PlaySound.SoundDevice <> "" Then
                                If IsNumeric(playsound.PlaySound.SoundDevice) = False Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Sound Device number variable does not resolve to a numeric value!", GUIDP, GUID)
                                    GoTo CalculateIndex
                                End If
                            End If
                            If playsound.PlaySound.PlayStart <> "" Then playsound.PlaySound.PlayStart = TextPlaceHolder(playsound.PlaySound.PlayStart)
                            If playsound.PlaySound.PlayStart <> "" And IsNumeric(playsound.PlaySound.PlayStart) = False Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: PlayStart variable not numeric!", GUIDP, GUID)
                                GoTo CalculateIndex
                            End If
                            If playsound.PlaySound.PlayEnd <> "" Then playsound.PlaySound.PlayEnd = TextPlaceHolder(playsound.PlaySound.PlayEnd)
                            If playsound.PlaySound.PlayEnd <> "" And IsNumeric(playsound.PlaySound.PlayEnd) = False Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: PlayEnd variable not numeric!", GUIDP, GUID)
                                GoTo CalculateIndex
                            End If
                            If IsNumeric(playsound.PlaySound.Volume) = False Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Volume variable not numeric!", GUIDP, GUID)
                                GoTo CalculateIndex
                            Else
                                ' Both bounds are inclusive: "0" and "100" pass, while "-1" or
                                ' "100.5" are rejected.
                                If CDbl(playsound.PlaySound.Volume) < 0 Or CDbl(playsound.PlaySound.Volume) > 100 Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Volume should be 0-100!", GUIDP, GUID)
                                    GoTo CalculateIndex
                                End If
                            End If
                            If playsound.PlaySound.AudioFile = "" Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Sound file name is empty!", GUIDP, GUID)
                                GoTo CalculateIndex
                            End If
                            Try
                                ' A False result is reported as a missing file, and other
                                ' exceptions are reported with their message. Either way the macro
                                ' continues with the next action.
                                If PlaySoundNaudio(playsound, f, GUIDP, GUID) = False Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Sound file not found!", GUIDP, GUID)
                                End If
                            Catch ex As ThreadAbortException

                            Catch ex2 As ThreadInterruptedException

                            Catch ex3 As Exception
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: " & ex3.Message.ToString, GUIDP, GUID)
                            End Try
                            playsound = Nothing
                            soundfile = Nothing
                        Case Commands.SpeakText
                            Dim speakt As Main.SpeakTextAction = MacroActions(j).SpeakText
                            speakt.SoundDevice = TextPlaceHolder(speakt.SoundDevice)
                            ' An empty or "0" device uses a SpeechSynthesizer on the default
                            ' output; any other resolved value is handed to TTSToAudioDevice. A
                            ' new synthesizer is created each time. The previous one is disposed
                            ' only when it is not speaking, so speech from an earlier step is left
                            ' undisposed rather than cut off.
                            If speakt.SoundDevice = "" Or speakt.SoundDevice = "0" Then
                                If speaker IsNot Nothing AndAlso speaker.State <> SynthesizerState.Speaking Then speaker.Dispose()
                                speaker = New SpeechSynthesizer
                                speaker.Rate = MacroActions(j).SpeakText.Speed
                                speaker.Volume = MacroActions(j).SpeakText.Volume
                                Try
                                    speaker.SetOutputToDefaultAudioDevice()
                                Catch ex As ThreadAbortException

                                Catch ex2 As ThreadInterruptedException

                                Catch ex3 As Exception
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Can't set output to default device! Reason: " & ex3.Message.ToString, GUIDP, GUID)
                                End Try
                                Try
                                    ' The literal "Default" keeps the synthesizer's default voice.
                                    ' A voice name SelectVoice rejects reports an error and skips
                                    ' the action.
                                    If MacroActions(j).SpeakText.Voice <> "Default" Then
                                        speaker.SelectVoice(MacroActions(j).SpeakText.Voice)
                                    End If
                                Catch ex As ThreadAbortException

                                Catch ex2 As ThreadInterruptedException

                                Catch ex3 As Exception
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Text to speech voice not found!", GUIDP, GUID)
                                    GoTo CalculateIndex
                                End Try
                                ' The ";" test looks at the unresolved text, while the split is
                                ' done on the resolved text, and one random part is spoken. This
                                ' branch never treats the text as SSML, and Sync chooses the
                                ' blocking Speak over SpeakAsync.
                                If MacroActions(j).SpeakText.Text.Contains(";") Then
                                    Dim fields() As String = TextPlaceHolder(MacroActions(j).SpeakText.Text).Split(";")
                                    Try
                                        If MacroActions(j).SpeakText.Sync Then
                                            speaker.Speak(fields(GetRandom(0, fields.Length - 1)))
                                        Else
                                            speaker.SpeakAsync(fields(GetRandom(0, fields.Length - 1)))
                                        End If
                                    Catch ex As ThreadAbortException

                                    Catch ex2 As ThreadInterruptedException

                                    Catch ex As Exception
                                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Text to speech API responded with error: " & ex.Message.ToString, GUIDP, GUID)
                                    End Try
                                Else
                                    ' Without ";", Sync still speaks asynchronously and then waits
                                    ' in a polling loop of Sleeper calls instead of one blocking
                                    ' Speak. Text starting with "<?xml version=" or "<speak
                                    ' version=" is passed as SSML.
                                    If MacroActions(j).SpeakText.Sync Then
                                        Dim speakext As String = TextPlaceHolder(MacroActions(j).SpeakText.Text)
                                        Try
                                            If speakext.StartsWith("<?xml version=") Or speakext.StartsWith("<speak version=") Then
                                                'SSML
                                                Try
                                                    speaker.SpeakSsmlAsync(speakext)
                                                    ' Up to 11 checks 10 ms apart give the synthesizer
                                                    ' about 110 ms to enter the Speaking state; if it
                                                    ' never does, the wait loop below ends at once. Once
                                                    ' speaking, the state is polled every 50 ms until it
                                                    ' stops.
                                                    For k As Integer = 0 To 10
                                                        If speaker.State = SynthesizerState.Speaking Then Exit For
                                                        Sleeper(10)
                                                    Next
                                                    Do While speaker.State = SynthesizerState.Speaking
                                                        Sleeper(50)
                                                    Loop
                                                Catch ex As ThreadAbortException

                                                Catch ex2 As ThreadInterruptedException

                                                Catch ex As Exception
                                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Text to speech API responded with error: " & ex.Message.ToString, GUIDP, GUID)
                                                End Try
                                            Else
                                                Try
                                                    speaker.SpeakAsync(speakext)
                                                    For k As Integer = 0 To 10
                                                        If speaker.State = SynthesizerState.Speaking Then Exit For
                                                        Sleeper(10)
                                                    Next
                                                    Do While speaker.State = SynthesizerState.Speaking
                                                        Sleeper(50)
                                                    Loop
                                                Catch ex As ThreadAbortException

                                                Catch ex2 As ThreadInterruptedException

                                                Catch ex As Exception

                                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Text to speech API responded with error: " & ex.Message.ToString, GUIDP, GUID)
                                                End Try
                                            End If
                                        Catch ex As ThreadAbortException
                                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Text to speech aborted", GUIDP, GUID)
                                        Catch ex2 As ThreadInterruptedException
                                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Text to speech aborted", GUIDP, GUID)
                                        Catch ex3 As Exception
                                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Text to speech API responded with error: " & ex3.Message.ToString, GUIDP, GUID)
                                        End Try
                                    Else
                                        ' Without Sync, speech is started and the macro moves on
                                        ' immediately, so the synthesizer keeps speaking while
                                        ' later actions run.
                                        Dim speakex As String = TextPlaceHolder(MacroActions(j).SpeakText.Text)
                                        Try
                                            If speakex.StartsWith("<?xml version=") Or speakex.StartsWith("<speak version=") Then
                                                'SSML
                                                speaker.SpeakSsmlAsync(speakex)
                                            Else
                                                speaker.SpeakAsync(speakex)
                                            End If
                                        Catch ex As ThreadAbortException

                                        Catch ex2 As ThreadInterruptedException

                                        Catch ex As Exception
                                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Text to speech API responded with error: " & ex.Message.ToString, GUIDP, GUID)
                                        End Try
                                    End If
                                End If
                            Else
                                ' TTSToAudioDevice receives speakt, whose SoundDevice was resolved
                                ' above.
                                TTSToAudioDevice(speakt)
                            End If
                        Case Commands.inserttext
                            ' There are three entry modes. Without UseKeyboard the resolved text
                            ' goes to InsertText. With it, SimulateKeybEntry types the text, or
                            ' SimulateUnicodeEntry when UseAlternative is set; both are paced by
                            ' ClickDuration and ClickDelay.
                            If Not MacroActions(j).InsertText.UseKeyboard Then
                                InsertText(TextPlaceHolder(MacroActions(j).InsertText.Text))
                            Else
                                If Not MacroActions(j).InsertText.UseAlternative Then
                                    SimulateKeybEntry(TextPlaceHolder(MacroActions(j).InsertText.Text), MacroActions(j).InsertText.ClickDuration, MacroActions(j).InsertText.ClickDelay)
                                Else
                                    SimulateUnicodeEntry(TextPlaceHolder(MacroActions(j).InsertText.Text), MacroActions(j).InsertText.ClickDuration, MacroActions(j).InsertText.ClickDelay)
                                End If
                            End If
                        Case Commands.ClipboardCom
                            ' Both branches send the same outer key code 162, with third argument
                            ' 0 before and 1 after, around a middle key code sent with argument 2.
                            ' Only that middle code depends on whether Clipboard is 0.
                            If MacroActions(j).Clipboard = 0 Then
                                GenerateKey(162, False, 0, 0)
                                GenerateKey(67, False, 2, 0)
                                GenerateKey(162, False, 1, 0)
                            Else
                                GenerateKey(162, False, 0, 0)
                                GenerateKey(86, False, 2, 0)
                                GenerateKey(162, False, 1, 0)
                            End If
                        Case Commands.DialogCom
                            ShowDialog(MacroActions(j).ShowDialog)
                        Case Commands.ShowOSD
                            ' The forwarded action is built from the Deepclone result with
                            ' MacroType ShowOSD. ManualPosition X and Y are resolved only when
                            ' they are not already numeric, and every text element is resolved.
                            Dim OSDX As New Main.MacroAction With {.MacroType = Commands.ShowOSD}
                            OSDX.ShowOSD = MacroActions(j).ShowOSD.Deepclone
                            If Not IsNumeric(OSDX.ShowOSD.ManualPosition.X) Then OSDX.ShowOSD.ManualPosition.X = TextPlaceHolder(OSDX.ShowOSD.ManualPosition.X)
                            If Not IsNumeric(OSDX.ShowOSD.ManualPosition.Y) Then OSDX.ShowOSD.ManualPosition.Y = TextPlaceHolder(OSDX.ShowOSD.ManualPosition.Y)
                            For i As Integer = 0 To OSDX.ShowOSD.OSDTextElements.Length - 1
                                OSDX.ShowOSD.OSDTextElements(i).Text = TextPlaceHolder(OSDX.ShowOSD.OSDTextElements(i).Text)
                            Next
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), OSDX, CommandIndex, Nothing, GUIDP, GUID)
                        Case Commands.passwordprompt
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), MacroActions(j), CommandIndex, Nothing, GUIDP, GUID)
                        Case Commands.loopaction
                            ' A loop start pushes a frame, growing the array by one through ReDim
                            ' Preserve. The frame's returnto is the first body action and its
                            ' total starts at 1. The forward scan finds the matching end marker by
                            ' counting nested starts and ends, and stores it in exitindex; when
                            ' nothing matches, it stores MacroActions.Length.
                            If MacroActions(j).LoopAction.LoopStartStop Then
                                If Loops Is Nothing Then
                                    ReDim Loops(0)
                                Else
                                    ReDim Preserve Loops(Loops.Count)
                                End If
                                Loops(Loops.Count - 1).returnto = j + 1
                                Loops(Loops.Count - 1).total = 1
                                LastLoopIndex = Loops(Loops.Count - 1).total
                                Dim innerloop As Integer = 0
                                Dim i2 As Integer
                                For i2 = j + 1 To MacroActions.Length - 1
                                    If MacroActions(i2).MacroType = Commands.loopaction Then
                                        If MacroActions(i2).LoopAction.LoopStartStop = False Then
                                            If innerloop = 0 Then Exit For
                                            innerloop -= 1
                                        Else
                                            innerloop += 1
                                        End If
                                    End If
                                Next
                                Loops(Loops.Count - 1).exitindex = i2
                                ' A LoopCount written literally as "0" gives count -1, an endless
                                ' loop. Otherwise the resolved value is used, so a variable
                                ' resolving to "0" also repeats without end through the end-marker
                                ' handling. A non-numeric value ends the whole run through
                                ' ExitMacro.
                                If MacroActions(j).LoopAction.LoopCount = "0" Then
                                    Loops(Loops.Count - 1).count = -1
                                Else
                                    Dim dresolvedloopcount As String = TextPlaceHolder(MacroActions(j).LoopAction.LoopCount)
                                    If IsNumeric(dresolvedloopcount) Then
                                        Loops(Loops.Count - 1).count = dresolvedloopcount
                                    Else
                                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: variable in loop start is not numeric!", GUIDP, GUID)
                                        GoTo ExitMacro
                                    End If
                                End If
                            End If
                        Case Commands.roundrobinstart
                            ' rotateitered is False at the first round-robin start of a pass, so
                            ' this block does nothing then. At later starts in the same pass, it
                            ' skips to the first roundrobinstop at or after j, or to the last
                            ' index when there is none.
                            If rotateitered Then
                                Dim temp As Integer = j
                                terminatefindendif = MacroActions.Length - 1
                                For j2 As Integer = temp To MacroActions.Length - 1
                                    If MacroActions(j2).MacroType = Commands.roundrobinstop Then
                                        terminatefindendif = j2
                                        Exit For
                                    End If
                                Next
                            End If
                            ' At the first start of a pass with RotateIndex above 0, the jump goes
                            ' to the RotateIndex-th roundrobinstart counted from the top, and
                            ' execution continues after it. With starts at 4 and 10 and
                            ' RotateIndex 2, the first start reached jumps to 10 and runs from 11.
                            ' A RotateIndex larger than the number of starts jumps nowhere but
                            ' still marks the pass as rotated. RotateIndex 0 or below leaves every
                            ' start marker inert.
                            If RotateIndex > 0 And rotateitered = False Then
                                rotateitered = True
                                Dim rratret As Integer = 0
                                For j2 As Integer = 0 To MacroActions.Length - 1
                                    If MacroActions(j2).MacroType = Commands.roundrobinstart Then
                                        rratret += 1
                                        If rratret = RotateIndex Then
                                            terminatefindendif = j2
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        Case Commands.intellicmdexit
                            ' Reached in normal flow, intellicmdexit skips ahead to the first
                            ' exitsafe marker at or after j. The section between the two markers
                            ' therefore runs only when a failure path jumps to the intellicmdexit
                            ' marker. With no exitsafe marker, the pass ends at the last index.
                            Dim termexit As Boolean = False
                            For j2 As Integer = j To MacroActions.Length - 1
                                If MacroActions(j2).MacroType = Commands.exitsafe Then
                                    j = j2
                                    termexit = True
                                    Exit For
                                End If
                            Next
                            If termexit = False Then
                                terminatefindendif = MacroActions.Length - 1
                                GoTo CalculateIndex
                            End If
#Region "WaitForPixel"
                        Case Commands.waitforpixel
                            Dim pixelCol As Color
                            Dim timestart As Long = Now.Ticks
                            Dim timeoutflag As Boolean = True
                            Dim condition As Boolean = False
                            Dim valx As String = TextPlaceHolder(MacroActions(j).WaitForPixel.Position.X)
                            Dim valy As String = TextPlaceHolder(MacroActions(j).WaitForPixel.Position.Y)
                            Dim captMouse As Bitmap = Nothing
                            ' Position texts are resolved first, and a non-numeric X or Y ends the
                            ' whole run through ExitMacro.
                            If Not IsNumeric(valx) Or Not IsNumeric(valy) Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: variable in WaitForPixel action is not numeric!", GUIDP, GUID)
                                GoTo ExitMacro
                            End If
                            ' Relative positions are measured from the chosen corner of the
                            ' foreground window; "+" between a text and a number adds numerically.
                            ' With Left 100, Right 500 and X "20", TopLeft gives 120, TopRight 480
                            ' and Center 100 + 200 + 20 = 320. Offsets from right or bottom
                            ' corners are subtracted, so positive values move inward.
                            If MacroActions(j).WaitForPixel.RelativeToWindowPos Then
                                Dim mrect As RECT
                                NativeMethods.GetWindowRect(NativeMethods.GetForegroundWindow, mrect)
                                Select Case MacroActions(j).WaitForPixel.RelativePosCorner
                                    Case MacroCornerSelection.TopLeft
                                        valx += mrect.Left
                                        valy += mrect.Top
                                    Case MacroCornerSelection.TopRight
                                        valx = mrect.Right - valx
                                        valy += mrect.Top
                                    Case MacroCornerSelection.BottomLeft
                                        valx += mrect.Left
                                        valy = mrect.Bottom - valy
                                    Case MacroCornerSelection.BottomRight
                                        valx = mrect.Right - valx
                                        valy = mrect.Bottom - valy
                                    Case MacroCornerSelection.Center
                                        valx += mrect.Left + (mrect.Right - mrect.Left) / 2
                                        valy += mrect.Top + (mrect.Bottom - mrect.Top) / 2
                                End Select

                            End If

                            ' In CaptureMouseOnly mode the cursor image is drawn over a magenta
                            ' background into a new bitmap. Coordinates then index into that
                            ' bitmap rather than the screen, and any point outside it reads as
                            ' Magenta.
                            If MacroActions(j).WaitForPixel.CaptureMouseOnly Then
                                Dim hposX As Integer = 0
                                Dim hposY As Integer = 0
                                Dim cursorImage As Bitmap = CaptureCursor(hposX, hposY)
                                If Not cursorImage Is Nothing Then
                                    Dim RCT = New Rectangle(0, 0, cursorImage.Width, cursorImage.Height)
                                    Dim nBMP = New Bitmap(cursorImage.Width, cursorImage.Height)
                                    Dim g = Graphics.FromImage(nBMP)
                                    g.Clear(Color.Magenta)
                                    g.DrawImage(cursorImage, RCT)
                                    g.Flush()
                                    captMouse = CType(nBMP.Clone, Bitmap)
                                    g.Dispose()
                                    nBMP.Dispose()
                                    cursorImage.Dispose()
                                End If
                            End If

                            Dim sampleArea As Boolean = False
                            ' Timeout is in milliseconds and is turned into ticks by dividing by
                            ' 1000 and multiplying by 10,000,000, so 2000 gives a deadline
                            ' 20,000,000 ticks (2 s) after the start. Each round reads the sample
                            ' pattern once, then waits Pollrate in two halves.
                            While Not condition And timestart + MacroActions(j).WaitForPixel.Timeout / 1000 * 10000000 >= Now.Ticks
                                Dim counter As Integer = 0
                                Dim counterState As Integer = 0
                                Do
                                    ' Radius 0 samples only the given point. A larger radius walks
                                    ' outward: counter is the distance and counterState the
                                    ' direction. States 0 to 7 go right, down-right, down,
                                    ' down-left, left, up-left, up and up-right, with y growing
                                    ' downward. At distance 0 every direction step reads the
                                    ' centre.
                                    If MacroActions(j).WaitForPixel.Radius = 0 Then
                                        If MacroActions(j).WaitForPixel.CaptureMouseOnly = False Then
                                            pixelCol = GetPixelColor(valx, valy)
                                        Else
                                            If captMouse IsNot Nothing AndAlso (valx >= 0 And valx < captMouse.Width And (valy >= 0 And valy < captMouse.Height)) Then
                                                pixelCol = captMouse.GetPixel(valx, valy)
                                            Else
                                                pixelCol = Color.Magenta
                                            End If
                                        End If
                                    Else
                                        Dim pixX As Integer = 0
                                        Dim pixY As Integer = 0
                                        If counter = 0 Then
                                            If MacroActions(j).WaitForPixel.CaptureMouseOnly = False Then
                                                pixelCol = GetPixelColor(valx, valy)
                                            Else
                                                If captMouse IsNot Nothing AndAlso (valx >= 0 And valx < captMouse.Width And (valy >= 0 And valy < captMouse.Height)) Then
                                                    pixelCol = captMouse.GetPixel(valx, valy)
                                                Else
                                                    pixelCol = Color.Magenta
                                                End If
                                            End If
                                        Else
                                            Select Case counterState
                                                Case 0
                                                    pixX = valx + counter
                                                    pixY = valy
                                                Case 1
                                                    ' Diagonal directions are dropped once 100 / Radius
                                                    ' * counter exceeds 70. With Radius 10, diagonals
                                                    ' are read up to distance 7 and skipped at 8 to 10.
                                                    ' The state is advanced by hand because Continue Do
                                                    ' bypasses the usual increment, and in state 7 the
                                                    ' skip also moves on to the next distance.
                                                    If 100 / MacroActions(j).WaitForPixel.Radius * counter > 70 Then counterState = counterState + 1 : Continue Do
                                                    pixX = valx + counter
                                                    pixY = valy + counter
                                                Case 2
                                                    pixX = valx
                                                    pixY = valy + counter
                                                Case 3
                                                    If 100 / MacroActions(j).WaitForPixel.Radius * counter > 70 Then counterState = counterState + 1 : Continue Do
                                                    pixX = valx - counter
                                                    pixY = valy + counter
                                                Case 4
                                                    pixX = valx - counter
                                                    pixY = valy
                                                Case 5
                                                    If 100 / MacroActions(j).WaitForPixel.Radius * counter > 70 Then counterState = counterState + 1 : Continue Do
                                                    pixX = valx - counter
                                                    pixY = valy - counter
                                                Case 6
                                                    pixX = valx
                                                    pixY = valy - counter
                                                Case 7
                                                    If 100 / MacroActions(j).WaitForPixel.Radius * counter > 70 Then counterState = 0 : counter = counter + 1 : Continue Do
                                                    pixX = valx + counter
                                                    pixY = valy - counter
                                            End Select
                                            sampleArea = False
                                            ' RestrictXorY 1 skips samples whose horizontal offset
                                            ' exceeds RestrictPixel, and 2 does the same for the
                                            ' vertical offset. With RestrictXorY 1, RestrictPixel
                                            ' 3 and Radius 10, only points within 3 pixels left or
                                            ' right of the centre are read, a strip 7 pixels wide.
                                            ' Skipped samples neither read a colour nor change
                                            ' condition.
                                            If MacroActions(j).WaitForPixel.RestrictXorY = 1 Then
                                                If pixX > valx Then
                                                    If pixX - valx > MacroActions(j).WaitForPixel.RestrictPixel Then
                                                        sampleArea = True
                                                    End If
                                                Else
                                                    If valx - pixX > MacroActions(j).WaitForPixel.RestrictPixel Then
                                                        sampleArea = True
                                                    End If
                                                End If
                                            ElseIf MacroActions(j).WaitForPixel.RestrictXorY = 2 Then
                                                If pixY > valy Then
                                                    If pixY - valy > MacroActions(j).WaitForPixel.RestrictPixel Then
                                                        sampleArea = True
                                                    End If
                                                Else
                                                    If valy - pixY > MacroActions(j).WaitForPixel.RestrictPixel Then
                                                        sampleArea = True
                                                    End If
                                                End If
                                            End If

                                            If sampleArea = False Then
                                                If MacroActions(j).WaitForPixel.CaptureMouseOnly = False Then
                                                    pixelCol = GetPixelColor(pixX, pixY)
                                                Else
                                                    If captMouse IsNot Nothing AndAlso (pixX >= 0 And pixX < captMouse.Width And (pixY >= 0 And pixY < captMouse.Height)) Then
                                                        pixelCol = captMouse.GetPixel(pixX, pixY)
                                                    Else
                                                        pixelCol = Color.Magenta
                                                    End If
                                                End If
                                            End If
                                        End If
                                        counterState = counterState + 1
                                        If counterState = 8 Then
                                            counterState = 0
                                            counter = counter + 1
                                        End If
                                    End If
                                    If sampleArea = False Then

                                        ' Only the sums of the three channels are compared, within
                                        ' Tolerance either way. A target of 200, 100, 50 sums to
                                        ' 350 and a pixel of 180, 110, 40 sums to 330; the
                                        ' difference of 20 matches with Tolerance 25. Colours with
                                        ' equal sums, such as pure red and pure green, compare as
                                        ' equal.
                                        Dim curr As Integer = CInt(pixelCol.R) + pixelCol.G + pixelCol.B
                                        Dim defi As Integer = MacroActions(j).WaitForPixel.ColorRed + MacroActions(j).WaitForPixel.ColorGreen + MacroActions(j).WaitForPixel.ColorBlue
                                        If MacroActions(j).WaitForPixel.WaitForDisappear = False Then
                                            ' The empty Then parts mean the statements after Else
                                            ' run only when the difference lies within Tolerance.
                                            If curr - defi < 0 Then
                                                If curr - defi < -MacroActions(j).WaitForPixel.Tolerance Then Else condition = True : Exit Do
                                            Else
                                                If curr - defi > MacroActions(j).WaitForPixel.Tolerance Then Else condition = True : Exit Do
                                            End If
                                        Else
                                            ' In disappear mode each sample starts as satisfied
                                            ' and is reset when it still matches, which also
                                            ' clears timeoutflag. The Do is left at the first
                                            ' still-matching sample, so success needs every
                                            ' sampled point to differ from the target.
                                            condition = True
                                            If curr - defi < 0 Then
                                                If curr - defi < -MacroActions(j).WaitForPixel.Tolerance Then Else condition = False : timeoutflag = False
                                            Else
                                                If curr - defi > MacroActions(j).WaitForPixel.Tolerance Then Else condition = False : timeoutflag = False
                                            End If
                                        End If
                                    End If
                                    If MacroActions(j).WaitForPixel.WaitForDisappear = False And condition Then Exit Do
                                    If MacroActions(j).WaitForPixel.WaitForDisappear = True And condition = False Then Exit Do
                                    If MacroActions(j).WaitForPixel.Radius = 0 Then Exit Do
                                    ' The pattern ends once distance Radius has been covered, when
                                    ' counter reaches Radius + 1.
                                    If counter > 0 AndAlso counter = MacroActions(j).WaitForPixel.Radius + 1 Then Exit Do

                                Loop
                                If MacroActions(j).WaitForPixel.WaitForDisappear = False And condition Or MacroActions(j).WaitForPixel.WaitForDisappear And condition Then Exit While
                                Sleeper(MacroActions(j).WaitForPixel.Pollrate / 2)
                                Sleeper(MacroActions(j).WaitForPixel.Pollrate / 2)
                            End While
                            ' The cursor bitmap is disposed once polling ends, whatever the
                            ' outcome.
                            If captMouse IsNot Nothing Then captMouse.Dispose()
                            pixelCol = Nothing
                            timestart = Nothing
                            ' When condition is False outside a loop, control goes to nextCommand.
                            ' Inside a loop, ExitLoop off also goes to nextCommand, while ExitLoop
                            ' on continues with the next action unless the current frame's count
                            ' is 1. A True condition with ExitLoop on jumps to the next loop
                            ' marker at or after j, normally the enclosing end. CalculateIndex
                            ' pops that end's frame, so execution leaves the loop.
                            If condition = False AndAlso Loops Is Nothing Then
                                GoTo nextCommand
                            End If
                            If condition = False AndAlso Not Loops Is Nothing Then
                                If MacroActions(j).WaitForPixel.ExitLoop = False Then
                                    GoTo nextCommand
                                Else
                                    If Loops(Loops.Count - 1).count = 1 Then
                                        GoTo nextCommand
                                    End If
                                End If
                            End If
                            If condition AndAlso Not Loops Is Nothing And MacroActions(j).WaitForPixel.ExitLoop Then
                                Dim i As Long
                                For i = j To MacroActions.Length - 1
                                    If MacroActions(i).MacroType = Commands.loopaction Then
                                        Exit For
                                    End If
                                Next
                                terminatefindendif = i
                            End If
                            condition = Nothing
#End Region
                        Case Commands.GetKeyState
                            Dim keyState As Integer
                            Dim condition As Boolean = False
                            Dim timestart As Long = Now.Ticks
                            ' Polls every 20 ms until the condition holds or Timeout milliseconds
                            ' pass, using the same tick conversion as WaitForPixel. With
                            ' GetToggle, only the raw GetKeyState results 1 and -127 count as 1.
                            ' Otherwise, any non-zero GetAsyncKeyState result counts as 1.
                            While Not condition And timestart + MacroActions(j).GetKeyState.Timeout / 1000 * 10000000 >= Now.Ticks
                                If MacroActions(j).GetKeyState.GetToggle = True Then
                                    keyState = NativeMethods.GetKeyState(MacroActions(j).GetKeyState.Key)
                                    If keyState = 1 Or keyState = -127 Then
                                        keyState = 1
                                    Else
                                        keyState = 0
                                    End If
                                Else
                                    keyState = NativeMethods.GetAsyncKeyState(MacroActions(j).GetKeyState.Key)
                                    If keyState <> 0 Then
                                        keyState = 1
                                    Else
                                        keyState = 0
                                    End If
                                End If
                                ' Without WaitForKey the state is read once and the loop is left
                                ' immediately. DownOnUpOff True waits for state 1, and False waits
                                ' for state 0. The last state read is stored in the named variable
                                ' even after a timeout, and a timed-out wait goes to nextCommand.
                                If MacroActions(j).GetKeyState.WaitForKey Then
                                    If MacroActions(j).GetKeyState.DownOnUpOff = True Then
                                        If keyState = 1 Then condition = True
                                    Else
                                        If keyState = 0 Then condition = True
                                    End If
                                Else
                                    Exit While
                                End If
                                Sleeper(20)
                            End While
                            SetVariable(MacroActions(j).GetKeyState.VariableName, keyState)
                            If condition = False AndAlso MacroActions(j).GetKeyState.WaitForKey = True Then
                                GoTo nextCommand
                            End If
                        Case Commands.SendVirtualKeys
#Region "SendVirtualKeys"
                            ' KeyCodes are resolved before sending. The timing values and the
                            ' target-window options pass through as stored.
                            SendVirtualKeys(TextPlaceHolder(MacroActions(j).SendVirtualKeys.KeyCodes), MacroActions(j).SendVirtualKeys.ClickDuration, MacroActions(j).SendVirtualKeys.ClickDelay, MacroActions(j).SendVirtualKeys.SendToAnotherWindow, MacroActions(j).SendVirtualKeys.TargetWindow)
#End Region
                        Case Commands.ShowUI
#Region "ShowUI"
                            ShowUI(MacroActions(j).ShowUI)
#End Region
                        Case Commands.GotoLabel
#Region "GotoLabel"
                            ' The first setlabel whose Label equals GotoLabel, searched from the
                            ' top of the list, becomes the jump target, so execution continues
                            ' after the label. Without a match no jump happens and the next action
                            ' runs.
                            For i As Integer = 0 To MacroActions.Length - 1
                                If MacroActions(i).MacroType = Commands.setlabel Then
                                    If MacroActions(i).Label = MacroActions(j).GotoLabel Then
                                        terminatefindendif = i
                                        Exit For
                                    End If
                                End If
                            Next
#End Region
                        Case Commands.exitmacro
                            ' Leaving the While also skips any remaining repeats. The
                            ' THREADFINISHED notice after the loop still runs.
                            GoTo ExitMacro
                        Case Commands.continue_
#Region "Continue"
                            ' Scans forward for the end marker of the enclosing loop, counting
                            ' nested starts and ends. The jump lands on that end marker, so Next
                            ' steps past it without the end-marker handling. Because the
                            ' stack-trimming scan includes the marker, one frame is popped and
                            ' execution leaves the enclosing loop.
                            Dim iflvl As Integer = 0
                            Dim i As Integer
                            For i = j + 1 To MacroActions.Length - 1
                                If MacroActions(i).MacroType = Commands.loopaction Then
                                    If MacroActions(i).LoopAction.LoopStartStop Then
                                        iflvl = iflvl + 1
                                    End If
                                    If MacroActions(i).LoopAction.LoopStartStop = False Then
                                        If iflvl = 0 Then Exit For
                                        iflvl = iflvl - 1
                                    End If
                                End If
                            Next
                            terminatefindendif = i
#End Region
                        Case Commands.[Exit]
#Region "Exit"
                            ' Also finds the matching end marker, but the jump lands one action
                            ' before it and the trimming scan excludes it, so no frame is popped.
                            ' The end marker itself is dispatched next: it decrements the count
                            ' and either restarts the body or finishes the loop as usual.
                            Dim itothis As Integer = 0
                            Dim i As Integer
                            For i = j + 1 To MacroActions.Length - 1
                                If MacroActions(i).MacroType = Commands.loopaction Then
                                    If MacroActions(i).LoopAction.LoopStartStop Then
                                        itothis = itothis + 1
                                    End If
                                    If MacroActions(i).LoopAction.LoopStartStop = False Then
                                        If itothis = 0 Then Exit For
                                        itothis = itothis - 1
                                    End If
                                End If
                            Next
                            terminatefindendif = i - 1
#End Region
                        Case Commands.ifconditionalelseif
                            ' IfOrElseIf True marks an opening if and False an else-if. At an
                            ' else-if whose block already took a branch (top of IfIters True), the
                            ' scan skips to the matching end, counting nested ifs. It pops the
                            ' entry here because Next will step past that end marker without
                            ' dispatching it.
                            If MacroActions(j).IfElseIf.IfOrElseIf = False Then
                                If Not IfIters Is Nothing Then
                                    If IfIters.Length > 0 Then
                                        If IfIters(IfIters.Length - 1) = True Then
                                            Dim innerif As Integer = 0
                                            Dim itothis As Integer = 0
                                            For innerif = j + 1 To MacroActions.Length - 1
                                                If MacroActions(innerif).MacroType = Commands.ifconditionalelseif And MacroActions(innerif).IfElseIf.IfOrElseIf = True Then
                                                    itothis = itothis + 1
                                                ElseIf MacroActions(innerif).MacroType = Commands.ifconditionalend Then
                                                    If itothis = 0 Then
                                                        Exit For
                                                    End If
                                                    itothis = itothis - 1
                                                End If
                                            Next
                                            If Not IfIters Is Nothing Then
                                                If IfIters.Length > 0 Then IfIters = RemoveAt(IfIters, IfIters.Length - 1)
                                            End If
                                            j = innerif
                                            GoTo CalculateIndex
                                        End If
                                    End If
                                End If
                            End If
                            ' An opening if pushes a new IfIters entry, while an else-if reuses
                            ' the top entry, which was False for control to get here. The result
                            ' is stored on top so a later else or else-if knows whether a branch
                            ' ran.
                            Dim tCond As Boolean = CheckCondition(MacroActions(j).IfElseIf.Condition)
                            If MacroActions(j).IfElseIf.IfOrElseIf = True Then
                                If IfIters Is Nothing Then
                                    ReDim IfIters(0)
                                Else
                                    ReDim Preserve IfIters(IfIters.Length)
                                End If
                            End If
                            If Not IfIters Is Nothing Then
                                If IfIters.Length > 0 Then IfIters(IfIters.Length - 1) = tCond
                            End If
                            ' When the condition is False, the scan finds the next else-if, else
                            ' or end at the same nesting level and stops one action before it, so
                            ' that marker is dispatched next. An else-if is then tested, an else
                            ' runs its body and an end pops the entry. Example: If at 2, ElseIf at
                            ' 5, Else at 8, End at 11. A false If sets j to 4, so 5 is tested
                            ' next; if 5 is true, the Else at 8 later skips to 11.
                            If tCond = False Then
                                Dim innerif As Integer = 0
                                Dim itothis As Integer = 0
                                For innerif = j + 1 To MacroActions.Length - 1
                                    If MacroActions(innerif).MacroType = Commands.ifconditionalelseif And MacroActions(innerif).IfElseIf.IfOrElseIf = True Then
                                        itothis = itothis + 1
                                    End If
                                    If MacroActions(innerif).MacroType = Commands.ifconditionalelseif And MacroActions(innerif).IfElseIf.IfOrElseIf = False Then
                                        If itothis = 0 Then
                                            innerif = innerif - 1
                                            Exit For
                                        End If
                                    End If
                                    If MacroActions(innerif).MacroType = Commands.ifconditionalelse Or MacroActions(innerif).MacroType = Commands.ifconditionalend Then
                                        If itothis > 0 Then
                                            If MacroActions(innerif).MacroType = Commands.ifconditionalend Then
                                                itothis = itothis - 1
                                            End If
                                        Else
                                            innerif = innerif - 1
                                            Exit For
                                        End If
                                    End If
                                Next
                                j = innerif
                            End If
                        Case Commands.ifconditionalelse
                            ' An else runs its body when IfIters is empty or its top is False.
                            ' When the top is True or IfIters is Nothing, it skips to the matching
                            ' end, pops the entry and moves past that end marker.
                            If Not IfIters Is Nothing Then
                                If IfIters.Length = 0 Then
                                    GoTo CalculateIndex
                                Else
                                    If IfIters(IfIters.Length - 1) = False Then
                                        GoTo CalculateIndex
                                    End If
                                End If
                            End If
                            Dim innerif As Integer = 0
                            Dim itothis As Integer = 0
                            For innerif = j + 1 To MacroActions.Length - 1
                                If MacroActions(innerif).MacroType = Commands.ifconditionalelseif And MacroActions(innerif).IfElseIf.IfOrElseIf = True Then
                                    itothis = itothis + 1
                                End If
                                If (MacroActions(innerif).MacroType = Commands.ifconditionalelse Or MacroActions(innerif).MacroType = Commands.ifconditionalend) And itothis = 0 Then
                                    Exit For
                                End If
                                If MacroActions(innerif).MacroType = Commands.ifconditionalend Then
                                    itothis = itothis - 1
                                End If
                            Next
                            If Not IfIters Is Nothing Then
                                If IfIters.Length > 0 Then IfIters = RemoveAt(IfIters, IfIters.Length - 1)
                            End If
                            j = innerif
                        Case Commands.ifconditionalend
                            ' An end marker reached in normal flow pops the entry of its block.
                            ' End markers stepped over by the branch scans are popped by those
                            ' scans instead.
                            If Not IfIters Is Nothing Then
                                If IfIters.Length > 0 Then IfIters = RemoveAt(IfIters, IfIters.Length - 1)
                            End If
                        Case Commands.SendToPlugin
                            ' The plugin request is rebuilt with Param1 to Param3 resolved, while
                            ' PluginName, PluginID and Synch are copied as stored.
                            Dim sendplugin As New Main.MacroAction
                            sendplugin.MacroType = Commands.SendToPlugin
                            sendplugin.SendToPlugin.PluginName = MacroActions(j).SendToPlugin.PluginName
                            sendplugin.SendToPlugin.PluginID = MacroActions(j).SendToPlugin.PluginID
                            sendplugin.SendToPlugin.Param1 = TextPlaceHolder(MacroActions(j).SendToPlugin.Param1)
                            sendplugin.SendToPlugin.Param2 = TextPlaceHolder(MacroActions(j).SendToPlugin.Param2)
                            sendplugin.SendToPlugin.Param3 = TextPlaceHolder(MacroActions(j).SendToPlugin.Param3)
                            sendplugin.SendToPlugin.Synch = MacroActions(j).SendToPlugin.Synch
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), sendplugin, CommandIndex, Nothing, GUIDP, GUID)
                        Case Commands.setvariable
                            ' The value is stored as given, without placeholder resolution.
                            SetVariable(MacroActions(j).SetVariable.Name, MacroActions(j).SetVariable.Value)
                    End Select
                    ' Normal completion of an action bypasses the nextCommand and ExitMacro
                    ' blocks.
                    GoTo CalculateIndex
nextCommand:
                    ' nextCommand is the failure path of the wait actions and similar steps. It
                    ' jumps to the first intellicmdexit marker at or after j, so the section after
                    ' that marker runs. With no such marker, control falls into ExitMacro and the
                    ' whole run ends.
                    For i As Integer = j To MacroActions.Length - 1
                        If MacroActions(i).MacroType = Commands.intellicmdexit Then
                            terminatefindendif = i
                            GoTo CalculateIndex
                        End If
                    Next
ExitMacro:
                    ' Leaves the outer loop and skips any remaining repeats. No exception is
                    ' involved, so the THREADFINISHED notice still follows.
                    Exit While
CalculateIndex:
                    ' Before a jump is applied, the loop markers between j and the target are
                    ' counted, so frames of loops being left are popped. Jumping forward, each end
                    ' counts one and each start minus one; jumping backward, the signs swap.
                    ' Leaving one loop forward through its end gives 1 and the stack shrinks by
                    ' one; a result that would leave no frames sets Loops to Nothing.
                    If terminatefindendif > -1 Then
                        If Not Loops Is Nothing Then
                            Dim loopscount As Integer = 0
                            If terminatefindendif < j Then
                                For i As Integer = j To terminatefindendif Step -1
                                    If MacroActions(i).MacroType = Commands.loopaction Then
                                        If MacroActions(i).LoopAction.LoopStartStop Then
                                            loopscount = loopscount + 1
                                        ElseIf MacroActions(i).LoopAction.LoopStartStop = False Then
                                            loopscount = loopscount - 1
                                        End If
                                    End If
                                Next
                            Else
                                For i As Integer = j To terminatefindendif
                                    If MacroActions(i).MacroType = Commands.loopaction Then
                                        If MacroActions(i).LoopAction.LoopStartStop = False Then
                                            loopscount = loopscount + 1
                                        ElseIf MacroActions(i).LoopAction.LoopStartStop Then
                                            loopscount = loopscount - 1
                                        End If
                                    End If
                                Next
                            End If
                            If Loops.Count - loopscount - 1 >= 0 Then
                                ReDim Preserve Loops(Loops.Count - loopscount - 1)
                            Else
                                Loops = Nothing
                            End If
                        End If
                        ' IfIters is trimmed the same way, counting opening ifs and end markers,
                        ' before j takes the target. The Next that follows then runs the action
                        ' after the target.
                        If j < MacroActions.Count Then
                            If Not IfIters Is Nothing Then
                                Dim ifcount As Integer = 0
                                If terminatefindendif < j Then
                                    For i As Integer = j To terminatefindendif Step -1
                                        If MacroActions(i).MacroType = Commands.ifconditionalelseif And MacroActions(i).IfElseIf.IfOrElseIf = True Then
                                            ifcount = ifcount + 1
                                        ElseIf MacroActions(i).MacroType = Commands.ifconditionalend Then
                                            ifcount = ifcount - 1
                                        End If
                                    Next
                                Else
                                    For i As Integer = j To terminatefindendif
                                        If MacroActions(i).MacroType = Commands.ifconditionalend Then
                                            ifcount = ifcount + 1
                                        ElseIf MacroActions(i).MacroType = Commands.ifconditionalelseif And MacroActions(i).IfElseIf.IfOrElseIf = True Then
                                            ifcount = ifcount - 1
                                        End If
                                    Next
                                End If
                                If IfIters.Count - ifcount - 1 >= 0 Then
                                    ReDim Preserve IfIters(IfIters.Count - ifcount - 1)
                                Else
                                    IfIters = Nothing
                                End If
                            End If
                            j = terminatefindendif
                        End If
                    End If
                    If Repbck Then
                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, j, "REPBCK", GUIDP, GUID)
                    End If
                    ' The clamp keeps j inside the list, so a target at or beyond the end makes
                    ' Next finish the pass.
                    If j > MacroActions.Length - 1 Then
                        j = MacroActions.Length - 1
                    End If
                    If j < 0 Then j = 0
                Next
            End While
            ' The notice is sent only on this path and the abort path; an interrupted run sends
            ' none.
            If WaitingThread <> "" Then f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "THREADFINISHED", GUIDP, WaitingThread)
        Catch ex As ThreadInterruptedException
            ' An interrupt that reaches here ends the run quietly after cancelling speech still
            ' playing. Interrupts raised inside actions that have their own handlers are caught
            ' there and do not end the run.
            If Not speaker Is Nothing Then
                If speaker.State = SynthesizerState.Speaking Then
                    speaker.SpeakAsyncCancelAll()
                End If
            End If
        Catch ex As ThreadAbortException
            ' The runtime raises a ThreadAbortException again at the end of each handler that
            ' catches it. Aborts caught inside actions therefore still arrive here, and after this
            ' block the abort carries on past the ShowUIForm close. THREADFINISHED is still sent
            ' unless f.AppIsClosing is True.
            If Not speaker Is Nothing Then
                If speaker.State = SynthesizerState.Speaking Then
                    speaker.SpeakAsyncCancelAll()
                End If
            End If
            If WaitingThread <> "" And f.AppIsClosing = False Then f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "THREADFINISHED", GUIDP, WaitingThread)
        Catch ex As Exception
            If Not speaker Is Nothing Then
                If speaker.State = SynthesizerState.Speaking Then
                    speaker.SpeakAsyncCancelAll()
                End If
            End If
            ' Other exceptions are handed to f through ReceiveExceptionEvent unless the
            ' application is closing. No THREADFINISHED notice is sent on this path.
            If f.AppIsClosing = False Then
                f.Invoke(New ReceiveExceptionEvent(AddressOf f.ReceiveExceptionEvent), ex)
            End If
        End Try
        ' Reached after normal completion, a caught interrupt or another exception, so ShowUIForm
        ' is closed when set. The early CheckTargetWindow exit returns before this point.
        If ShowUIForm IsNot Nothing Then
            ShowUIForm.Close()
        End If
    End Sub
End Class
