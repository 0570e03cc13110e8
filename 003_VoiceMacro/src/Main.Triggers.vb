Imports System.Threading
Imports Speech = System.Speech.Recognition
Imports Server = Microsoft.Speech.Recognition

''' <summary>
''' What starts a macro besides the editor's Test: the speech recognizer, keyboard and mouse
''' shortcuts (HookHandler), game controllers (DirectInputHandler), the scheduler, the remote
''' listener, the command line and plug-ins. Each trigger takes the macros of the active profiles
''' (ActiveProfileIndexes) and starts them with StartMacro.
''' </summary>
Partial Public Class Main

#Region "Voice"

    ''' <summary>The engine listening now (System.Speech or Microsoft.Speech), Nothing when not listening.</summary>
    Private Recognizer As Object
    ''' <summary>The phrases the engine listens for, with their affixes, by text (any case).</summary>
    Private VoicePhrases As Dictionary(Of String, VoicePhrase)

    Public Structure VoicePhrase
        Public ProfileGUID As String
        Public CommandGUID As String
        ''' <summary>The phrase without the group's prefix and suffix.</summary>
        Public Phrase As String
        Public Prefix As String
        Public Suffix As String
    End Structure

    ''' <summary>
    ''' Listens, if Listen is on, for the phrases of the active macros on the engine chosen in the
    ''' recognizer settings (serverRecognizer: Microsoft.Speech). The argument is not used: callers
    ''' always rebuild the engine.
    ''' </summary>
    Public Sub StartRecognizer(ByVal x As Boolean)
        RemoveRecognizer(False)
        If Not ListenOn OrElse _Profiles Is Nothing Then Return
        VoicePhrases = BuildVoicePhrases()
        Dim words As String() = VoicePhrases.Keys.ToArray
        ' Microsoft.Speech has no dictation grammar.
        Dim dictation As Boolean = Not serverRecognizer AndAlso _AppConfig.DictWeight > 0
        If words.Length = 0 AndAlso Not dictation Then
            WriteToLog("No voice commands in the active profiles", Color.Orange, "-1", "i", "")
            Return
        End If
        Dim engine As Object = Nothing
        Try
            Dim grammar As Object = Nothing
            If serverRecognizer Then
                Dim e As New Server.SpeechRecognitionEngine(CType(FindRecognizer(Server.SpeechRecognitionEngine.InstalledRecognizers), Server.RecognizerInfo))
                AddHandler e.SpeechRecognized, AddressOf Recognizer_SpeechRecognized
                AddHandler e.SpeechRecognitionRejected, AddressOf Recognizer_SpeechRecognitionRejected
                AddHandler e.AudioLevelUpdated, AddressOf Recognizer_AudioLevelUpdated
                engine = e
                If words.Length > 0 Then grammar = New Server.Grammar(New Server.GrammarBuilder(New Server.Choices(words)))
            Else
                Dim e As New Speech.SpeechRecognitionEngine(CType(FindRecognizer(Speech.SpeechRecognitionEngine.InstalledRecognizers), Speech.RecognizerInfo))
                AddHandler e.SpeechRecognized, AddressOf Recognizer_SpeechRecognized
                AddHandler e.SpeechRecognitionRejected, AddressOf Recognizer_SpeechRecognitionRejected
                AddHandler e.AudioLevelUpdated, AddressOf Recognizer_AudioLevelUpdated
                engine = e
                If words.Length > 0 Then grammar = New Speech.Grammar(New Speech.GrammarBuilder(New Speech.Choices(words)))
                If dictation Then
                    e.LoadGrammar(New Speech.DictationGrammar With {.Name = "Dictation", .Weight = CSng(_AppConfig.DictWeight)})
                End If
            End If
            If grammar IsNot Nothing Then
                grammar.Name = "Commands"
                grammar.Weight = CSng(Math.Max(0, Math.Min(1, _AppConfig.WordWeight)))
                engine.LoadGrammar(grammar)
            End If
            engine.SetInputToDefaultAudioDevice()
            Try
                engine.BabbleTimeout = TimeSpan.FromMilliseconds(_AppConfig.BabbleTimeout)
                engine.InitialSilenceTimeout = TimeSpan.FromSeconds(_AppConfig.InitialSilenceTimeout)
                engine.EndSilenceTimeout = TimeSpan.FromMilliseconds(_AppConfig.EndSilenceTimeout)
                engine.EndSilenceTimeoutAmbiguous = TimeSpan.FromMilliseconds(_AppConfig.EndSilenceTimeoutAmbiguous)
            Catch ex As Exception
                WriteToLog("Recognizer timeouts not accepted: " & ex.Message, Color.Orange, "-1", "!", "")
            End Try
            Recognizer = engine
            engine.RecognizeAsync(If(serverRecognizer, CObj(Server.RecognizeMode.Multiple), CObj(Speech.RecognizeMode.Multiple)))
            WriteToLog("Listening with " & engine.RecognizerInfo.Description & " (" & words.Length & " phrases)", Color.Black, "-1", "i", "")
        Catch ex As Exception
            Recognizer = Nothing
            If engine IsNot Nothing Then engine.Dispose()
            WriteToLog("Could not start the speech recognizer: " & ex.Message, Color.Red, "-1", "!", "Recognizer error")
        End Try
    End Sub

    ''' <summary>Stops listening and releases the engine. The argument is not used.</summary>
    Public Sub RemoveRecognizer(ByVal x As Boolean)
        If Recognizer Is Nothing Then Return
        Dim engine As Object = Recognizer
        Recognizer = Nothing
        MicLevel = 0
        Try
            engine.RecognizeAsyncCancel()
            engine.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The recognizer whose description is the configured one, else one of the engine's culture, else the first.</summary>
    Private Function FindRecognizer(ByVal installed As IEnumerable) As Object
        Dim found As Object = Nothing
        For Each r As Object In installed
            If r.Description = _AppConfig.RecognizerEngine Then Return r
            If found Is Nothing OrElse (r.Culture.IetfLanguageTag = currentEngineCulti AndAlso found.Culture.IetfLanguageTag <> currentEngineCulti) Then found = r
        Next
        Return found
    End Function

    ''' <summary>
    ''' Every phrase of the active macros that use recognition (Modules' phrase syntax). A macro in
    ''' a group with prefixes or suffixes is heard only with one of them, unless it ignores them.
    ''' The first macro with a phrase keeps it; the current profile comes first.
    ''' </summary>
    Public Function BuildVoicePhrases() As Dictionary(Of String, VoicePhrase)
        Dim d As New Dictionary(Of String, VoicePhrase)(StringComparer.OrdinalIgnoreCase)
        For Each p As Integer In ActiveProfileIndexes()
            If _Profiles(p).Commands Is Nothing Then Continue For
            For Each cmd As Commands In _Profiles(p).Commands
                If Not cmd.UseRecognition OrElse cmd.Inactive OrElse String.IsNullOrEmpty(cmd.RecocnitionText) Then Continue For
                Dim affixes As List(Of String()) = If(cmd.IgnoreGroupAffixes, New List(Of String()), GroupAffixes(_Profiles(p).Groups, cmd.Group))
                If affixes.Count = 0 Then affixes.Add({"", ""})
                For Each phrase As String In Modules.GetVariableCommands(cmd.RecocnitionText)
                    phrase = Words(phrase)
                    If phrase = "" Then Continue For
                    For Each a As String() In affixes
                        Dim text As String = Words(a(0) & " " & phrase & " " & a(1))
                        If Not d.ContainsKey(text) Then d.Add(text, New VoicePhrase With {.ProfileGUID = _Profiles(p).GUID, .CommandGUID = cmd.GUID, .Phrase = phrase, .Prefix = a(0), .Suffix = a(1)})
                    Next
                Next
            Next
        Next
        Return d
    End Function

    ''' <summary>
    ''' {prefix, suffix} pairs of the macro's group ("" = Groups(0), "[no group]"): each of Prefixes,
    ''' each of Suffixes and each "prefix+suffix" of PrefixesSuffixes (";" lists).
    ''' </summary>
    Private Shared Function GroupAffixes(ByVal groups As Group(), ByVal name As String) As List(Of String())
        Dim l As New List(Of String())
        If groups Is Nothing OrElse groups.Length = 0 Then Return l
        Dim g As Group = groups(0)
        For Each x As Group In groups
            If (x.Name & "") = (name & "") Then g = x : Exit For
        Next
        If name <> "" AndAlso (g.Name & "") <> name Then Return l
        For Each s As String In SplitList(g.Prefixes)
            l.Add({s, ""})
        Next
        For Each s As String In SplitList(g.Suffixes)
            l.Add({"", s})
        Next
        For Each s As String In SplitList(g.PrefixesSuffixes)
            Dim i As Integer = s.IndexOf("+"c)
            If i >= 0 Then l.Add({Words(s.Substring(0, i)), Words(s.Substring(i + 1))}) Else l.Add({s, ""})
        Next
        Return l
    End Function

    ''' <summary>The non-empty entries of a ";" list, each with single spaces.</summary>
    Private Shared Function SplitList(ByVal list As String) As List(Of String)
        Dim l As New List(Of String)
        For Each s As String In (list & "").Split(";"c)
            Dim w As String = Words(s)
            If w <> "" Then l.Add(w)
        Next
        Return l
    End Function

    Private Shared Function Words(ByVal text As String) As String
        Return String.Join(" ", (text & "").Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    Private Sub Recognizer_SpeechRecognized(ByVal sender As Object, ByVal e As Object)
        If InvokeRequired Then
            BeginInvoke(New Action(Of Object, Object)(AddressOf Recognizer_SpeechRecognized), sender, e)
        ElseIf sender Is Recognizer Then
            Heard(e.Result.Text, e.Result.Confidence, False)
        End If
    End Sub

    Private Sub Recognizer_SpeechRecognitionRejected(ByVal sender As Object, ByVal e As Object)
        If InvokeRequired Then
            BeginInvoke(New Action(Of Object, Object)(AddressOf Recognizer_SpeechRecognitionRejected), sender, e)
        ElseIf sender Is Recognizer Then
            Heard(e.Result.Text, e.Result.Confidence, True)
        End If
    End Sub

    Private Sub Recognizer_AudioLevelUpdated(ByVal sender As Object, ByVal e As Object)
        MicLevel = e.AudioLevel
    End Sub

    ''' <summary>
    ''' A recognized text runs its macro unless its confidence is under the threshold. A rejected
    ''' one runs only when it is a known phrase and "Process failed recognitions" is on. Text the
    ''' dictation grammar heard is only kept as {LastRecognized}.
    ''' </summary>
    Private Sub Heard(ByVal text As String, ByVal confidence As Single, ByVal rejected As Boolean)
        LastRecognized = text & ""
        Dim entry As VoicePhrase = Nothing
        Dim known As Boolean = VoicePhrases IsNot Nothing AndAlso VoicePhrases.TryGetValue(Words(text), entry)
        If rejected AndAlso Not (known AndAlso _AppConfig.ProcessFailed) Then
            WriteToLog("Not recognized: " & text, Color.Orange, "-1", "i", "Not recognized")
            PlayRecognizerFailedSound()
        ElseIf Not known Then
            WriteToLog("Heard: " & text, Color.Gray, "-1", "i", "")
        ElseIf _AppConfig.ConfidentThres > 0 AndAlso confidence * 100 < _AppConfig.ConfidentThres Then
            WriteToLog("Under threshold (" & CInt(confidence * 100) & "%): " & text, Color.Orange, entry.ProfileGUID & "/" & entry.CommandGUID, "i", "Under threshold")
            PlayRecognizerFailedSound()
        Else
            RunVoiceCommand(entry, text, 0)
        End If
    End Sub

    Private Sub PlayRecognizerFailedSound()
        If String.IsNullOrEmpty(_AppConfig.SoundRecognizerFailed) Then Return
        Dim a As New MacroAction
        a.PlaySound = New PlaySoundAction With {.AudioFile = _AppConfig.SoundRecognizerFailed, .Volume = "100", .SoundDevice = "", .PlayStart = "", .PlayEnd = ""}
        MainPlaySoundNaudio(a, Guid.NewGuid.ToString, "", "")
    End Sub

    ''' <summary>Runs a heard phrase's macro, except in a disabled group or while commands are ignored ({IgnoreExceptions} still run).</summary>
    Private Sub RunVoiceCommand(ByVal entry As VoicePhrase, ByVal text As String, ByVal activatedBy As Short)
        Dim p, c As Integer
        If Not FindCommand(entry.ProfileGUID, entry.CommandGUID, p, c) Then Return
        Dim key As String = entry.ProfileGUID & "/" & entry.CommandGUID
        If GroupDisabled(_Profiles(p).Commands(c).Group) Then
            WriteToLog("Group disabled: " & text, Color.Gray, key, "i", "")
        ElseIf IgnoreCommandsOn AndAlso Not InList(GetVariable("IgnoreExceptions", ""), entry.Phrase, text) Then
            WriteToLog("Ignored: " & text, Color.Gray, key, "i", "")
        Else
            ' {RecCommand} is the phrase as the grammar has it, so {OnlyCommand} can take the affixes off.
            StartMacro(p, c, activatedBy, Words(entry.Prefix & " " & entry.Phrase & " " & entry.Suffix), entry.Prefix, entry.Suffix)
        End If
    End Sub

    ''' <summary>True when the group is named in {DisabledGroups}.</summary>
    Private Shared Function GroupDisabled(ByVal group As String) As Boolean
        Return Not String.IsNullOrEmpty(group) AndAlso InList(GetVariable("DisabledGroups", ""), group)
    End Function

    Private Shared Function InList(ByVal list As String, ParamArray values As String()) As Boolean
        Dim items As List(Of String) = SplitList(list)
        For Each v As String In values
            Dim w As String = Words(v)
            For Each item As String In items
                If String.Equals(item, w, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        Next
        Return False
    End Function
#End Region

#Region "Shortcuts and controllers"

    Private HookThread As Thread
    Private ControllerThread As Thread

    ''' <summary>Starts HookHandler on its own thread for the shortcuts of the active macros.</summary>
    Private Sub StartHotkeys()
        StopHotkeys()
        Dim l As New List(Of HotkeyCollection)
        For Each p As Integer In ActiveProfileIndexes()
            If _Profiles(p).Commands Is Nothing Then Continue For
            For c As Integer = 0 To _Profiles(p).Commands.Length - 1
                Dim cmd As Commands = _Profiles(p).Commands(c)
                If Not cmd.UseShortCut OrElse cmd.Inactive Then Continue For
                With cmd.ShortCut
                    Dim mouse As Boolean = .lButton Or .rButton Or .mButton Or .xButton1 Or .xButton2 Or .ScrollUp Or .ScrollDown Or .ScrollLeft Or .ScrollRight
                    If .Key = Keys.None AndAlso Not mouse Then Continue For
                    l.Add(New HotkeyCollection With {.ShortCut = cmd.ShortCut, .ProfileIndex = p, .CommandIndex = c, .IsMouse = mouse, .PassTrough = cmd.ShortCut.PassThrough})
                End With
            Next
        Next
        If l.Count = 0 Then Return
        ' HookHandler stops at the first match unless HasMoreOfThis is set: entries of one key or
        ' button are put together and all but the last flagged, so each of them is tried.
        Dim hotkeys As HotkeyCollection() = GroupedByTrigger(l, AddressOf ShortCutTrigger)
        For i As Integer = 0 To hotkeys.Length - 2
            hotkeys(i).HasMoreOfThis = ShortCutTrigger(hotkeys(i)) = ShortCutTrigger(hotkeys(i + 1))
        Next
        Dim handler As New HookHandler(hotkeys, Me)
        HookThread = New Thread(AddressOf handler.StartHandlers) With {.IsBackground = True, .Name = "Shortcuts"}
        HookThread.Start()
    End Sub

    Private Shared Function ShortCutTrigger(ByVal h As HotkeyCollection) As String
        With h.ShortCut
            Return String.Join(",", .Key, .lButton, .rButton, .mButton, .xButton1, .xButton2, .ScrollUp, .ScrollDown, .ScrollLeft, .ScrollRight)
        End With
    End Function

    ''' <summary>l, those of one trigger put together, in the order the triggers first come.</summary>
    Private Shared Function GroupedByTrigger(Of T)(ByVal l As List(Of T), ByVal trigger As Func(Of T, String)) As T()
        Dim grouped As New List(Of T)
        For Each entry As T In l
            Dim at As Integer = grouped.Count
            For i As Integer = grouped.Count - 1 To 0 Step -1
                If trigger(grouped(i)) = trigger(entry) Then at = i + 1 : Exit For
            Next
            grouped.Insert(at, entry)
        Next
        Return grouped.ToArray
    End Function

    ''' <summary>The interrupt ends HookHandler's loop, which then removes its hook handlers.</summary>
    Private Sub StopHotkeys()
        If HookThread Is Nothing Then Return
        HookThread.Interrupt()
        HookThread.Join(1000)
        HookThread = Nothing
    End Sub

    ''' <summary>
    ''' 0 stop, 1 start, 2 toggle the controllers (_AppConfig.WasUsingController). While
    ''' RemapControllers tests a new mapping, the macros' controller IDs are read through it.
    ''' </summary>
    Public Sub ChangeController(ByVal state As Integer)
        Dim turnOn As Boolean = NewState(_AppConfig.WasUsingController, CShort(state))
        If ControllerThread IsNot Nothing Then
            ' DirectInputHandler releases its devices on the interrupt.
            ControllerThread.Interrupt()
            ControllerThread = Nothing
        End If
        _AppConfig.WasUsingController = turnOn
        If Not turnOn OrElse _Profiles Is Nothing Then Return
        Dim testMap As List(Of RemapControllers.FromToList) = Nothing
        If Application.OpenForms("RemapControllers") IsNot Nothing AndAlso RemapControllers.TestNewControllerMap Then testMap = RemapControllers.fromto
        Dim l As New List(Of ControllerCollection)
        For Each p As Integer In ActiveProfileIndexes()
            If _Profiles(p).Commands Is Nothing Then Continue For
            For c As Integer = 0 To _Profiles(p).Commands.Length - 1
                Dim cmd As Commands = _Profiles(p).Commands(c)
                If Not cmd.UseController OrElse cmd.Inactive OrElse cmd.Controller.Button = 0 Then Continue For
                Dim ctl As Controller = cmd.Controller
                If testMap IsNot Nothing Then
                    For Each ft As RemapControllers.FromToList In testMap
                        If CStr(ctl.ID) = ft.FromID Then ctl.ID = CShort(ft.ToID) : Exit For
                    Next
                End If
                l.Add(New ControllerCollection With {.Controller = ctl, .ProfileIndex = p, .CommandIndex = c})
            Next
        Next
        If l.Count = 0 Then Return
        Dim controllers As ControllerCollection() = GroupedByTrigger(l, AddressOf ControllerTrigger)
        For i As Integer = 0 To controllers.Length - 2
            controllers(i).HasMoreOfThis = ControllerTrigger(controllers(i)) = ControllerTrigger(controllers(i + 1))
        Next
        Dim handler As New DirectInputHandler(controllers, Me)
        ControllerThread = New Thread(AddressOf handler.StartHandlers) With {.IsBackground = True, .Name = "Controllers"}
        ControllerThread.Start()
    End Sub

    Private Shared Function ControllerTrigger(ByVal x As ControllerCollection) As String
        Return x.Controller.ControllerIndex & "," & x.Controller.Button
    End Function

    ''' <summary>A shortcut (type 0) or controller (type 1) event from HookHandler or DirectInputHandler.</summary>
    Public Sub ProcessHotKeyEvent(ByVal pIndex As Integer, ByVal cIndex As Integer, ByVal Direction As Integer, ByVal type As Integer)
        If If(type = 1, Not _AppConfig.WasUsingController, Not ShortCutsOn) Then Return
        If _Profiles Is Nothing OrElse pIndex < 0 OrElse pIndex >= _Profiles.Length OrElse _Profiles(pIndex).Commands Is Nothing OrElse cIndex < 0 OrElse cIndex >= _Profiles(pIndex).Commands.Length Then Return
        If GroupDisabled(_Profiles(pIndex).Commands(cIndex).Group) Then Return
        StartMacro(pIndex, cIndex, If(type = 1, 9S, 1S))
    End Sub
#End Region

#Region "Scheduler"

    Private WithEvents TimerScheduler As New System.Windows.Forms.Timer With {.Interval = 250}
    ''' <summary>When each schedule ("profileGUID/macroGUID/index") last started its macro, while its event lasts.</summary>
    Private ReadOnly ScheduleStarted As New Dictionary(Of String, DateTime)
    Private LoggedNextEvent As DateTime

    Private Sub StartScheduler()
        LastNextEvent = DateTime.MinValue
        TimerScheduler.Enabled = True
    End Sub

    Private Sub StopScheduler()
        TimerScheduler.Enabled = False
    End Sub

    ''' <summary>Recalculates when the next event is due, at least once a minute, or when LastNextEvent was reset.</summary>
    Private Sub TimerScheduler_Tick(sender As Object, e As EventArgs) Handles TimerScheduler.Tick
        If Not SchedulerOn OrElse MainStarting OrElse _Profiles Is Nothing Then Return
        If LastNextEvent <> DateTime.MinValue AndAlso Now < LastNextEvent Then Return
        RunSchedules()
    End Sub

    ''' <summary>
    ''' Asks SetScheduler for each schedule's next event (SetNextStart keeps the schedule's repeat
    ''' state in _Profiles), starts the macros whose event is due, once per event, and logs the
    ''' next event when it changes.
    ''' </summary>
    Private Sub RunSchedules()
        Dim nextEvent As DateTime = DateTime.MaxValue, nextText As String = "", nextKey As String = "-1"
        For Each p As Integer In ActiveProfileIndexes()
            Dim cmds As Commands() = _Profiles(p).Commands
            If cmds Is Nothing Then Continue For
            For c As Integer = 0 To cmds.Length - 1
                If Not cmds(c).UseScheduler OrElse cmds(c).Inactive OrElse cmds(c).Schedulers Is Nothing Then Continue For
                For s As Integer = 0 To cmds(c).Schedulers.Length - 1
                    Dim key As String = _Profiles(p).GUID & "/" & cmds(c).GUID & "/" & s
                    Dim text As String
                    ' SetNextStart counts a finite repeat down each time it gives the next step, so
                    ' the step asked for after the last run is kept until it is due.
                    With cmds(c).Schedulers(s)
                        If .RepeatChecked AndAlso .RepeatCount > 0 AndAlso .LastEvent <> DateTime.MinValue Then text = .NextEvent.ToString Else text = SetScheduler.SetNextStart(cmds(c).Schedulers(s))
                    End With
                    Dim due As DateTime = cmds(c).Schedulers(s).NextEvent
                    If due <> DateTime.MinValue AndAlso due <= Now AndAlso Not ScheduleStarted.ContainsKey(key) Then
                        ScheduleStarted(key) = due
                        With cmds(c).Schedulers(s)
                            If .RepeatChecked Then
                                If .RepeatCount <= 0 Then .RepeatCount = .RepeatTimes + 1
                                .LastEvent = due
                            End If
                        End With
                        StartMacro(p, c, 6)
                        ' Asked again after the run: a repeat's next step follows the LastEvent just set.
                        text = SetScheduler.SetNextStart(cmds(c).Schedulers(s))
                        due = cmds(c).Schedulers(s).NextEvent
                    End If
                    ' Still due: its event lasts and it has run, so there is nothing ahead of it to count.
                    If due <> DateTime.MinValue AndAlso due <= Now Then Continue For
                    ScheduleStarted.Remove(key)
                    If due <> DateTime.MinValue AndAlso due < nextEvent Then
                        nextEvent = due
                        nextText = Modules.GetFirstString(cmds(c).RecocnitionText) & ": " & text
                        nextKey = _Profiles(p).GUID & "/" & cmds(c).GUID
                    End If
                Next
            Next
        Next
        If nextEvent <> DateTime.MaxValue AndAlso nextEvent <> LoggedNextEvent Then
            WriteToLog("Next event: " & nextText, Color.Black, nextKey, "i", "")
        End If
        LoggedNextEvent = nextEvent
        LastNextEvent = If(nextEvent < Now.AddMinutes(1), nextEvent, Now.AddMinutes(1))
    End Sub
#End Region

#Region "Command line and remote control"

    Private Remote As RemoteListener
    Private Const DefaultRemotePort As Integer = 8080

    ''' <summary>The remote listener's settings; host "" is 127.0.0.1, port 0 is 8080.</summary>
    Partial Public Structure AppConfig
        Public RemoteListenerOn As Boolean
        Public RemoteHost As String
        Public RemotePort As Integer
    End Structure

    ''' <summary>StartWebServer blocks, so it runs on its own thread (Modules.ListenerTaskThread).</summary>
    Private Sub StartRemoteListener()
        StopRemoteListener()
        If Not _AppConfig.RemoteListenerOn Then Return
        Dim host As String = If(String.IsNullOrEmpty(_AppConfig.RemoteHost), "127.0.0.1", _AppConfig.RemoteHost)
        Remote = New RemoteListener(Me, host, If(_AppConfig.RemotePort > 0, _AppConfig.RemotePort, DefaultRemotePort))
        Dim th As New Thread(AddressOf Remote.StartWebServer) With {.IsBackground = True, .Name = "RemoteListener"}
        Modules.ListenerTaskThread.RemoveAll(AddressOf ThreadEnded)
        Modules.ListenerTaskThread.Add(th)
        th.Start()
    End Sub

    Private Sub StopRemoteListener()
        If Remote Is Nothing Then Return
        Remote.StopWebServer()
        Remote = Nothing
    End Sub

    ''' <summary>A second start of the program hands its command line to this one.</summary>
    Public Sub NewArgs(ByVal e As ApplicationServices.StartupNextInstanceEventArgs)
        Dim args As String() = e.CommandLine.ToArray
        If InvokeRequired Then
            Invoke(New Action(Of String(), Integer, String)(AddressOf ProcessArguments), args, 5, "")
        Else
            ProcessArguments(args, 5, "")
        End If
    End Sub

    ''' <summary>
    ''' Carries out the command line (TriggerID 5) or what the remote listener received (10, from
    ''' RemIPAdress): /executemacro=profileGUID/macroGUID, /setvariable:name=value,
    ''' /voicecommand=phrase and /showwindow. TriggerID is the {ActivatedBy} of the macros started.
    ''' </summary>
    Public Sub ProcessArguments(ByVal Args As String(), ByVal TriggerID As Integer, ByVal RemIPAdress As String)
        If Args Is Nothing Then Return
        Dim from As String = If(TriggerID = 10, RemIPAdress & ": ", "Command line: ")
        For Each arg As String In Args
            If String.IsNullOrEmpty(arg) Then Continue For
            Dim a As String = arg.Trim
            Dim lower As String = a.ToLower
            If lower.StartsWith("/showwindow") Then
                If Not MainStarting Then RestoreWindow()
            ElseIf lower.StartsWith("/executemacro=") Then
                Dim guids As String() = a.Substring(14).Trim(""""c).Split("/"c)
                Dim p, c As Integer
                If guids.Length = 2 AndAlso FindCommand(guids(0).Trim, guids(1).Trim, p, c) Then
                    StartMacro(p, c, CShort(TriggerID))
                Else
                    WriteToLog(from & "macro not found: " & a.Substring(14), Color.Red, "-1", "!", "Macro not found")
                End If
            ElseIf lower.StartsWith("/setvariable:") AndAlso a.IndexOf("="c) > 13 Then
                Dim i As Integer = a.IndexOf("="c)
                SetVariables(a.Substring(13, i - 13), a.Substring(i + 1).Trim(""""c), "")
            ElseIf lower.StartsWith("/voicecommand=") Then
                Dim text As String = a.Substring(14).Trim(""""c)
                Dim entry As VoicePhrase = Nothing
                If BuildVoicePhrases().TryGetValue(Words(text), entry) Then
                    LastRecognized = text
                    RunVoiceCommand(entry, text, CShort(TriggerID))
                Else
                    WriteToLog(from & "voice command not found: " & text, Color.Red, "-1", "!", "")
                End If
            Else
                WriteToLog(from & "unknown argument: " & a, Color.OrangeRed, "-1", "!", "")
            End If
        Next
    End Sub
#End Region

#Region "Plug-ins"

    ''' <summary>The folder the plug-ins are loaded from, beside the program.</summary>
    Public Shared PluginsPath As String = IO.Path.Combine(Application.StartupPath, "Plugins")

    ''' <summary>
    ''' Registers the plug-in API and loads the plug-ins of the Plugins folder. An exception from a
    ''' plug-in goes on to the crash handler, which tells plug-in crashes by this method's name.
    ''' </summary>
    Public Sub LoadPlugins()
        vmAPI.vmCommand.zRegistervmclass(New APIClass With {.f = Me})
        Dim found As ICollection(Of vmAPI.vmInterface) = PluginLoader.LoadPlugins(PluginsPath)
        If found Is Nothing Then Return
        For Each plugin As vmAPI.vmInterface In found
            Dim key As New Plugin With {.DisplayName = plugin.DisplayName, .Description = plugin.Description, .ID = plugin.ID}
            plugin.Init()
            _Plugins(key) = plugin
            WriteToLog("Plugin loaded: " & key.DisplayName, Color.Black, "FromPlugin:" & key.ID, "P", "")
            If CurrentProfileIndex >= 0 Then plugin.ProfileSwitched(_Profiles(CurrentProfileIndex).GUID, _Profiles(CurrentProfileIndex).ProfileName)
        Next
    End Sub
#End Region

End Class
