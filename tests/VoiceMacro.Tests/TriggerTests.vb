' Drives every way a macro can be started against a Main built in this process: speech and gamepad
' input come from files named by environment variables, keyboard and mouse events and scheduler
' steps are fed through private methods by reflection, the remote listener is reached over HTTP,
' and plug-in and command-line entry points are called directly. WithMain installs a test's
' profiles and a fresh AppConfig into Main's Shared state, makes the new form the one the private
' MainForm field holds, and restores everything afterwards; WithListeningMain, WithGamepad and
' WithRemote nest inside it to switch one trigger on and off around a test. Results are read from
' the log grid, where Ran counts exact "Executing: name (trigger)" lines. The form's handle is
' created on the test thread, so work that other threads Invoke onto the form only runs while
' WaitFor pumps messages. TriggerInput is built by xUnit before any test runs and fixes the speech
' input file name once for the process.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: TestFramework("VoiceMacro.Tests.TriggerInput", "VoiceMacro.Tests")>

''' <summary>
''' The speech stand-in reads STUB_SPEECH_INPUT once, when the first recognizer of the process
''' starts (that of any test's main window), so it is set before any test runs.
''' </summary>
Public Class TriggerInput
    Inherits Xunit.Sdk.XunitTestFramework

    ''' <summary>
    ''' xUnit constructs this framework class through the assembly attribute, before any test class
    ''' or main window exists.
    ''' </summary>
    Public Sub New(ByVal sink As Xunit.Abstractions.IMessageSink)
        MyBase.New(sink)
        ' GetEnvironmentVariable gives Nothing for an unset variable, and Nothing = "" is True in
        ' Visual Basic, so a new temporary file name is set only when none was given from outside.
        If Environment.GetEnvironmentVariable("STUB_SPEECH_INPUT") = "" Then Environment.SetEnvironmentVariable("STUB_SPEECH_INPUT", Path.Combine(Path.GetTempPath, "vm-speech-" & Guid.NewGuid.ToString("N") & ".txt"))
    End Sub
End Class

''' <summary>
''' Parallelization is off because every test here swaps Main's Shared profiles, configuration and
''' main form.
''' </summary>
<CollectionDefinition("Triggers", DisableParallelization:=True)>
Public Class TriggersCollection
End Class

''' <summary>
''' What starts a macro: voice, shortcuts, controllers, schedule, remote HTTP, command line and
''' plug-ins. Each test runs a Main on its own thread (handle created, not shown) and reads what
''' happened from its log: "Executing: NAME (TRIGGER)". Main's data is Shared, so they run alone.
''' </summary>
<Collection("Triggers")>
Public Class TriggerTests

    ''' <summary>
    ''' Shared, so all tests of the run share one folder; it has no trailing separator, so paths
    ''' under it are built with Path.Combine.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "vm-triggers-" & Guid.NewGuid.ToString("N"))).FullName

#Region "Helpers"

    ''' <summary>
    ''' Each macro gets a new GUID, so two macros with the same phrase stay distinct, and
    ''' recognition is on so the grammar includes them.
    ''' </summary>
    Private Shared Function Macro(phrase As String, Optional group As String = "") As Main.Commands
        Return New Main.Commands With {.GUID = Guid.NewGuid.ToString, .RecocnitionText = phrase, .Group = group, .UseRecognition = True,
                                       .MacroActions = {New Main.MacroAction With {.MacroType = Main.MacroType.Pause}}}
    End Function

    Private Shared Function Profile(name As String, ParamArray macros As Main.Commands()) As Main.VoiceMacroProfile
        ' Only the group with the empty name exists; tests that need group prefixes or suffixes
        ' replace Groups.
        Return New Main.VoiceMacroProfile With {.GUID = Guid.NewGuid.ToString, .ProfileName = name, .Commands = macros, .Groups = {New Main.Group With {.Name = ""}}}
    End Function

    ''' <summary>Runs test with a Main whose first profile is the active one, execution on.</summary>
    Private Shared Sub WithMain(profiles As Main.VoiceMacroProfile(), test As Action(Of Main))
        ' The Shared thread lists are created when nothing has made them yet, so the form built
        ' below finds lists to use.
        If Modules.ExecuteTaskThread Is Nothing Then Modules.ExecuteTaskThread = New List(Of Thread)
        If Modules.ListenerTaskThread Is Nothing Then Modules.ListenerTaskThread = New List(Of Thread)
        ' ToArray takes a copy, since the set of open forms can change while the loop runs; each
        ' window is switched off on its own thread through Invoke.
        For Each other As Main In Application.OpenForms.OfType(Of Main).ToArray
            ' A main window another test left open would act on the profiles set here.
            other.Invoke(New MethodInvoker(Sub()
                                               other.SetListenOn(False)
                                               other.SetShortCutsOn(False)
                                               other.SetSchedulerOn(False)
                                               other.SetControllersOn(0)
                                           End Sub))
        Next
        ' MainForm is a private Shared field, read and written by reflection so that code reaching
        ' the main window through it reaches this form for the test's length.
        Dim mainForm As FieldInfo = GetType(Main).GetField("MainForm", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim oldForm As Object = mainForm.GetValue(Nothing)
        ' Saved here and put back in Finally, so no profile or setting a test changes leaks into
        ' the next test.
        Dim oldProfiles As Main.VoiceMacroProfile() = Main._Profiles, oldConfig As Main.AppConfig = Main._AppConfig
        ' A fresh configuration lets tests change ConfidentThres, GlobalProfile or the remote port
        ' without touching the saved one.
        Main._AppConfig = New Main.AppConfig
        Main._Profiles = profiles
        ' The first profile given is the active one and execution is on, so any matched trigger
        ' runs its macro.
        Dim f As New Main With {.CurrentProfileIndex = 0, .ExecuteOn = True}
        ' Reading Handle creates the window handle on this thread without showing the form, which
        ' makes Invoke from other threads land on this thread.
        Dim h As IntPtr = f.Handle
        mainForm.SetValue(Nothing, f)
        Try
            ' Runs inside Try so the shared state below is restored even when an assertion fails.
            test(f)
        Finally
            f.AppIsClosing = True
            mainForm.SetValue(Nothing, oldForm)
            f.Dispose()
            ' RunSchedules asks the (hidden) default instance, which is disposed here.
            Global.VoiceMacro.My.MyProject.Forms.SetScheduler = Nothing
            Main._Profiles = oldProfiles
            Main._AppConfig = oldConfig
        End Try
    End Sub

    Private Shared Function Logged(f As Main) As List(Of String)
        ' Reversed so the list reads in the order the events happened, which the ordered
        ' Assert.Equal checks on logs depend on.
        Return (From r As DataGridViewRow In f.LogView.Rows Select CStr(r.Cells(0).Value)).Reverse.ToList
    End Function

    Private Shared Function Ran(f As Main, name As String, trigger As String) As Integer
        ' Only exact lines count; the same name with another trigger in the brackets is not
        ' counted.
        Return Logged(f).Where(Function(s) s = "Executing: " & name & " (" & trigger & ")").Count
    End Function

    Private Shared Sub CallPrivate(target As Object, name As String, ParamArray args As Object())
        ' Finds a private instance method by name; an exception thrown inside it reaches the
        ' caller wrapped in a TargetInvocationException.
        target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ''' <summary>Pumps the test thread's messages (Invoke from other threads) until done.</summary>
    Private Shared Function WaitFor(done As Func(Of Boolean), Optional whileWaiting As Action = Nothing) As Boolean
        ' Gives up after 10 seconds and returns False, which callers pass to Assert.True.
        Dim sw As Stopwatch = Stopwatch.StartNew
        ' Starting at -1000 makes whileWaiting run on the first pass, then again at most every 300
        ' ms.
        Dim last As Long = -1000
        Do Until done()
            If sw.ElapsedMilliseconds > 10000 Then Return False
            If whileWaiting IsNot Nothing AndAlso sw.ElapsedMilliseconds - last >= 300 Then last = sw.ElapsedMilliseconds : whileWaiting()
            ' DoEvents runs the work other threads have Invoked onto this thread, without which
            ' done might never turn true.
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Mono refuses an open that meets another open of the same file (a stand-in's reader starting
    ''' to follow it) as a sharing violation, so the append is tried again.
    ''' </summary>
    Private Shared Sub Append(file As String, line As String)
        ' Up to 50 tries 20 ms apart, about one second; the When filter lets the failure of the
        ' last try propagate.
        For tries As Integer = 1 To 50
            Try
                IO.File.AppendAllText(file, line & vbLf)
                Exit Sub
            Catch ex As IOException When tries < 50
                Thread.Sleep(20)
            End Try
        Next
    End Sub
#End Region

#Region "Voice"

    ''' <summary>
    ''' Read when the test class is first used, after TriggerInput has set the variable.
    ''' </summary>
    Private Shared ReadOnly SpeechInput As String = Environment.GetEnvironmentVariable("STUB_SPEECH_INPUT")

    ''' <summary>A profile with group "Doors" (prefix "computer") listening on the stand-in engine.</summary>
    Private Shared Sub WithListeningMain(test As Action(Of Main))
        ' Appending nothing creates the file if it is missing and leaves any earlier lines in
        ' place.
        IO.File.AppendAllText(SpeechInput, "")
        ' "sync" is the handshake phrase; "open door" sits in group Doors, whose prefix is set on
        ' the next line.
        Dim p As Main.VoiceMacroProfile = Profile("Game", Macro("open door", "Doors"), Macro("sync"), Macro("last"))
        p.Groups = {New Main.Group With {.Name = ""}, New Main.Group With {.Name = "Doors", .Prefixes = "computer"}}
        WithMain({p}, Sub(f)
                          f.ListenOn = True
                          ' The engine raises its events on the context current at the start. Mono's WinForms
                          ' context posts to the first thread that made a control, not to this one: none here,
                          ' so the events come on the reader's thread and Main hands them to its own.
                          Dim ui As SynchronizationContext = SynchronizationContext.Current
                          ' The context is cleared only for the start of the recognizer and
                          ' restored right after, so the rest of the test runs with this thread's
                          ' own context.
                          SynchronizationContext.SetSynchronizationContext(Nothing)
                          f.StartRecognizer(True)
                          SynchronizationContext.SetSynchronizationContext(ui)
                          Try
                              ' The engine hears only what is written after it started reading.
                              Assert.True(WaitFor(Function() Ran(f, "sync", "Voice") > 0, Sub() Append(SpeechInput, "sync")))
                              test(f)
                          Finally
                              ' Stops the engine even if an assertion in the test failed.
                              f.RemoveRecognizer(False)
                          End Try
                      End Sub)
    End Sub

    <Fact>
    Public Sub SpokenPhraseWithGroupPrefixRunsItsMacro()
        WithListeningMain(Sub(f)
                              ' The spoken line differs from the grammar in case and spacing, yet
                              ' is expected to match the prefixed phrase "computer open door".
                              Append(SpeechInput, "Computer open  door")
                              Assert.True(WaitFor(Function() Ran(f, "open door", "Voice") = 1))
                          End Sub)
    End Sub

    <Fact>
    Public Sub UnknownOrUnsurePhrasesAreOnlyLogged()
        WithListeningMain(Sub(f)
                              ' A confidence threshold of 50 makes the line written with 0.4
                              ' before the bar, reported as 40%, fall under it.
                              Main._AppConfig.ConfidentThres = 50
                              ' Without the group's prefix this phrase is not in the grammar, so
                              ' it is only logged as not recognized.
                              Append(SpeechInput, "open door")
                              Append(SpeechInput, "0.4|computer open door")
                              Append(SpeechInput, "last")
                              ' "last" is written after the other two and is waited for, so the
                              ' earlier lines have been handled by the time the log is checked.
                              Assert.True(WaitFor(Function() Ran(f, "last", "Voice") = 1))
                              Assert.Contains("Not recognized: open door", Logged(f))
                              Assert.Contains("Under threshold (40%): computer open door", Logged(f))
                              Assert.Equal(0, Ran(f, "open door", "Voice"))
                          End Sub)
    End Sub

    <Fact>
    Public Sub GrammarExpandsAlternativesOptionalPartsAndRangesWithEachAffix()
        ' The text expands to seven phrases: [door;window] gives two choices, [please;] adds
        ' "please" or nothing, the ';' outside brackets starts a second phrase, and [(10-30,10)]
        ' gives 10, 20 and 30.
        Dim m As Main.Commands = Macro("open [door;window] [please;]; [(10-30,10)] percent", "Doors")
        Dim p As Main.VoiceMacroProfile = Profile("Game", m)
        ' Each phrase gets five forms: prefix "computer", suffix "now" with its spaces trimmed,
        ' and from PrefixesSuffixes "hey X go", "yo X" and "X thanks"; 7 phrases times 5 is the 35
        ' keys expected.
        p.Groups = {New Main.Group With {.Name = ""}, New Main.Group With {.Name = "Doors", .Prefixes = "computer", .Suffixes = " now ", .PrefixesSuffixes = "hey+go;yo;+thanks"}}
        WithMain({p}, Sub(f)
                          Dim phrases As Dictionary(Of String, Main.VoicePhrase) = f.BuildVoicePhrases()
                          Dim expected As New List(Of String)
                          For Each phrase As String In {"open door please", "open door", "open window please", "open window", "10 percent", "20 percent", "30 percent"}
                              expected.AddRange({"computer " & phrase, phrase & " now", "hey " & phrase & " go", "yo " & phrase, phrase & " thanks"})
                          Next
                          Assert.Equal(expected.OrderBy(Function(s) s), phrases.Keys.OrderBy(Function(s) s))
                          ' The key is looked up in upper case while the keys were compared in
                          ' lower case, so the dictionary matches keys regardless of case.
                          With phrases("HEY OPEN WINDOW GO")
                              Assert.Equal({p.GUID, m.GUID, "open window", "hey", "go"}, {.ProfileGUID, .CommandGUID, .Phrase, .Prefix, .Suffix})
                          End With
                      End Sub)
    End Sub

    <Fact>
    Public Sub GrammarTakesAffixesOnlyFromTheMacrosOwnGroup()
        ' Of four macros: none in a group, one in group Other which has no entry in Groups, one in
        ' Doors set to ignore affixes, and one plainly in Doors.
        Dim p As Main.VoiceMacroProfile = Profile("Game", Macro("no group"), Macro("other group", "Other"), Macro("ignoring", "Doors"), Macro("in group", "Doors"))
        p.Commands(2).IgnoreGroupAffixes = True
        p.Groups = {New Main.Group With {.Name = "", .Prefixes = "all"}, New Main.Group With {.Name = "Doors", .Prefixes = "computer"}}
        WithMain({p}, Sub(f)
                          ' Only the ungrouped macro gets "all"; "computer in group" shows that a
                          ' macro in Doors takes its own group's prefix and not also the empty
                          ' group's.
                          Assert.Equal({"all no group", "computer in group", "ignoring", "other group"}, f.BuildVoicePhrases().Keys.OrderBy(Function(s) s))
                      End Sub)
    End Sub

    <Fact>
    Public Sub GrammarTakesActiveVoiceMacrosOfCurrentAndGlobalProfile()
        Dim game As Main.VoiceMacroProfile = Profile("Game", Macro("reload"), Macro("fire"), Macro("jump"))
        ' "fire" is inactive and "jump" has recognition off, so neither enters the grammar.
        game.Commands(1).Inactive = True
        game.Commands(2).UseRecognition = False
        Dim glob As Main.VoiceMacroProfile = Profile("Global", Macro("reload"), Macro("map"))
        ' The third profile is neither current nor global, so "other" must stay out of the
        ' grammar.
        WithMain({game, glob, Profile("Other", Macro("other"))},
                 Sub(f)
                     Main._AppConfig.GlobalProfile = "Global"
                     Dim phrases As Dictionary(Of String, Main.VoicePhrase) = f.BuildVoicePhrases()
                     Assert.Equal({"map", "reload"}, phrases.Keys.OrderBy(Function(s) s))
                     ' "reload" is in both the current and the global profile; the single key
                     ' points at the current profile's macro.
                     Assert.Equal(game.Commands(0).GUID, phrases("reload").CommandGUID)
                 End Sub)
    End Sub

    <Fact>
    Public Sub VoiceCommandSkipsDisabledGroupsAndIgnoredCommands()
        Dim p As Main.VoiceMacroProfile = Profile("Game", Macro("open door", "Doors"))
        WithMain({p}, Sub(f)
                          Try
                              ' The disabled group list is matched without regard to case, "doors"
                              ' against group Doors, after the space following the ';' is dropped.
                              Main.SetVariables("DisabledGroups", "Lights; doors", "")
                              f.ProcessArguments({"/voicecommand=open door"}, 5, "")
                              Main.SetVariables("DisabledGroups", "Lights", "")
                              f.IgnoreCommandsOn = True
                              ' With the group enabled again, ignore mode drops the command.
                              f.ProcessArguments({"/voicecommand=open door"}, 5, "")
                              ' The exception list matches "Open Door" without regard to case, so
                              ' the third call runs the macro; its quotes around the phrase are
                              ' removed first.
                              Main.SetVariables("IgnoreExceptions", "close door;Open Door", "")
                              f.ProcessArguments({"/voicecommand=""open door"""}, 5, "")
                              Assert.Equal({"Group disabled: open door", "Ignored: open door", "Executing: open door (Command line)"}, Logged(f))
                          Finally
                              ' These variables are Shared program state, so they are cleared even
                              ' if an assertion failed.
                              Main.SetVariables("DisabledGroups", "", "")
                              Main.SetVariables("IgnoreExceptions", "", "")
                          End Try
                      End Sub)
    End Sub
#End Region

#Region "Shortcuts"

    Private Shared Function ShortcutMacro(name As String, key As Keys) As Main.Commands
        ' Only the key is set; every modifier flag keeps its default of off.
        Dim m As Main.Commands = Macro(name)
        m.UseShortCut = True
        m.ShortCut.Key = key
        Return m
    End Function

    Private Shared Sub Hook(h As HookHandler, name As String, e As EventArgs, Optional ext As Short = -1)
        ' The private handlers take the sender and the event arguments; the mouse wheel handler
        ' also takes ext, so a negative ext (the default) means two arguments.
        CallPrivate(h, "AddHook_" & name, If(ext < 0, {Nothing, e}, {Nothing, e, ext}))
    End Sub

    ''' <summary>Holds the modifiers, presses and releases key, lets the modifiers go.</summary>
    Private Shared Sub Press(h As HookHandler, key As Keys, ParamArray modifiers As Keys())
        ' Modifiers go down first and come up last, after the key's own release, as a held chord
        ' does.
        For Each m As Keys In modifiers
            Hook(h, "KeyDown", New KeyEventArgs(m))
        Next
        Hook(h, "KeyDown", New KeyEventArgs(key))
        Hook(h, "KeyUp", New KeyEventArgs(key))
        For Each m As Keys In modifiers
            Hook(h, "KeyUp", New KeyEventArgs(m))
        Next
    End Sub

    Private Shared Function Handler(f As Main, ParamArray mouse As Boolean()) As HookHandler
        ' The hotkey table is built straight from the first profile, with CommandIndex the
        ' position of each macro in its Commands array.
        Dim cmds As Main.Commands() = Main._Profiles(0).Commands
        Dim l As New List(Of Main.HotkeyCollection)
        For c As Integer = 0 To cmds.Length - 1
            ' Macros beyond the end of mouse are keyboard shortcuts.
            l.Add(New Main.HotkeyCollection With {.ShortCut = cmds(c).ShortCut, .CommandIndex = c, .IsMouse = c < mouse.Length AndAlso mouse(c)})
        Next
        f.ShortCutsOn = True
        ' The handler is fed directly by the Hook calls in the tests, with no system hook or
        ' thread of its own, so a matched shortcut has run by the time the call returns.
        Return New HookHandler(l.ToArray, f)
    End Function

    <Fact>
    Public Sub ShortcutRunsEveryMacroBoundToIt()
        Dim cmds As Main.Commands() = {ShortcutMacro("first", Keys.F13), ShortcutMacro("other key", Keys.F14), ShortcutMacro("second", Keys.F13), ShortcutMacro("no ctrl", Keys.F13)}
        cmds(0).ShortCut.lCTRL = True
        cmds(2).ShortCut.lCTRL = True
        WithMain({Profile("Game", cmds)},
                 Sub(f)
                     f.ShortCutsOn = True
                     ' Here the real path is used instead: StartHotkeys installs the hook on the
                     ' shortcuts' own thread, and events arrive through the hook class's private
                     ' Raise.
                     CallPrivate(f, "StartHotkeys")
                     Dim raise As MethodInfo = GetType(GlobalHookMonitor.AddHook).GetMethod("Raise", BindingFlags.NonPublic Or BindingFlags.Static)
                     Dim send As Action(Of String, Keys) = Sub(kind, k) raise.Invoke(Nothing, {kind, New Object() {Nothing, New KeyEventArgs(k)}})
                     Try
                         ' The hook is in place once the shortcuts' thread has added it.
                         Assert.True(WaitFor(Function() Ran(f, "other key", "Key/Mouse") > 0,
                                             Sub()
                                                 ' F14 is bound only to "other key", so its first run
                                                 ' proves the hook is in place before the chord below
                                                 ' is sent.
                                                 send("KeyDown", Keys.F14)
                                                 send("KeyUp", Keys.F14)
                                             End Sub))
                         send("KeyDown", Keys.LControlKey)
                         send("KeyDown", Keys.F13)
                         send("KeyUp", Keys.F13)
                         send("KeyUp", Keys.LControlKey)
                         ' Left Ctrl with F13 runs both macros bound to that chord, but not "no
                         ' ctrl", which is bound to F13 with no modifier.
                         Assert.Equal({1, 1, 0}, {Ran(f, "first", "Key/Mouse"), Ran(f, "second", "Key/Mouse"), Ran(f, "no ctrl", "Key/Mouse")})
                     Finally
                         CallPrivate(f, "StopHotkeys")
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub ShortcutNeedsExactlyItsModifiers()
        Dim cmds As Main.Commands() = {ShortcutMacro("ctrl five", Keys.F5), ShortcutMacro("altgr six", Keys.F6), ShortcutMacro("any seven", Keys.F7)}
        cmds(0).ShortCut.lCTRL = True
        cmds(1).ShortCut.ALTGR = True
        cmds(2).ShortCut.IgnoreModifiers = True
        WithMain({Profile("Game", cmds)},
                 Sub(f)
                     Dim h As HookHandler = Handler(f)
                     ' Plain F5, F5 with Shift also held, and F5 with right Ctrl all fail: the
                     ' shortcut needs exactly left Ctrl.
                     Press(h, Keys.F5)
                     Press(h, Keys.F5, Keys.LControlKey, Keys.LShiftKey)
                     Press(h, Keys.F5, Keys.RControlKey)
                     Assert.Equal(0, Ran(f, "ctrl five", "Key/Mouse"))
                     Press(h, Keys.F5, Keys.LControlKey)
                     Assert.Equal(1, Ran(f, "ctrl five", "Key/Mouse"))
                     ' The AltGr shortcut ignores left Alt and fires only with right Alt held.
                     Press(h, Keys.F6, Keys.LMenu)
                     Assert.Equal(0, Ran(f, "altgr six", "Key/Mouse"))
                     Press(h, Keys.F6, Keys.RMenu)
                     Assert.Equal(1, Ran(f, "altgr six", "Key/Mouse"))
                     ' With modifiers ignored, F7 fires whatever is held with it.
                     Press(h, Keys.F7, Keys.LShiftKey, Keys.RControlKey)
                     Assert.Equal(1, Ran(f, "any seven", "Key/Mouse"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ShortcutFiresOnPressHoldReleaseOrDoublePressAsSet()
        Dim cmds As Main.Commands() = {ShortcutMacro("press", Keys.F5), ShortcutMacro("release", Keys.F6), ShortcutMacro("double", Keys.F7), ShortcutMacro("repeat", Keys.F8)}
        cmds(1).ShortCut.OnKeyAction = 2
        cmds(2).ShortCut.Clicks = 2
        cmds(3).ShortCut.OnKeyAction = 1
        WithMain({Profile("Game", cmds)},
                 Sub(f)
                     Dim h As HookHandler = Handler(f)
                     ' A held key repeats its key-down; "press" runs once per press.
                     Hook(h, "KeyDown", New KeyEventArgs(Keys.F5))
                     Hook(h, "KeyDown", New KeyEventArgs(Keys.F5))
                     Hook(h, "KeyUp", New KeyEventArgs(Keys.F5))
                     Press(h, Keys.F5)
                     ' The shortcut with OnKeyAction 2 waits for the key-up, so nothing has run
                     ' while F6 is still down.
                     Hook(h, "KeyDown", New KeyEventArgs(Keys.F6))
                     Assert.Equal(0, Ran(f, "release", "Key/Mouse"))
                     Hook(h, "KeyUp", New KeyEventArgs(Keys.F6))
                     ' With Clicks 2 the first press does nothing and the second runs the macro.
                     Press(h, Keys.F7)
                     Assert.Equal(0, Ran(f, "double", "Key/Mouse"))
                     Press(h, Keys.F7)
                     ' The shortcut with OnKeyAction 1 runs on every key-down, repeats included,
                     ' giving 2 for two downs.
                     Hook(h, "KeyDown", New KeyEventArgs(Keys.F8))
                     Hook(h, "KeyDown", New KeyEventArgs(Keys.F8))
                     Assert.Equal({2, 1, 1, 2}, {Ran(f, "press", "Key/Mouse"), Ran(f, "release", "Key/Mouse"), Ran(f, "double", "Key/Mouse"), Ran(f, "repeat", "Key/Mouse")})
                 End Sub)
    End Sub

    <Fact>
    Public Sub MouseShortcutsMatchButtonWheelModifiersAndClicks()
        Dim cmds As Main.Commands() = {Macro("left"), Macro("ctrl right"), Macro("wheel up"), Macro("double middle")}
        For c As Integer = 0 To 3
            cmds(c).UseShortCut = True
        Next
        cmds(0).ShortCut.lButton = True
        cmds(1).ShortCut.rButton = True : cmds(1).ShortCut.lCTRL = True : cmds(1).ShortCut.OnKeyAction = 2
        cmds(2).ShortCut.ScrollUp = True
        cmds(3).ShortCut.mButton = True : cmds(3).ShortCut.Clicks = 2
        WithMain({Profile("Game", cmds)},
                 Sub(f)
                     ' All four shortcuts are mouse ones, so the handler matches them against
                     ' button and wheel events.
                     Dim h As HookHandler = Handler(f, True, True, True, True)
                     Dim click = Function(b As MouseButtons) New MouseEventArgs(b, 1, 10, 10, 0)
                     Hook(h, "MouseDown", click(MouseButtons.Left))
                     Hook(h, "MouseUp", click(MouseButtons.Left))
                     ' With Shift held the left click must not match, so "left" stays at the
                     ' single run from the plain click before it.
                     Hook(h, "KeyDown", New KeyEventArgs(Keys.LShiftKey))
                     Hook(h, "MouseDown", click(MouseButtons.Left))
                     Hook(h, "MouseUp", click(MouseButtons.Left))
                     Hook(h, "KeyUp", New KeyEventArgs(Keys.LShiftKey))
                     ' The right click without Ctrl does nothing; with Ctrl, OnKeyAction 2 makes
                     ' it run only on release, hence the 0 before the MouseUp.
                     Hook(h, "MouseDown", click(MouseButtons.Right))
                     Hook(h, "MouseUp", click(MouseButtons.Right))
                     Hook(h, "KeyDown", New KeyEventArgs(Keys.LControlKey))
                     Hook(h, "MouseDown", click(MouseButtons.Right))
                     Assert.Equal(0, Ran(f, "ctrl right", "Key/Mouse"))
                     Hook(h, "MouseUp", click(MouseButtons.Right))
                     Hook(h, "KeyUp", New KeyEventArgs(Keys.LControlKey))
                     ' A downward wheel step (delta -120) must not run "wheel up"; the upward one
                     ' (120) must.
                     Hook(h, "MouseWheel", New MouseEventArgs(MouseButtons.None, 0, 10, 10, -120), 0)
                     Hook(h, "MouseWheel", New MouseEventArgs(MouseButtons.None, 0, 10, 10, 120), 0)
                     Hook(h, "MouseDown", click(MouseButtons.Middle))
                     Hook(h, "MouseUp", click(MouseButtons.Middle))
                     Assert.Equal(0, Ran(f, "double middle", "Key/Mouse"))
                     ' The second middle press completes the double click and runs the macro at
                     ' once, before any release.
                     Hook(h, "MouseDown", click(MouseButtons.Middle))
                     Assert.Equal({1, 1, 1, 1}, {Ran(f, "left", "Key/Mouse"), Ran(f, "ctrl right", "Key/Mouse"), Ran(f, "wheel up", "Key/Mouse"), Ran(f, "double middle", "Key/Mouse")})
                 End Sub)
    End Sub
#End Region

#Region "Controllers"

    Private Shared Function PadMacro(name As String, button As Short) As Main.Commands
        Dim m As Main.Commands = Macro(name)
        m.UseController = True
        ' Controller 1 is the gamepad switched on by WithGamepad; button is the number written in
        ' the pad file's lines.
        m.Controller = New Main.Controller With {.ControllerIndex = 1, .Button = button, .OnBtnAction = 1}
        Return m
    End Function

    ''' <summary>Controllers on, with the stand-in's gamepad (controller 1) fed from a file of its own.</summary>
    Private Shared Sub WithGamepad(macros As Main.Commands(), test As Action(Of Main, String))
        ' A new file for each test, so earlier tests' button lines are never read again.
        Dim pad As String = Path.Combine(Folder, Guid.NewGuid.ToString("N") & ".pad")
        IO.File.WriteAllText(pad, "")
        ' Set before controllers are switched on, so the gamepad opened by ChangeController(1)
        ' reads this file.
        Environment.SetEnvironmentVariable("STUB_JOYSTICK_INPUT", pad)
        WithMain({Profile("Game", macros)}, Sub(f)
                                                f.ChangeController(1)
                                                Try
                                                    test(f, pad)
                                                Finally
                                                    ' Controllers are switched off even after a failed
                                                    ' assertion.
                                                    f.ChangeController(0)
                                                End Try
                                            End Sub)
    End Sub

    <Fact>
    Public Sub ControllerButtonRunsTheMacroBoundToIt()
        WithGamepad({PadMacro("pad", 3)}, Sub(f, pad)
                                              ' The gamepad reads what is written after it was acquired.
                                              Assert.True(WaitFor(Function() Ran(f, "pad", "Controller") > 0, Sub() Append(pad, "button 3 down" & vbLf & "button 3 up")))
                                          End Sub)
    End Sub

    <Fact>
    Public Sub ControllerButtonIsBlockedByAnotherHeldButtonUnlessModifiersAreIgnored()
        Dim loose As Main.Commands = PadMacro("loose", 5)
        loose.Controller.IgnoreModifiers = True
        WithGamepad({PadMacro("sync", 4), PadMacro("exact", 3), loose},
                    Sub(f, pad)
                        ' Button 4 serves as handshake, sent until a run shows the gamepad is
                        ' reading.
                        Assert.True(WaitFor(Function() Ran(f, "sync", "Controller") > 0, Sub() Append(pad, "button 4 down" & vbLf & "button 4 up")))
                        ' Button 3 is pressed first while 2 is held and must not fire; button 5,
                        ' ignoring modifiers, fires despite 2; after 2 is released, 3 fires.
                        Append(pad, String.Join(vbLf, "button 2 down", "button 3 down", "button 3 up", "button 5 down", "button 5 up", "button 2 up", "button 3 down", "button 3 up"))
                        ' The line with the last button 3 is the final one, so once "exact" has
                        ' run all earlier lines have been handled.
                        Assert.True(WaitFor(Function() Ran(f, "exact", "Controller") > 0))
                        Assert.Equal({1, 1}, {Ran(f, "exact", "Controller"), Ran(f, "loose", "Controller")})
                    End Sub)
    End Sub
#End Region

#Region "Schedule"

    Private Shared Function ScheduledMacro(name As String, schedule As Main.Scheduler) As Main.Commands
        Dim m As Main.Commands = Macro(name)
        ' The schedule is set as the macro's only entry, with scheduling on.
        m.UseScheduler = True
        m.Schedulers = {schedule}
        Return m
    End Function

    ''' <summary>An event from midnight for 24 hours: it runs now.</summary>
    Private Shared Function AllOfToday() As Main.Scheduler
        Return New Main.Scheduler With {.Active = True, .StartDayChecked = True, .StartDate = Date.Today, .StartTimeChecked = True, .StartTime = Date.Today,
                                        .ForTimeChecked = True, .ForValue = 24, .ForUnit = 2}
    End Function

    <Fact>
    Public Sub ScheduleRunsItsMacroOnceWhileItsEventLasts()
        ' The second macro's event starts two days ahead, so it cannot run now.
        WithMain({Profile("Game", ScheduledMacro("tick", AllOfToday()), ScheduledMacro("later", New Main.Scheduler With {.Active = True, .StartDayChecked = True, .StartDate = Date.Today.AddDays(2)}))},
                 Sub(f)
                     CallPrivate(f, "RunSchedules")
                     ' The second pass falls inside the same event, so "tick" must not run again.
                     CallPrivate(f, "RunSchedules")
                     Assert.Equal(1, Ran(f, "tick", "Scheduler"))
                     Assert.Equal(0, Ran(f, "later", "Scheduler"))
                     ' A schedule not yet due is logged with its next event.
                     Assert.Contains("Next event: later: " & Date.Today.AddDays(2).ToString, Logged(f))
                 End Sub)
    End Sub

    ''' <summary>A one-off at the next second but one, lasting the given seconds.</summary>
    Private Shared Function Soon(seconds As Integer) As Main.Scheduler
        ' Rounds now down to a whole second and adds two, so the start lies between one and two
        ' seconds ahead: at 10:00:05.7 it is 10:00:07.
        Dim start As Date = Date.Today.AddSeconds(Math.Floor(Now.TimeOfDay.TotalSeconds) + 2)
        Return New Main.Scheduler With {.Active = True, .StartDayChecked = True, .StartDate = start, .StartTimeChecked = True, .StartTime = start,
                                        .ForTimeChecked = True, .ForValue = seconds, .ForUnit = 0, .RepeatValue = 1, .RepeatUnit = 0}
    End Function

    ''' <summary>Runs the scheduler's own timer until a second past the end of the first macro's schedule.</summary>
    Private Shared Sub RunScheduler(f As Main)
        Dim schedule As Main.Scheduler = Main._Profiles(0).Commands(0).Schedulers(0)
        ' Clearing MainStarting and turning the scheduler on let the timer's handler act on its
        ' ticks.
        f.MainStarting = False
        f.SchedulerOn = True
        CallPrivate(f, "StartScheduler")
        ' DoEvents lets the scheduler's timer tick on this thread; for Soon(3) starting at T the
        ' loop lasts until T plus four seconds.
        Do While Now < schedule.StartTime.AddSeconds(schedule.ForValue + 1)
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        ' The timer is stopped before the counts are checked, so no late tick changes them.
        CallPrivate(f, "StopScheduler")
    End Sub

    <Fact>
    Public Sub RepeatingScheduleRunsAtItsStartAndAtEachStepUntilItsEndOrItsCount()
        Dim steps As Main.Scheduler = Soon(3)
        steps.RepeatChecked = True
        Dim counted As Main.Scheduler = steps
        ' Repeat count 1 on the second macro's schedule; the first keeps repeating without a
        ' count.
        counted.RepeatTimes = 1
        WithMain({Profile("Game", ScheduledMacro("step", steps), ScheduledMacro("twice", counted))}, AddressOf RunsAtEachStep)
    End Sub

    Private Shared Sub RunsAtEachStep(f As Main)
        RunScheduler(f)
        Assert.Equal(3, Ran(f, "step", "Scheduler"))
        ' Repeated once: its start and one step, though its event lasts two steps more.
        Assert.Equal(2, Ran(f, "twice", "Scheduler"))
    End Sub

    <Fact>
    Public Sub RepeatingScheduleThatStartsLaterIsNextDueAtItsStart()
        Dim later As Main.Scheduler = Soon(2)
        ' Moving only the start time a minute later puts the start well past now.
        later.StartTime = later.StartTime.AddMinutes(1)
        later.RepeatChecked = True
        WithMain({Profile("Game", ScheduledMacro("later", later))}, AddressOf IsDueAtItsStart)
    End Sub

    Private Shared Sub IsDueAtItsStart(f As Main)
        CallPrivate(f, "RunSchedules")
        ' Before its start, the next event is expected to be the start itself and not a later
        ' repeat step.
        Assert.Equal(Main._Profiles(0).Commands(0).Schedulers(0).StartTime, Main._Profiles(0).Commands(0).Schedulers(0).NextEvent)
    End Sub

    <Fact>
    Public Sub ScheduleOnEveryWeekdayRunsOnceAtItsTime()
        ' A schedule of zero length, so it can be hit only once while RunScheduler waits one
        ' second past its start.
        Dim daily As Main.Scheduler = Soon(0)
        daily.Weekday = 127
        WithMain({Profile("Game", ScheduledMacro("daily", daily))}, AddressOf RunsOnce)
    End Sub

    Private Shared Sub RunsOnce(f As Main)
        RunScheduler(f)
        Assert.Equal(1, Ran(f, "daily", "Scheduler"))
    End Sub

    <Fact>
    Public Sub NextEventOfAOneOffScheduleIsItsStartUntilItIsOver()
        Using s As New SetScheduler
            ' Date.Today.AddHours(10.5) supplies only the time of day; it is combined with the
            ' start date of tomorrow.
            Dim tomorrow As New Main.Scheduler With {.Active = True, .StartDayChecked = True, .StartDate = Date.Today.AddDays(1), .StartTimeChecked = True, .StartTime = Date.Today.AddHours(10.5)}
            Assert.Equal(Date.Today.AddDays(1).AddHours(10.5).ToString, s.SetNextStart(tomorrow))
            Assert.Equal(Date.Today.AddDays(1).AddHours(10.5), tomorrow.NextEvent)
            Dim yesterday As Main.Scheduler = tomorrow
            yesterday.StartDate = Date.Today.AddDays(-1)
            ' A one-off whose start has passed has no next event: the text is "None" and NextEvent
            ' is Date.MinValue.
            Assert.Equal("None", s.SetNextStart(yesterday))
            Assert.Equal(Date.MinValue, yesterday.NextEvent)
            Dim window As New Main.Scheduler With {.Active = True, .StartDayChecked = True, .StartDate = Date.Today.AddDays(1), .FromToChecked = True,
                                                   .FromToTimeStart = Date.Today.AddHours(10.5), .FromToTimeEnd = Date.Today.AddHours(11)}
            ' A from-to window is shown as its start, " until ", and its end, both on the start
            ' date.
            Assert.Equal(CStr(Date.Today.AddDays(1).AddHours(10.5)) & " until " & CStr(Date.Today.AddDays(1).AddHours(11)), s.SetNextStart(window))
            tomorrow.Active = False
            ' An inactive schedule gives "Not active" and clears NextEvent to Date.MinValue.
            Assert.Equal("Not active", s.SetNextStart(tomorrow))
            Assert.Equal(Date.MinValue, tomorrow.NextEvent)
            Dim running As Main.Scheduler = AllOfToday()
            ' An event already running shows "(now)" and ends 24 hours after midnight; its next
            ' event is now, allowed two seconds either way.
            Assert.EndsWith(" (now) until " & CStr(Date.Today.AddDays(1)), s.SetNextStart(running))
            Assert.True(Math.Abs((running.NextEvent - Now).TotalSeconds) < 2)
        End Using
    End Sub

    <Fact>
    Public Sub NextEventOfAScheduleEveryNDaysIsTheNextStepAfterNow()
        Using s As New SetScheduler
            ' Started seven days ago at midnight, every three days: steps fall at -7, -4, -1 and
            ' +2 days, and today's midnight is past, so the next is two days ahead.
            Dim every3 As New Main.Scheduler With {.Active = True, .StartDayChecked = True, .StartDate = Date.Today.AddDays(-7), .StartTimeChecked = True, .StartTime = Date.Today,
                                                   .EveryChecked = True, .EveryValue = 3, .EveryUnit = 0}
            s.SetNextStart(every3)
            Assert.Equal(Date.Today.AddDays(2), every3.NextEvent)
            Dim weekly As Main.Scheduler = every3
            ' With EveryUnit 1 and value 1 the steps from the same start fall at -7 and 0 days;
            ' today's midnight is past, so the next is seven days ahead.
            weekly.EveryUnit = 1
            weekly.EveryValue = 1
            s.SetNextStart(weekly)
            Assert.Equal(Date.Today.AddDays(7), weekly.NextEvent)
            ' A typed 0 counts as 1, the value the dialog shows.
            Dim every0 As Main.Scheduler = every3
            every0.EveryValue = 0
            s.SetNextStart(every0)
            ' With the value read as 1, the next midnight step after now is tomorrow.
            Assert.Equal(Date.Today.AddDays(1), every0.NextEvent)
        End Using
    End Sub

    <Fact>
    Public Sub NextEventOfAWeekdayScheduleIsThatDayAtItsTime()
        Using s As New SetScheduler
            Dim days As DayOfWeek() = {DayOfWeek.Monday, DayOfWeek.Tuesday, DayOfWeek.Wednesday, DayOfWeek.Thursday, DayOfWeek.Friday, DayOfWeek.Saturday, DayOfWeek.Sunday}
            For ahead As Integer = 1 To 7
                ' At midnight today's start is always past, so today's own weekday comes a week ahead.
                Dim bit As Integer = Array.IndexOf(days, Date.Today.AddDays(ahead).DayOfWeek)
                Dim weekday As New Main.Scheduler With {.Active = True, .Weekday = 1 << bit, .StartTimeChecked = True, .StartTime = Date.Today}
                s.SetNextStart(weekday)
                Assert.Equal(Date.Today.AddDays(ahead), weekday.NextEvent)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub NextEventOfARepeatIsOneIntervalAfterTheLastEvent()
        Using s As New SetScheduler
            Dim repeat As Main.Scheduler = AllOfToday()
            repeat.RepeatChecked = True
            repeat.RepeatValue = 5
            repeat.RepeatUnit = 1
            ' Both the time before the call and the time after it are accepted, in case the minute
            ' turns during SetNextStart.
            Dim before As Date = Now
            s.SetNextStart(repeat)
            Dim first As Date = repeat.NextEvent
            ' The first repeat is expected five minutes after the current whole minute: from
            ' 14:07:40 it is 14:12.
            Assert.Contains(first, {before, Now}.Select(Function(t) t.Date.AddHours(t.Hour).AddMinutes(t.Minute + 5)))
            ' A second call with nothing changed gives the same next event rather than pushing it
            ' a step further.
            s.SetNextStart(repeat)
            Assert.Equal(first, repeat.NextEvent)
            ' An event still running since last month repeats from now too.
            Dim sinceLastMonth As Main.Scheduler = AllOfToday()
            sinceLastMonth.RepeatChecked = True
            sinceLastMonth.RepeatValue = 5
            sinceLastMonth.RepeatUnit = 1
            sinceLastMonth.StartDate = Date.Today.AddMonths(-1)
            ' 62 days of length keeps the event that started a month ago running through today.
            sinceLastMonth.ForValue = 24 * 62
            s.SetNextStart(sinceLastMonth)
            Assert.Contains(sinceLastMonth.NextEvent, {before, Now}.Select(Function(t) t.Date.AddHours(t.Hour).AddMinutes(t.Minute + 5)))
        End Using
    End Sub
#End Region

#Region "Remote and command line"

    Private Shared Function FreePort() As Integer
        ' Port 0 makes the system choose a free port; the listener is stopped at once so Main can
        ' bind that port.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>GET on another thread while this one carries out what the listener hands to Main.</summary>
    Private Shared Function Fetch(path As String, Optional withHeaders As Boolean = False) As String
        Dim answer As String = Nothing
        Dim th As New Thread(Sub()
                                 Dim sw As Stopwatch = Stopwatch.StartNew
                                 Dim c As Net.Sockets.TcpClient = Nothing
                                 ' Connection is retried every 100 ms for up to five seconds,
                                 ' because the listener may not be accepting yet.
                                 Do Until c IsNot Nothing OrElse sw.ElapsedMilliseconds > 5000
                                     Try
                                         c = New Net.Sockets.TcpClient("127.0.0.1", Main._AppConfig.RemotePort)
                                     Catch ex As Net.Sockets.SocketException
                                         Thread.Sleep(100)
                                     End Try
                                 Loop
                                 Try
                                     Using s As Net.Sockets.NetworkStream = c.GetStream, r As New StreamReader(s)
                                         ' HTTP/1.0 makes the server close the connection after
                                         ' its reply, which is what lets ReadToEnd return.
                                         Dim request As Byte() = Text.Encoding.ASCII.GetBytes("GET " & path & " HTTP/1.0" & vbCrLf & vbCrLf)
                                         s.Write(request, 0, request.Length)
                                         Dim reply As String = r.ReadToEnd
                                         ' Without headers only the body is kept, everything after
                                         ' the first empty line.
                                         answer = If(withHeaders, reply, reply.Substring(reply.IndexOf(vbCrLf & vbCrLf) + 4))
                                     End Using
                                     c.Close()
                                 Catch ex As Exception
                                     ' Any failure, including never having connected, becomes the
                                     ' answer text, so the assertion shows the message.
                                     answer = ex.Message
                                 End Try
                             End Sub) With {.IsBackground = True}
        th.Start()
        ' The listener hands the request to Main on this thread, so this thread must pump messages
        ' while the fetch runs.
        Assert.True(WaitFor(Function() Not th.IsAlive))
        Return answer
    End Function

    Private Shared Sub WithRemote(profiles As Main.VoiceMacroProfile(), test As Action(Of Main))
        WithMain(profiles, Sub(f)
                               ' Both settings are in place before the listener starts, which
                               ' reads them then.
                               Main._AppConfig.RemoteListenerOn = True
                               Main._AppConfig.RemotePort = FreePort()
                               CallPrivate(f, "StartRemoteListener")
                               Try
                                   ' The plain root answer shows the listener is accepting before
                                   ' the test proper starts.
                                   Assert.Equal("Connection established!", Fetch("/"))
                                   test(f)
                               Finally
                                   CallPrivate(f, "StopRemoteListener")
                               End Try
                           End Sub)
    End Sub

    <Fact>
    Public Sub RemoteRequestRunsAMacro()
        Dim p As Main.VoiceMacroProfile = Profile("Game", Macro("fire"))
        WithRemote({p}, Sub(f)
                            ' A macro is named as profile GUID, a slash, and macro GUID.
                            Assert.Equal("Received!", Fetch("/executemacro=" & p.GUID & "/" & p.Commands(0).GUID))
                            Assert.Equal(1, Ran(f, "fire", "Remote"))
                        End Sub)
    End Sub

    <Fact>
    Public Sub RemoteRequestsSetAndAnswerVariables()
        Dim p As Main.VoiceMacroProfile = Profile("Game")
        WithRemote({p}, Sub(f)
                            ' The value arrives URL-encoded in quotes; the stored value has both
                            ' the encoding and the quotes removed.
                            Assert.Equal("Received!", Fetch("/setvariable:greet_g=%22hello%20world%22"))
                            Assert.Equal("hello world", Fetch("/getvariable=greet_g"))
                            ' Pages from other sites get no leave to read the answer.
                            Assert.DoesNotContain("Access-Control-Allow-Origin: *", Fetch("/getvariable=greet_g", True))
                            Fetch("/setvariable:lives_p=3")
                            ' A variable ending in _p belongs to a profile, named before the comma
                            ' either by its name or by its GUID.
                            Assert.Equal("3", Fetch("/getvariable=Game,lives_p"))
                            Assert.Equal("3", Fetch("/getvariable=" & p.GUID & ",lives_p"))
                        End Sub)
    End Sub

    <Fact>
    Public Sub RemoteRequestsThatCannotBeCarriedOutGetAnError()
        WithRemote({Profile("Game")}, Sub(f)
                                          Main.SetVariables("plain", "1", "")
                                          ' Each of these is answered "ERR!": a name without a
                                          ' recognized suffix, a variable never set, an unknown
                                          ' profile, and a command given as runmacro.
                                          Assert.Equal("ERR!", Fetch("/getvariable=plain"))
                                          Assert.Equal("ERR!", Fetch("/getvariable=never_set_g"))
                                          Assert.Equal("ERR!", Fetch("/getvariable=Nowhere,lives_p"))
                                          Assert.Equal("ERR!", Fetch("/runmacro=x"))
                                          ' A setvariable without '=' gets "Error!", a different
                                          ' text from the "ERR!" of the cases above.
                                          Assert.Equal("Error!", Fetch("/setvariable:novalue"))
                                          ' What a browser asks for besides the command.
                                          Assert.Equal("Error!", Fetch("/favicon.ico"))
                                          ' Failed requests leave the listener working.
                                          Assert.Equal("Connection established!", Fetch("/"))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub SecondStartHandsItsCommandLineToTheRunningProgram()
        Dim p As Main.VoiceMacroProfile = Profile("Game", Macro("fire"))
        WithMain({p}, Sub(f)
                          ' The arguments arrive as a second start of the program would pass them,
                          ' with bringing to the front off.
                          f.NewArgs(New ApplicationServices.StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)({"/executemacro=" & p.GUID & "/" & p.Commands(0).GUID}), False))
                          Assert.Equal(1, Ran(f, "fire", "Command line"))
                      End Sub)
    End Sub

    <Fact>
    Public Sub CommandLineArgumentsAreCheckedBeforeTheyAreCarriedOut()
        Dim p As Main.VoiceMacroProfile = Profile("Game", Macro("fire"))
        WithMain({p}, Sub(f)
                          ' Handled in order: a mixed-case SetVariable is accepted and its quotes
                          ' stripped, a setvariable without '=' is rejected, a macro GUID without
                          ' a profile is not found, the same GUID after "[Current profile]/" runs,
                          ' and an unknown switch is rejected.
                          f.ProcessArguments({"/SetVariable:mode_g=""fast run""", "/setvariable:novalue", "/executemacro=" & p.Commands(0).GUID, "/executemacro=""[Current profile]/" & p.Commands(0).GUID & """", "/bogus"}, 5, "")
                          Assert.Equal("fast run", Main.GetVariable("mode_g", ""))
                          ' The successful SetVariable logs nothing, so the four lines match the
                          ' four other arguments in order.
                          Assert.Equal({"Command line: unknown argument: /setvariable:novalue", "Command line: macro not found: " & p.Commands(0).GUID,
                                        "Executing: fire (Command line)", "Command line: unknown argument: /bogus"}, Logged(f))
                      End Sub)
    End Sub
#End Region

#Region "Plug-ins"

    ''' <summary>
    ''' The folder of the test assembly, which has a Plugins subfolder holding ExamplePlugin.dll.
    ''' </summary>
    Private Shared ReadOnly Output As String = Path.GetDirectoryName(GetType(TriggerTests).Assembly.Location)

    <Fact>
    Public Sub PluginIsLoadedAndItsCallsReachTheProgram()
        Dim p As Main.VoiceMacroProfile = Profile("Game", Macro("fire"))
        WithMain({p}, Sub(f)
                          Try
                              ' Registers the program for the plug-ins (the test host has no Plugins folder).
                              f.LoadPlugins()
                              Dim plugin As vmAPI.vmInterface = PluginLoader.LoadPlugins(Path.Combine(Output, "Plugins")).Single
                              ' The plug-in's Init logs through the program, showing the active
                              ' profile's GUID.
                              plugin.Init()
                              Assert.Equal({"Example plugin loaded, active profile " & p.GUID}, Logged(f))
                              ' Synchronous calls, so the variable and the macro run exist when
                              ' the asserts run.
                              plugin.ReceiveParams("setvar", "color_g", "red", True)
                              Assert.Equal("red", Main.GetVariable("color_g", ""))
                              plugin.ReceiveParams("execute", p.GUID & "/" & p.Commands(0).GUID, "", True)
                              Assert.Equal(1, Ran(f, "fire", "Plugin"))
                          Finally
                              ' The registration is Shared; clearing it keeps plug-in calls in
                              ' later tests from reaching this disposed form.
                              vmAPI.vmCommand.zRegistervmclass(Nothing)
                          End Try
                      End Sub)
    End Sub

    <Fact>
    Public Sub PluginLoaderTakesOnlyClassesImplementingTheInterface()
        ' A missing folder gives Nothing, while an empty folder gives an empty result.
        Assert.Null(PluginLoader.LoadPlugins(Path.Combine(Folder, "missing")))
        Dim plugins As String = Directory.CreateDirectory(Path.Combine(Folder, "Plugins")).FullName
        Assert.Empty(PluginLoader.LoadPlugins(plugins))
        File.Copy(Path.Combine(Output, "vmAPI.dll"), Path.Combine(plugins, "vmAPI.dll"))
        ' vmAPI.dll declares the interface but has no class implementing it, so nothing is taken.
        Assert.Empty(PluginLoader.LoadPlugins(plugins))
        ' A native library renamed to .dll is not a .NET assembly; it must be passed over without
        ' stopping the load of the real plug-in beside it.
        File.Copy(Path.Combine(Output, "libwinmm.so"), Path.Combine(plugins, "native.dll"))
        File.Copy(Path.Combine(Output, "Plugins", "ExamplePlugin.dll"), Path.Combine(plugins, "ExamplePlugin.dll"))
        Assert.Equal({"82e5775f-0961-4a91-8e41-c0e77d9039cb"}, PluginLoader.LoadPlugins(plugins).Select(Function(x) x.ID))
    End Sub

    <Fact>
    Public Sub PluginSeesUnsetVariablesAsErrAndEmptyOnesAsEmpty()
        WithMain({Profile("Game")}, Sub(f)
                                        Try
                                            ' Registers the program's side of the plug-in
                                            ' interface directly for this form, without loading
                                            ' any plug-in.
                                            vmAPI.vmCommand.zRegistervmclass(New APIClass With {.f = f})
                                            Assert.Equal("ERR!", vmAPI.vmCommand.GetVariable("unset_g"))
                                            Assert.True(vmAPI.vmCommand.SetVariable("empty_g", ""))
                                            ' A variable set to empty reads back as "", unlike an
                                            ' unset one, which reads "ERR!".
                                            Assert.Equal("", vmAPI.vmCommand.GetVariable("empty_g"))
                                            ' A macro reference without '/' cannot name a profile
                                            ' and macro, so ExecuteMacro returns False.
                                            Assert.False(vmAPI.vmCommand.ExecuteMacro("no slash"))
                                        Finally
                                            vmAPI.vmCommand.zRegistervmclass(Nothing)
                                        End Try
                                    End Sub)
    End Sub
#End Region

End Class
