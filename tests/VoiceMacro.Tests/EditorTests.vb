' Drives the program's profile and macro editor windows as a user would, without showing most of
' them. OnOwnThread runs each scenario on a new STA thread. A WinForms timer on that thread
' answers every modal window that opens, and the texts those windows showed are handed back to the
' calling test. Editor, Profile and Macro build the data and load it into the ProfilesMacros
' default instance. CallPrivate fires private event handlers by reflection, in the order a user's
' clicks would. Results are copied into locals or instance fields inside the thread and asserted
' only after the thread has been joined, so the asserts read finished values.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' The profile and macro editors (ProfilesMacros, AddMacro) as the program uses them: their
''' default instances, each test on a thread of its own so it gets fresh ones. The windows are not
''' shown; message boxes and dialogs they open are answered by a timer of that thread.
''' </summary>
Public Class EditorTests

    ''' <summary>
    ''' One directory per test process, named with a GUID in "N" form (32 hex digits, no dashes), so
    ''' parallel or repeated runs never share export files; every export and import path below is
    ''' built inside it.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "vm-editor-" & Guid.NewGuid.ToString("N"))).FullName

#Region "Helpers"

    ''' <summary>
    ''' Runs test on a new thread. Each modal window opened meanwhile is handed to answer (none:
    ''' closed) and closed with the result it returns (None: answer closed it itself). Returns
    ''' what the windows said in order: a message box its text, another window its caption.
    ''' </summary>
    Private Shared Function OnOwnThread(test As Action, Optional answer As Func(Of Form, DialogResult) = Nothing) As List(Of String)
        ' Filled only by the timer on the worker thread and read here only after Join returns, so
        ' the two threads never touch it at the same time.
        Dim said As New List(Of String)
        ' Holds an exception thrown on the worker thread so it can be rethrown on the calling
        ' thread with its original stack; otherwise a failed assert inside the thread would not
        ' fail the test that started it.
        Dim failure As ExceptionDispatchInfo = Nothing
        ' Everything in this lambda, including every window the scenario creates, belongs to this
        ' thread, which is what gives each scenario fresh default instances.
        Dim t As New Thread(Sub()
                                ' Modal windows already answered; the timer ticks every 50 ms
                                ' while a dialog stays open, and without this set the same window
                                ' would be answered again on every tick.
                                Dim seen As New HashSet(Of Form)
                                ' A Windows.Forms.Timer raises Tick on the thread that created it,
                                ' through that thread's message loop, so ticks arrive while a
                                ' ShowDialog or message box on this thread is pumping messages and
                                ' the answer runs inside the modal call.
                                Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                                AddHandler timer.Tick, Sub()
                                                           ' ToArray takes a snapshot because answering a
                                                           ' window can close it and change
                                                           ' Application.OpenForms during the loop.
                                                           For Each f As Form In Application.OpenForms.OfType(Of Form).ToArray
                                                               ' Skips windows of other threads, non-modal windows
                                                               ' such as a shown editor, and any window already in
                                                               ' seen (HashSet.Add returns False for it).
                                                               If f.InvokeRequired OrElse Not f.Modal OrElse Not seen.Add(f) Then Continue For
                                                               ' A default instance is the same window each time it is shown.
                                                               Dim shown As Form = f
                                                               ' When the window hides, it leaves seen, so a later
                                                               ' ShowDialog of the same default instance is
                                                               ' answered again instead of blocking until the Join
                                                               ' timeout.
                                                               AddHandler f.VisibleChanged, Sub() If Not shown.Visible Then seen.Remove(shown)
                                                               ' A window whose type has a private instance field
                                                               ' msgbox_text is recorded by that field's value; any
                                                               ' other window is recorded by its caption, for
                                                               ' example a file dialog's title.
                                                               Dim text As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                                               said.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                                                               ' With no answer function every modal window is
                                                               ' closed with Cancel, which is how message boxes are
                                                               ' dismissed in scenarios that expect them only to be
                                                               ' counted or read.
                                                               Dim r As DialogResult = If(answer Is Nothing, DialogResult.Cancel, answer(f))
                                                               ' Setting DialogResult on a modal form ends its
                                                               ' ShowDialog; None means the answer has already
                                                               ' closed the window, or will close it itself, as
                                                               ' ChooseFile does by clicking Save or Open.
                                                               If r <> DialogResult.None Then f.DialogResult = r
                                                           Next
                                                       End Sub
                                ' Started before the scenario so that the first dialog it opens is
                                ' already served.
                                timer.Start()
                                Try
                                    test()
                                Catch ex As Exception
                                    ' CallPrivate goes through MethodInfo.Invoke, which wraps
                                    ' anything the handler throws in a TargetInvocationException;
                                    ' unwrapping it lets an assertion failure or a program
                                    ' exception surface as itself.
                                    failure = ExceptionDispatchInfo.Capture(If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex))
                                Finally
                                    ' Disposed first so no tick can fire while the forms below are
                                    ' being torn down.
                                    timer.Dispose()
                                    ' The program's My.Forms object keeps one field per default
                                    ' form instance; this loop disposes every one created on this
                                    ' thread before the thread ends.
                                    Dim forms As Object = Global.VoiceMacro.My.MyProject.Forms
                                    For Each fi As FieldInfo In forms.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
                                        ' Fields that are not forms, or forms never created (still
                                        ' Nothing), give Nothing here and are skipped.
                                        Dim f As Form = TryCast(fi.GetValue(forms), Form)
                                        If f IsNot Nothing Then f.Dispose()
                                    Next
                                End Try
                            End Sub)
        ' Windows Forms controls and common dialogs need a single-threaded apartment, and the
        ' apartment can only be chosen before Start.
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ' A window that is never answered keeps ShowDialog blocked; the one-minute limit turns
        ' that into a failed assertion instead of a hung run.
        Assert.True(t.Join(60000), "the editor did not finish")
        ' Rethrown only after Join, so the failure carries the worker's stack trace but is raised
        ' on the test's own thread.
        If failure IsNot Nothing Then failure.Throw()
        Return said
    End Function

    ''' <summary>The editor window (handle created, not shown) on these profiles, the first one selected.</summary>
    Private Shared Function Editor(ParamArray profiles As Main.VoiceMacroProfile()) As ProfilesMacros
        ' The default instance for the current thread; OnOwnThread guarantees this is a new window
        ' in each scenario.
        Dim pm As ProfilesMacros = Global.VoiceMacro.My.MyProject.Forms.ProfilesMacros
        ' Reading Handle forces the form's window to be created without showing it; h is not used
        ' otherwise.
        Dim h As IntPtr = pm.Handle
        ' The grid's handle is requested separately so the grid also exists as a window, because
        ' the scenarios select and edit its rows on a form that is never shown.
        h = pm.dgMacros.Handle
        ' Profiles come first and the index second, because UpdateMacros fills the grid from
        ' CurrentProfiles(CurrentProfileIndex).
        pm.CurrentProfiles = profiles
        pm.CurrentProfileIndex = 0
        pm.UpdateMacros()
        Return pm
    End Function

    ''' <summary>
    ''' Text fields get empty strings rather than Nothing, and the unnamed group "" always comes
    ''' first in Groups. The later asserts on group order rely on that.
    ''' </summary>
    Private Shared Function Profile(name As String, ParamArray macros As Main.Commands()) As Main.VoiceMacroProfile
        Dim p As New Main.VoiceMacroProfile With {.GUID = Guid.NewGuid.ToString, .ProfileName = name, .TargetWindow = "", .AutoActivateMacro = "", .AutoDeactivateMacro = "",
                                                  .Groups = {New Main.Group With {.Name = ""}}, .Commands = macros}
        ' Each distinct group of the macros is appended once, in order of first use, with Prefixes
        ' "computer". For example, macros in "Doors", "Doors", "Lights" and "" give the groups "",
        ' "Doors", "Lights".
        For Each c As Main.Commands In macros
            ' A macro whose group is "" finds the initial group and adds nothing.
            If Array.FindIndex(p.Groups, Function(g) g.Name = c.Group) < 0 Then p.Groups = p.Groups.Concat({New Main.Group With {.Name = c.Group, .Prefixes = "computer"}}).ToArray
        Next
        Return p
    End Function

    ''' <summary>
    ''' A voice-triggered macro with one WriteToLog action; the phrase is reused as the log text so
    ''' each macro has distinct content.
    ''' </summary>
    Private Shared Function Macro(phrase As String, Optional group As String = "") As Main.Commands
        Return New Main.Commands With {.GUID = Guid.NewGuid.ToString, .RecocnitionText = phrase, .UseRecognition = True, .Group = group, .Description = "",
                                       .MacroActions = {New Main.MacroAction With {.MacroType = Main.MacroType.WriteToLog, .WriteToLog = New Main.WriteToLogAction With {.Text = phrase, .Label = ""}}}}
    End Function

    ''' <summary>
    ''' Lets the scenarios fire event handlers and protected overrides that the forms do not expose.
    ''' </summary>
    Private Shared Sub CallPrivate(target As Object, name As String, ParamArray args As Object())
        ' GetMethod returns Nothing for an unknown name, which then fails with a
        ' NullReferenceException, and it throws AmbiguousMatchException for overloaded names.
        ' Exceptions from the method itself arrive wrapped and are unwrapped by OnOwnThread.
        target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ''' <summary>Selects the rows of the editor's grid: a group header by its name, a macro by its phrase.</summary>
    Private Shared Sub SelectRows(pm As ProfilesMacros, ParamArray names As String())
        ' Cleared first so that only the named rows end up selected.
        pm.dgMacros.ClearSelection()
        For Each r As DataGridViewRow In pm.dgMacros.Rows
            ' A row Tag of -1 marks a group header, whose group name is read from the Tag of its
            ' second cell; any other row's Tag is the index of its macro in the current profile's
            ' Commands.
            Dim name As String = If(r.Tag = -1, CStr(pm.dgMacros.Item(1, r.Index).Tag), pm.CurrentProfiles(pm.CurrentProfileIndex).Commands(CInt(r.Tag)).RecocnitionText)
            ' A name that matches both a header and a phrase selects both rows.
            If names.Contains(name) Then r.Selected = True
        Next
    End Sub

    Private Shared Function GroupNames(p As Main.VoiceMacroProfile) As String()
        ' A profile with Groups Nothing gives an empty array, and "" & Nothing is "", so a group
        ' named Nothing compares equal to "".
        Return If(p.Groups, {}).Select(Function(g) "" & g.Name).ToArray
    End Function

    ''' <summary>
    ''' Whole-object comparison: both sides go through the same XmlSerializer, so any field that
    ''' fails to survive a round trip shows up as a differing text.
    ''' </summary>
    Private Shared Function Saved(value As Object) As String
        Dim w As New StringWriter
        Dim x As New Xml.Serialization.XmlSerializer(value.GetType)
        x.Serialize(w, value)
        ' An empty text and a missing one are the same to the program.
        Return System.Text.RegularExpressions.Regex.Replace(w.ToString, "\s*<\w+ />", "")
    End Function

    ''' <summary>Fills the file name of a file dialog and presses its Save/Open button, as a user does.</summary>
    Private Shared Function ChooseFile(f As Form, file As String) As DialogResult
        ' Every control of the dialog at any depth, collected by the recursive walk below.
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             all.Add(c)
                                             For Each k As Control In c.Controls
                                                 walk(k)
                                             Next
                                         End Sub
        ' The walk starts from the form itself, which is also added to the list.
        walk(f)
        ' The file name box is taken to be the first control whose exact type is ComboBox and
        ' whose style is DropDown; subclasses are excluded by the type check. Only file dialogs
        ' that are Forms in Application.OpenForms reach this function at all.
        all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        ' Clicking Save or Open lets the dialog close itself with its own result, which is why
        ' None is returned after the click.
        all.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
        Return DialogResult.None
    End Function
#End Region

#Region "Voice phrase check (AddMacro Ok)"

    ''' <summary>Ok in the macro editor of a new macro with this phrase; returns the messages and the profile's macros.</summary>
    Private Shared Function SaveNewMacro(phrase As String, voice As Boolean, ByRef macros As Main.Commands()) As List(Of String)
        ' Written on the worker thread and read after OnOwnThread has joined it.
        Dim result As Main.Commands() = Nothing
        Dim said As List(Of String) = OnOwnThread(Sub()
                                                      Dim pm As ProfilesMacros = Editor(Profile("P"))
                                                      ' The macro editor default instance of the same
                                                      ' thread, so it works with the ProfilesMacros
                                                      ' instance that Editor has just loaded.
                                                      Dim am As AddMacro = Global.VoiceMacro.My.MyProject.Forms.AddMacro
                                                      am.AddNew = True
                                                      ' A new macro carrying only a GUID; everything else
                                                      ' comes from the controls set below.
                                                      am.CurrentCommand = New Main.Commands With {.GUID = Guid.NewGuid.ToString}
                                                      am.cbVoiceActivated.Checked = voice
                                                      am.txtRecocnitionText.Text = phrase
                                                      ' The handler is invoked with the extra Boolean that
                                                      ' its signature takes. Any message it shows is
                                                      ' recorded in said.
                                                      CallPrivate(am, "btnSave_Click", am, EventArgs.Empty, True)
                                                      ' Read after the save; when the phrase is refused,
                                                      ' this is still the empty Commands array that
                                                      ' Profile("P") created.
                                                      result = pm.CurrentProfiles(0).Commands
                                                  End Sub)
        ' Nothing becomes an empty array so the callers can use Assert.Empty and Assert.Single.
        macros = If(result, {})
        Return said
    End Function

    <Fact>
    Public Sub OkStoresANewMacroWhosePhraseExpandsToItsCommands()
        Dim macros As Main.Commands() = Nothing
        ' ";" separates commands and "[the;a]" offers alternatives, so the phrase expands to "open
        ' the door", "open a door" and "close door".
        Dim said As List(Of String) = SaveNewMacro("open [the;a] door;close door", True, macros)

        Assert.Empty(said)
        Dim m As Main.Commands = Assert.Single(macros)
        Assert.True(m.UseRecognition)
        ' The stored phrase is kept in its bracket form and expanded by GetVariableCommands. The
        ' three results come back in the order of the alternatives.
        Assert.Equal({"open the door", "open a door", "close door"}, Modules.GetVariableCommands(m.RecocnitionText))
    End Sub

    ''' <summary>
    ''' Each phrase breaks one rule, and the expected text is only a part of the message shown for
    ''' it. In the last one, three ranges combine to 100 × 100 × 2 = 20000 phrases, more than the
    ''' 10201 that the message names.
    ''' </summary>
    <Theory>
    <InlineData("open door;", "should not end with a "";""")>
    <InlineData("open;;door", "should not contain double semicolon")>
    <InlineData("", "Voice command is empty string")>
    <InlineData(";open door", "syntax is incorrect or resulting in emtpy string")>
    <InlineData("open [the] [door", "opening or closing brackets missing")>
    <InlineData("[open;]", "contains empty string")>
    <InlineData("fire [(5-1)] times", "Number Range format")>
    <InlineData("[(1-100)] by [(1-100)] [(1-2)]", "exceed limit of 10201 per block")>
    Public Sub OkRefusesAFaultyPhraseWithItsMessage(phrase As String, message As String)
        Dim macros As Main.Commands() = Nothing
        Dim said As List(Of String) = SaveNewMacro(phrase, True, macros)

        ' Matched with Contains against any recorded window, so other windows that open alongside
        ' the message do not matter.
        Assert.Contains(said, Function(s) s.Contains(message))
        ' A refused phrase stores no macro at all.
        Assert.Empty(macros)
    End Sub

    <Fact>
    Public Sub OkDoesNotCheckThePhraseOfAMacroWithoutVoiceCommand()
        Dim macros As Main.Commands() = Nothing
        ' The same phrase is refused when voice activation is on; with it off, no message is shown
        ' and the macro is stored.
        Dim said As List(Of String) = SaveNewMacro("open;;door", False, macros)

        Assert.Empty(said)
        ' The macro keeps UseRecognition False, taken from the unchecked box.
        Assert.False(Assert.Single(macros).UseRecognition)
    End Sub
#End Region

#Region "Groups"

    <Fact>
    Public Sub DeletingAGroupAfterYesKeepsItsMacrosWithoutGroup()
        Dim p As Main.VoiceMacroProfile = Nothing
        Dim said As List(Of String) = OnOwnThread(Sub()
                                                      ' Two of the four macros are in "Doors", so deleting
                                                      ' that group must move exactly those two.
                                                      Dim pm As ProfilesMacros = Editor(Profile("P", Macro("open", "Doors"), Macro("shut", "Doors"), Macro("light", "Lights"), Macro("hello")))
                                                      SelectRows(pm, "Doors")
                                                      CallPrivate(pm, "tsmDeleteGroup_Click", pm, EventArgs.Empty)
                                                      p = pm.CurrentProfiles(0)
                                                  End Sub, Function(f) DialogResult.Yes)

        ' The single window is the confirmation, and its text names the group in quotes.
        Assert.Contains("delete group ""Doors""", Assert.Single(said))
        Assert.Equal({"", "Lights"}, GroupNames(p))
        ' The macros of the deleted group move to the unnamed group in place; their order and the
        ' other groups' macros are unchanged.
        Assert.Equal({"", "", "Lights", ""}, p.Commands.Select(Function(c) "" & c.Group).ToArray)
        ' Deleting a group removes only the group, so all four macros are still there.
        Assert.Equal(4, p.Commands.Length)
    End Sub

    <Fact>
    Public Sub AnsweringNoKeepsTheGroup()
        Dim p As Main.VoiceMacroProfile = Nothing
        OnOwnThread(Sub()
                        Dim pm As ProfilesMacros = Editor(Profile("P", Macro("open", "Doors"), Macro("hello")))
                        SelectRows(pm, "Doors")
                        CallPrivate(pm, "tsmDeleteGroup_Click", pm, EventArgs.Empty)
                        p = pm.CurrentProfiles(0)
                    End Sub, Function(f) DialogResult.No)

        Assert.Equal({"", "Doors"}, GroupNames(p))
        Assert.Equal("Doors", p.Commands(0).Group)
    End Sub

    ''' <summary>Renames the group header "Doors" in place to newName, as the cell editor ends.</summary>
    Private Shared Function RenameDoors(newName As String, ByRef p As Main.VoiceMacroProfile) As List(Of String)
        Dim result As Main.VoiceMacroProfile = Nothing
        Dim said As List(Of String) = OnOwnThread(Sub()
                                                      Dim pm As ProfilesMacros = Editor(Profile("P", Macro("open", "Doors"), Macro("light", "Lights"), Macro("hello")))
                                                      SelectRows(pm, "Doors")
                                                      ' SelectRows has just selected only the "Doors"
                                                      ' header, so its row index is the one to edit.
                                                      Dim row As Integer = pm.dgMacros.SelectedRows(0).Index
                                                      ' The name is written into the first cell as the
                                                      ' cell editor would leave it, and the end-of-edit
                                                      ' handler is then called directly, as the grid would
                                                      ' call it.
                                                      pm.dgMacros.Item(0, row).Value = newName
                                                      CallPrivate(pm, "dgMacros_CellEndEdit", pm.dgMacros, New DataGridViewCellEventArgs(0, row))
                                                      result = pm.CurrentProfiles(0)
                                                  End Sub)
        p = result
        Return said
    End Function

    <Fact>
    Public Sub RenamingAGroupRenamesItsMacrosGroup()
        Dim p As Main.VoiceMacroProfile = Nothing
        ' The leading and trailing spaces check that the new name is trimmed before it is stored.
        Dim said As List(Of String) = RenameDoors("  Gates ", p)

        Assert.Empty(said)
        ' The group keeps its position in Groups; only its name changes.
        Assert.Equal({"", "Gates", "Lights"}, GroupNames(p))
        Assert.Equal({"Gates", "Lights", ""}, p.Commands.Select(Function(c) "" & c.Group).ToArray)
        ' Renaming keeps the group's other settings: Prefixes is still the "computer" that Profile
        ' gave it.
        Assert.Equal("computer", p.Groups(1).Prefixes)
    End Sub

    ''' <summary>
    ''' A name already taken is refused with a message. "" and "[no group]" are refused without any
    ''' window.
    ''' </summary>
    <Theory>
    <InlineData("Lights", "There already exists a group with this name!")>
    <InlineData("", Nothing)>
    <InlineData("[no group]", Nothing)>
    Public Sub ATakenOrEmptyNameRenamesNothing(newName As String, message As String)
        Dim p As Main.VoiceMacroProfile = Nothing
        Dim said As List(Of String) = RenameDoors(newName, p)

        ' Exactly the one expected message, or none at all when message is Nothing.
        Assert.Equal(If(message Is Nothing, {}, {message}), said.ToArray)
        ' Whichever way the rename is refused, groups and macros stay as built.
        Assert.Equal({"", "Doors", "Lights"}, GroupNames(p))
        Assert.Equal({"Doors", "Lights", ""}, p.Commands.Select(Function(c) "" & c.Group).ToArray)
    End Sub
#End Region

#Region "Macro list"

    <Fact>
    Public Sub ASetStateOnAProfileWithoutMacrosShowsThatProfileAndNoMacro()
        Dim lights As Main.VoiceMacroProfile = Profile("Lights")
        ' A profile whose Commands is Nothing, not merely empty.
        lights.Commands = Nothing
        Dim m As Main.Commands = Macro("dim")
        ' The action points at the macro-less profile by its GUID and at a macro GUID that exists
        ' nowhere.
        m.MacroActions = {New Main.MacroAction With {.MacroType = Main.MacroType.SetState, .SetState = New Main.SetStateAction With {.ProfileGUID = lights.GUID, .MacroGUID = Guid.NewGuid.ToString, .ToggleSet = True}}}
        Dim actions As String = Nothing
        ' The second cell of the first row is read; it holds the text describing the macro's
        ' actions.
        OnOwnThread(Sub() actions = CStr(Editor(Profile("Game", m), lights).dgMacros.Item(1, 0).Value))

        ' The profile is still found by GUID and shown by name, while the missing macro is shown
        ' as "Not found!" without any failure on the Nothing Commands.
        Assert.StartsWith("SetState: Lights/Not found!", actions)
    End Sub
#End Region

#Region "Copy and paste"

    <Fact>
    Public Sub ACopiedGroupPastesIntoAnotherProfileWithFreshGuids()
        Dim source As Main.VoiceMacroProfile = Profile("A", Macro("open", "Doors"), Macro("shut", "Doors"), Macro("hello"))
        Dim target As Main.VoiceMacroProfile = Nothing
        OnOwnThread(Sub()
                        ' The editor works on a deep clone, so source stays untouched for the
                        ' comparison at the end.
                        Dim pm As ProfilesMacros = Editor(source.Deepclone, Profile("B", Macro("hi")))
                        SelectRows(pm, "Doors")
                        CallPrivate(pm, "btnCopy_Click", pm, EventArgs.Empty)
                        ' Choosing the second entry of the profile box is what makes profile B the
                        ' target of the following pastes.
                        pm.cbProfiles.Items.AddRange({"A", "B"})
                        pm.cbProfiles.SelectedIndex = 1
                        CallPrivate(pm, "btnPaste_Click", pm, EventArgs.Empty)
                        ' The same clipboard content is pasted twice, which gives two copies of
                        ' each macro.
                        CallPrivate(pm, "btnPaste_Click", pm, EventArgs.Empty)
                        ' Copying must leave the source profile unchanged.
                        Assert.True(pm.CurrentProfiles(0) = source, "the copied profile changed")
                        target = pm.CurrentProfiles(1)
                    End Sub)

        ' Two pastes of the same group still create the "Doors" group in B only once.
        Assert.Equal({"", "Doors"}, GroupNames(target))
        ' The pasted group keeps the source group's Prefixes.
        Assert.Equal("computer", target.Groups(1).Prefixes)
        ' Pasted macros come after B's own "hi", in the order they were copied.
        Assert.Equal({"hi", "open", "shut", "open", "shut"}, target.Commands.Select(Function(c) c.RecocnitionText).ToArray)
        ' Three source GUIDs plus five target GUIDs give eight distinct values only if each paste
        ' gave each macro a GUID of its own.
        Assert.Equal(8, target.Commands.Select(Function(c) c.GUID).Concat(source.Commands.Select(Function(c) c.GUID)).Distinct.Count)
        Dim pasted As Main.Commands = target.Commands(1)
        ' With the GUID put back, equality with the original shows that the GUID is the only thing
        ' the paste changed.
        pasted.GUID = source.Commands(0).GUID
        Assert.True(pasted = source.Commands(0))
    End Sub

    <Fact>
    Public Sub CopyingTheNoGroupHeaderCopiesNothing()
        Dim p As Main.VoiceMacroProfile = Nothing
        OnOwnThread(Sub()
                        Dim pm As ProfilesMacros = Editor(Profile("A", Macro("open", "Doors"), Macro("hello")))
                        ' The header of the unnamed group is selected instead of a named group.
                        SelectRows(pm, "[no group]")
                        CallPrivate(pm, "btnCopy_Click", pm, EventArgs.Empty)
                        ' Pasting after such a copy must add nothing to the profile.
                        CallPrivate(pm, "btnPaste_Click", pm, EventArgs.Empty)
                        p = pm.CurrentProfiles(0)
                    End Sub)

        ' Still the two macros that Profile created.
        Assert.Equal(2, p.Commands.Length)
    End Sub
#End Region

#Region "Export and import"

    ''' <summary>A profile with a group, triggers of every kind and actions of several types.</summary>
    Private Shared Function RichProfile() As Main.VoiceMacroProfile
        ' Brackets in the phrase, and "<" and "&" in the description, make the exported XML carry
        ' syntax and escaped characters.
        Dim m As Main.Commands = Macro("open [the;a] door", "Doors")
        m.Description = "opens <the> door & more"
        m.UseShortCut = True
        m.ShortCut = New Main.ShortCut With {.Key = Keys.F5, .lCTRL = True, .OnKeyAction = 1, .Clicks = 2}
        m.UseController = True
        m.Controller = New Main.Controller With {.ControllerIndex = 1, .Button = 3, .Clicks = 1, .OnBtnAction = 1, .IgnoreModifiers = True}
        m.UseScheduler = True
        m.Schedulers = {New Main.Scheduler With {.Active = True, .EveryChecked = True, .EveryValue = 1, .StartTimeChecked = True, .StartTime = New Date(2026, 1, 2, 3, 4, 5),
                                                 .StartDate = New Date(2026, 1, 2), .FromToTimeStart = New Date(2026, 1, 2), .FromToTimeEnd = New Date(2026, 1, 2), .EndDateTime = New Date(2027, 1, 1)}}
        m.Repeat = True
        m.RepeatCount = 3
        m.OnlyOneThread = True
        ' The actions nest a condition inside a loop and use several action types, so the order
        ' and pairing of Loop, IfElseIf and ConditionEnd entries must also survive export and
        ' import.
        m.MacroActions = {
            New Main.MacroAction With {.MacroType = Main.MacroType.Keyboard, .Keyboard = New Main.KeyboardAction With {.Key = Keys.A, .lShift = True, .ClickDownUp = 1, .ClickDuration = 50}},
            New Main.MacroAction With {.MacroType = Main.MacroType.Mouse, .Mouse = New Main.MouseAction With {.Move = True, .Click = True, .Position = New Main.TextPoint With {.X = "10", .Y = "{y}"}, .lButton = -1, .Clicks = 2, .ClickDuration = 30, .RelativeToWindowPos = True, .RelativePosCorner = 2}},
            New Main.MacroAction With {.MacroType = Main.MacroType.Pause, .Pause = 250},
            New Main.MacroAction With {.MacroType = Main.MacroType.Loop, .LoopAction = New Main.LoopAction With {.LoopStartStop = True, .LoopCount = "3"}},
            New Main.MacroAction With {.MacroType = Main.MacroType.IfElseIf, .IfElseIf = New Main.IfElseIfAction With {.IfOrElseIf = True, .Condition = "{n}>1"}},
            New Main.MacroAction With {.MacroType = Main.MacroType.SetVariable, .SetVariable = New Main.SetVariableAction With {.Name = "n_g", .Value = "{n}+1"}},
            New Main.MacroAction With {.MacroType = Main.MacroType.ConditionEnd},
            New Main.MacroAction With {.MacroType = Main.MacroType.Loop, .LoopAction = New Main.LoopAction With {.LoopStartStop = False}},
            New Main.MacroAction With {.MacroType = Main.MacroType.StartStopControllers, .StartStopControllers = 2},
            New Main.MacroAction With {.MacroType = Main.MacroType.WriteToLog + 1000, .WriteToLog = New Main.WriteToLogAction With {.Text = "a < b & c", .Label = "L", .ColorR = 255}}}
        Dim p As Main.VoiceMacroProfile = Profile("Rich", m, Macro("hello"))
        p.TargetWindow = "Game*"
        ' The profile refers to one of its own macros by GUID, so that reference has to survive
        ' the round trip as well.
        p.AutoActivateMacro = m.GUID
        Return p
    End Function

    Private Shared Sub Export(pm As ProfilesMacros)
        ' The export's file dialog is answered by whatever answer function the calling scenario
        ' passes to OnOwnThread.
        CallPrivate(pm, "btnExport_Click", pm, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub AnExportedProfileImportsAsItWas()
        Dim original As Main.VoiceMacroProfile = RichProfile()
        Dim file As String = Path.Combine(Folder, "rich.xml")
        Dim imported As Main.VoiceMacroProfile = Nothing
        Dim said As List(Of String) = OnOwnThread(Sub()
                                                      ' Exported from a deep clone, so original stays the
                                                      ' reference copy.
                                                      Dim pm As ProfilesMacros = Editor(original.Deepclone)
                                                      Export(pm)
                                                      ' Emptied so the import becomes the only profile and
                                                      ' no same-GUID choice can come up.
                                                      pm.CurrentProfiles = {}
                                                      Assert.True(pm.Import(file))
                                                      imported = Assert.Single(pm.CurrentProfiles)
                                                  End Sub, Function(f) ChooseFile(f, file))

        ' Exactly one window opens during export and import: the file dialog answered by
        ' ChooseFile.
        Assert.Single(said)
        Assert.Equal("Rich (Import)", imported.ProfileName)
        ' The import adds " (Import)" to the name; with the name restored, every other field must
        ' serialize the same as the original.
        imported.ProfileName = original.ProfileName
        Assert.Equal(Saved(original), Saved(imported))
    End Sub

    <Fact>
    Public Sub AVirtualKeysTargetWindowWithAnAmpersandExportsAndImportsBack()
        Dim m As Main.Commands = Macro("send")
        ' The target window name contains "&", which XML must escape on export and restore on
        ' import.
        m.MacroActions = {New Main.MacroAction With {.MacroType = Main.MacroType.SendVirtualKeys, .SendVirtualKeys = New Main.SendVirtualKeysAction With {.KeyCodes = "65", .SendToAnotherWindow = True, .TargetWindow = "Tom & Jerry"}}}
        Dim file As String = Path.Combine(Folder, "vkeys.xml")
        Dim imported As Main.VoiceMacroProfile = Nothing
        OnOwnThread(Sub()
                        Dim pm As ProfilesMacros = Editor(Profile("V", m))
                        Export(pm)
                        pm.CurrentProfiles = {}
                        Assert.True(pm.Import(file))
                        imported = Assert.Single(pm.CurrentProfiles)
                    End Sub, Function(f) ChooseFile(f, file))

        ' Read back from the imported copy, not from the macro exported.
        Assert.Equal("Tom & Jerry", imported.Commands(0).MacroActions(0).SendVirtualKeys.TargetWindow)
    End Sub

    <Fact>
    Public Sub ExportingAProfileWithoutMacrosWritesNoFile()
        ' No answer function is given, so any file dialog would be recorded and cancelled; the
        ' assert allows only the message.
        Dim said As List(Of String) = OnOwnThread(Sub() Export(Editor(Profile("Empty"))))

        Assert.Equal({"No macros!"}, said.ToArray)
    End Sub

    ''' <summary>Imports a changed copy of profile p (same GUID) over p, answering the import dialog with choose.</summary>
    Private Shared Function ImportOver(p As Main.VoiceMacroProfile, changed As Main.VoiceMacroProfile, choose As Action(Of DialogImport), ByRef after As Main.VoiceMacroProfile()) As Boolean
        ' A new file per call, so scenarios never read each other's exports.
        Dim file As String = Path.Combine(Folder, Guid.NewGuid.ToString & ".xml")
        Dim ok As Boolean
        Dim result As Main.VoiceMacroProfile() = Nothing
        OnOwnThread(Sub()
                        ' The changed copy is exported first, then replaced by a clone of p, so
                        ' the import meets a profile with the same GUID.
                        Dim pm As ProfilesMacros = Editor(changed)
                        Export(pm)
                        pm.CurrentProfiles = {p.Deepclone}
                        ' The profile box is given p's name to go with the single profile now
                        ' loaded.
                        pm.cbProfiles.Items.Add(p.ProfileName)
                        ok = pm.Import(file)
                        result = pm.CurrentProfiles
                    End Sub, Function(f)
                                 ' The import choice dialog gets the scenario's choices applied
                                 ' and is closed with OK; any other window is treated as the file
                                 ' dialog.
                                 If TypeOf f Is DialogImport Then
                                     choose(DirectCast(f, DialogImport))
                                     Return DialogResult.OK
                                 End If
                                 Return ChooseFile(f, file)
                             End Function)
        after = result
        Return ok
    End Function

    <Fact>
    Public Sub ImportingOverTheSameProfileCanReplaceIt()
        Dim p As Main.VoiceMacroProfile = Profile("P", Macro("open"), Macro("shut"))
        Dim changed As Main.VoiceMacroProfile = p.Deepclone
        ' A new name and new macros, so a replacement can be told apart from the original.
        changed.ProfileName = "P2"
        changed.Commands = {Macro("new one")}
        Dim after As Main.VoiceMacroProfile() = Nothing

        ' Choice 1 replaces the existing profile with the imported one.
        Assert.True(ImportOver(p, changed, Sub(d) d.rbImportChoice1.Checked = True, after))

        Dim only As Main.VoiceMacroProfile = Assert.Single(after)
        Assert.Equal("P2", only.ProfileName)
        Assert.Equal({"new one"}, only.Commands.Select(Function(c) c.RecocnitionText).ToArray)
    End Sub

    <Fact>
    Public Sub ImportingOverTheSameProfileCanAddACopyWithANewGuid()
        Dim p As Main.VoiceMacroProfile = Profile("P", Macro("open"))
        Dim after As Main.VoiceMacroProfile() = Nothing

        ' Choice 2 keeps both. The copy gets a new profile GUID and the " (Import)" name, but its
        ' macro GUIDs are unchanged.
        Assert.True(ImportOver(p, p.Deepclone, Sub(d) d.rbImportChoice2.Checked = True, after))

        Assert.Equal({"P", "P (Import)"}, after.Select(Function(x) x.ProfileName).ToArray)
        Assert.NotEqual(p.GUID, after(1).GUID)
        Assert.Equal(p.Commands(0).GUID, after(1).Commands(0).GUID)
    End Sub

    <Fact>
    Public Sub MergingByGuidOverwritesTheSameMacroAndAppendsTheOthers()
        Dim p As Main.VoiceMacroProfile = Profile("P", Macro("open"), Macro("shut"))
        Dim changed As Main.VoiceMacroProfile = p.Deepclone
        changed.Commands(1).Description = "changed"
        ' The changed file holds "shut" with its original GUID plus a new macro; "open" is missing
        ' from it.
        changed.Commands = {changed.Commands(1), Macro("added")}
        Dim after As Main.VoiceMacroProfile() = Nothing

        ' Choice 3 merges. "shut" is matched by GUID and overwritten in place at index 1, "added"
        ' is appended, and "open" is kept because the merge deletes nothing.
        Assert.True(ImportOver(p, changed, Sub(d) d.rbImportChoice3.Checked = True, after))

        Dim merged As Main.VoiceMacroProfile = Assert.Single(after)
        Assert.Equal({"open", "shut", "added"}, merged.Commands.Select(Function(c) c.RecocnitionText).ToArray)
        Assert.Equal("changed", merged.Commands(1).Description)
        Assert.Equal(p.Commands(1).GUID, merged.Commands(1).GUID)
    End Sub

    <Fact>
    Public Sub MergingByNameCanKeepTheOldGuids()
        Dim p As Main.VoiceMacroProfile = Profile("P", Macro("open"), Macro("shut"))
        ' Built fresh, so its "shut" has a different GUID from p's; only the name can match it.
        Dim changed As Main.VoiceMacroProfile = Profile("P", Macro("shut"))
        changed.GUID = p.GUID
        changed.Commands(0).Description = "changed"
        Dim after As Main.VoiceMacroProfile() = Nothing

        Assert.True(ImportOver(p, changed, Sub(d)
                                                 ' A merge matched by name, keeping the existing GUID
                                                 ' of each macro it overwrites.
                                                 d.rbImportChoice3.Checked = True
                                                 d.cbReplaceWithSameNames.Checked = True
                                                 d.cbKeepOldGUID.Checked = True
                                             End Sub, after))

        Dim merged As Main.VoiceMacroProfile = Assert.Single(after)
        Assert.Equal({"open", "shut"}, merged.Commands.Select(Function(c) c.RecocnitionText).ToArray)
        ' The description comes from the file, while the GUID stays the one p already had.
        Assert.Equal("changed", merged.Commands(1).Description)
        Assert.Equal(p.Commands(1).GUID, merged.Commands(1).GUID)
    End Sub

    <Fact>
    Public Sub ACorruptFileImportsNothing()
        Dim file As String = Path.Combine(Folder, "corrupt.xml")
        ' Cut off in the middle of an element, so the XML cannot be read.
        IO.File.WriteAllText(file, "<VoiceMacroProfile><GUID>x</GUID><Commands>")
        ' Starts True so the assert below proves that Import itself returned False.
        Dim ok As Boolean = True
        Dim count As Integer
        Dim said As List(Of String) = OnOwnThread(Sub()
                                                      Dim pm As ProfilesMacros = Editor(Profile("P", Macro("open")))
                                                      ok = pm.Import(file)
                                                      count = pm.CurrentProfiles.Length
                                                  End Sub)

        Assert.False(ok)
        ' The profile already loaded is kept and nothing is added.
        Assert.Equal(1, count)
        ' One window only: the message saying the file is corrupt.
        Assert.Contains("seems to be corrupt", Assert.Single(said))
    End Sub
#End Region

#Region "Recorder"

    ''' <summary>
    ''' Opens the macro editor's recorder with the given options, feeds it the hook events as the
    ''' display-wide hook raises them and returns the actions of the macro.
    ''' </summary>
    Private Shared Function Record(setup As Action(Of AddMacro), ParamArray events As Action(Of AddMacro)()) As Main.MacroAction()
        Dim result As Main.MacroAction() = Nothing
        OnOwnThread(Sub()
                        ' Loads an empty profile into the editor for this thread; the returned
                        ' window is not needed.
                        Editor(Profile("P"))
                        Dim am As AddMacro = Global.VoiceMacro.My.MyProject.Forms.AddMacro
                        am.CurrentCommand = New Main.Commands With {.GUID = Guid.NewGuid.ToString}
                        ' Realtime and pause are off by default, so only input actions are
                        ' recorded unless a scenario's setup turns them on.
                        am.cbRealtime.Checked = False
                        am.cbInsertPause.Checked = False
                        ' The setup may start recording itself, or leave it to the events, as the
                        ' CapsLock scenario does.
                        setup(am)
                        ' The hook events run in order on this thread, one after another.
                        For Each e As Action(Of AddMacro) In events
                            e(am)
                        Next
                        ' A caption of "STOP" means recording is still on, so the button is
                        ' pressed once more to end it before the actions are read.
                        If am.btnStartRecord.Text = "STOP" Then am.btnStartRecord_Click(am, EventArgs.Empty)
                        result = am.CurrentCommand.MacroActions
                    End Sub)
        ' A macro without actions gives an empty array rather than Nothing.
        Return If(result, {})
    End Function

    ''' <summary>
    ''' Pressing the start button; as a shared field it can be used as an event or called from a
    ''' setup.
    ''' </summary>
    Private Shared ReadOnly Start As Action(Of AddMacro) = Sub(am) am.btnStartRecord_Click(am, EventArgs.Empty)

    Private Shared Function Key(name As String, k As Keys) As Action(Of AddMacro)
        ' The private handler is named from the event, for example AddHook_KeyDown, and is called
        ' with Nothing as the sender.
        Return Sub(am) CallPrivate(am, "AddHook_" & name, Nothing, New KeyEventArgs(k))
    End Function

    Private Shared Function Mouse(name As String, b As MouseButtons, Optional delta As Integer = 0) As Action(Of AddMacro)
        Return Sub(am)
                   ' One click at (5, 6), with the given wheel delta.
                   Dim e As New MouseEventArgs(b, 1, 5, 6, delta)
                   ' The wheel handler takes an extra Short argument, so it is called with 0S; the
                   ' other mouse handlers take only the event arguments.
                   If name = "MouseWheel" Then CallPrivate(am, "AddHook_MouseWheel", Nothing, e, 0S) Else CallPrivate(am, "AddHook_" & name, Nothing, e)
               End Sub
    End Function

    <Fact>
    Public Sub RecordingTurnsKeysAndMouseButtonsIntoActions()
        Dim a As Main.MacroAction() = Record(Start, Key("KeyDown", Keys.LControlKey), Key("KeyDown", Keys.A), Key("KeyUp", Keys.A),
                                             Mouse("MouseDown", MouseButtons.Right), Mouse("MouseUp", MouseButtons.Right), Mouse("MouseWheel", MouseButtons.None, -120))

        ' Three keyboard actions (type 1) are followed by three mouse actions (type 2); no pauses
        ' appear because realtime and pause are off.
        Assert.Equal({1, 1, 1, 2, 2, 2}, a.Select(Function(x) x.MacroType).ToArray)
        Assert.True(a(0).Keyboard.lCTRL)
        ' A held Ctrl is recorded as a modifier flag with no key of its own.
        Assert.Equal(Keys.None, a(0).Keyboard.Key)
        Assert.Equal({Keys.A, Keys.A}, {a(1).Keyboard.Key, a(2).Keyboard.Key})
        ' ClickDownUp is 1 for a key press and 2 for a release, one action for each hook event.
        Assert.Equal({1S, 1S, 2S}, {a(0).Keyboard.ClickDownUp, a(1).Keyboard.ClickDownUp, a(2).Keyboard.ClickDownUp})
        ' The right button's down and up are stored the same way, as 1 and 2 in rButton.
        Assert.Equal({1S, 2S}, {a(3).Mouse.rButton, a(4).Mouse.rButton})
        Assert.True(a(3).Mouse.Move And a(3).Mouse.Click)
        ' The click position is stored as numeric text.
        Assert.True(IsNumeric(a(3).Mouse.Position.X) And IsNumeric(a(3).Mouse.Position.Y))
        Assert.True(a(5).Mouse.Scroll)
        ' The wheel delta is stored unchanged as the scroll distance.
        Assert.Equal(-120, a(5).Mouse.ScrollDistance)
    End Sub

    <Fact>
    Public Sub NothingIsRecordedBeforeStart()
        ' The setup does nothing, so the recorder never starts and the key and click are ignored.
        Assert.Empty(Record(Sub(am)
                            End Sub, Key("KeyDown", Keys.A), Mouse("MouseDown", MouseButtons.Left)))
    End Sub

    <Fact>
    Public Sub CapsLockStartsAndStopsRecordingWithoutBeingRecorded()
        ' The first CapsLock press starts recording and its release is not recorded. B is
        ' recorded, the second CapsLock press stops recording, and C comes too late.
        Dim a As Main.MacroAction() = Record(Sub(am)
                                             End Sub, Key("KeyDown", Keys.CapsLock), Key("KeyUp", Keys.CapsLock), Key("KeyDown", Keys.B), Key("KeyDown", Keys.CapsLock), Key("KeyDown", Keys.C))

        Assert.Equal({Keys.B}, a.Select(Function(x) x.Keyboard.Key).ToArray)
    End Sub

    <Fact>
    Public Sub OnlyKeyboardLeavesTheMouseOut()
        Dim a As Main.MacroAction() = Record(Sub(am)
                                                 ' Keyboard-only mode is set before recording starts.
                                                 am.cbKeysOnly.Checked = True
                                                 Start(am)
                                             End Sub, Mouse("MouseDown", MouseButtons.Left), Key("KeyDown", Keys.D), Mouse("MouseWheel", MouseButtons.None, 120))

        ' The mouse press and the wheel event are dropped; only the key remains.
        Assert.Equal({Keys.D}, a.Select(Function(x) x.Keyboard.Key).ToArray)
    End Sub

    <Fact>
    Public Sub APauseOptionPutsThatPauseAfterEachStep()
        Dim a As Main.MacroAction() = Record(Sub(am)
                                                 am.cbInsertPause.Checked = True
                                                 ' 0.25 seconds in the box becomes a Pause of 250 ms.
                                                 am.nudPause.Value = 0.25D
                                                 Start(am)
                                             End Sub, Key("KeyDown", Keys.E), Key("KeyUp", Keys.E))

        ' Each recorded step is followed by a pause action (type 3): key down, pause, key up,
        ' pause.
        Assert.Equal({1, 3, 1, 3}, a.Select(Function(x) x.MacroType).ToArray)
        Assert.Equal({250L, 250L}, {a(1).Pause, a(3).Pause})
    End Sub

    <Fact>
    Public Sub RealtimePutsTheWaitBeforeEachStep()
        Dim a As Main.MacroAction() = Record(Sub(am)
                                                 am.cbRealtime.Checked = True
                                                 Start(am)
                                             End Sub, Sub(am) Thread.Sleep(120), Key("KeyDown", Keys.F))

        Assert.Equal({3, 1}, a.Select(Function(x) x.MacroType).ToArray)
        ' The measured wait is at least the sleep give or take timer precision; the wide upper
        ' bound allows for a slow machine.
        Assert.InRange(a(0).Pause, 100L, 5000L)
    End Sub
#End Region

#Region "Under Mono: refused Ok, F3 in the search box, pixel picker, placeholder menu, designer focus, editor Cancel, keys after a file dialog, Resize/move button row, window list, OSD lines"

    ''' <summary>
    ''' Set on the worker thread and asserted afterwards; xUnit creates a new instance of the class
    ''' for each test, so these fields never carry values from one test to another.
    ''' </summary>
    Private stillOpen As Boolean
    Private result As DialogResult
    Private moved As Integer
    Private picked As String

    Private Sub ShowControllerWithModifierEqualToButton()
        Dim d As SetDXInput = Global.VoiceMacro.My.MyProject.Forms.SetDXInput
        ' The modifier has the same controller and button numbers as the button itself, which the
        ' first Ok must refuse.
        d.Controller = New Main.Controller With {.au = 1, .Button = 6, .ControllerModifier = 1, .ButtonModifier = 6}
        ' Recorded after the answer function has closed the dialog.
        result = d.ShowDialog()
    End Sub

    ''' <summary>Ok, then Remove (the modifier) and Ok again.</summary>
    Private Function OkRemoveOk(f As Form) As DialogResult
        Dim d As SetDXInput = CType(f, SetDXInput)
        ' A refused Ok leaves DialogResult at None, so the window stays open.
        d.btnOk.PerformClick()
        stillOpen = d.DialogResult = DialogResult.None
        ' Remove clears the modifier, after which the same Ok closes the dialog with OK.
        d.btnRemove.PerformClick()
        d.btnOk.PerformClick()
        ' The dialog has already closed itself, so the timer must not set a result.
        Return DialogResult.None
    End Function

    <Fact>
    Public Sub ControllerOkRefusesAModifierEqualToTheButtonUntilItIsRemoved()
        OnOwnThread(AddressOf ShowControllerWithModifierEqualToButton, AddressOf OkRemoveOk)

        Assert.True(stillOpen)
        Assert.Equal(DialogResult.OK, result)
    End Sub

    ''' <summary>F3 reaches the search box as a key message, as typed.</summary>
    Private Sub PressF3InTheSearchBox()
        ' Three macros match "door", so a single F3 has a next match to move to.
        Dim pm As ProfilesMacros = Editor(Profile("P", Macro("door one"), Macro("door two"), Macro("door three")))
        pm.cbSearch.Text = "door"
        SelectRows(pm, "door one")
        Dim before As Integer = pm.dgMacros.SelectedRows(0).Index
        ' The key message is handed straight to the search box's WndProc with F3 as its WParam,
        ' the way a typed key arrives.
        CallPrivate(pm.cbSearch, "WndProc", Message.Create(pm.cbSearch.Handle, &H100, New IntPtr(Keys.F3), IntPtr.Zero))
        ' The change in the selected row's index; one step forward means one match.
        moved = pm.dgMacros.SelectedRows(0).Index - before
    End Sub

    <Fact>
    Public Sub F3InTheSearchBoxMovesOneMatch()
        OnOwnThread(AddressOf PressF3InTheSearchBox)

        Assert.Equal(1, moved)
    End Sub

    ''' <summary>A pointer move to a red pixel of a captured image, then a left click there.</summary>
    Private Sub PickARedPixel()
        Dim p As PixelFromScreen = Global.VoiceMacro.My.MyProject.Forms.PixelFromScreen
        ' A 20 × 20 image that is blank except for one red pixel at (7, 9).
        Dim shot As New Bitmap(20, 20)
        shot.SetPixel(7, 9, Color.Red)
        p.pbScreenShot.Image = shot
        ' The picker's private screen field is set to the primary screen, so image coordinates map
        ' onto that screen's bounds.
        p.GetType.GetField("ActiveScreen", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(p, Screen.PrimaryScreen)
        ' The pointer moves onto the pixel before the left button goes down on it, in the order a
        ' user's mouse produces.
        CallPrivate(p.pbScreenShot, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 7, 9, 0))
        CallPrivate(p.pbScreenShot, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 7, 9, 0))
        Dim w As AddWaitForPixel = Global.VoiceMacro.My.MyProject.Forms.AddWaitForPixel
        ' The colour and position end up in the pixel-wait dialog's controls, and are read from
        ' there.
        picked = w.nudRed.Value & " " & w.nudGreen.Value & " " & w.nudBlue.Value & " at " & w.txtX.Text & "," & w.txtY.Text
    End Sub

    <Fact>
    Public Sub APickedPixelStoresItsColourAndPlace()
        OnOwnThread(AddressOf PickARedPixel)

        ' The stored place is the image point moved by the screen's origin: (7, 9) on a screen at
        ' (0, 0) gives "7,9".
        Assert.Equal("255 0 0 at " & (Screen.PrimaryScreen.Bounds.X + 7) & "," & (Screen.PrimaryScreen.Bounds.Y + 9), picked)
    End Sub

    Private landed As String
    Private focused As Boolean

    ''' <summary>Opens an action dialog of a new macro in the editor, as "Add New" and the action menu do.</summary>
    Private Shared Sub ShowActionDialog(d As Form, Optional p As Main.VoiceMacroProfile? = Nothing)
        ' Without a profile argument, an empty profile "P" is loaded.
        Editor(If(p, Profile("P")))
        ' The dialog belongs to a new macro "hello" in the macro editor.
        Global.VoiceMacro.My.MyProject.Forms.AddMacro.CurrentCommand = New Main.Commands With {.GUID = Guid.NewGuid.ToString, .RecocnitionText = "hello"}
        ' AddNew is set through reflection because d is typed as Form; the field is public on each
        ' dialog type.
        d.GetType.GetField("AddNew").SetValue(d, True)
        ' Blocks until the timer's answer function closes the dialog.
        d.ShowDialog()
    End Sub

    Private Sub ShowSpeakText()
        ShowActionDialog(Global.VoiceMacro.My.MyProject.Forms.AddSpeakText)
    End Sub

    ''' <summary>A right-click in the sound device box, then {ProfileName} chosen from the menu it opens.</summary>
    Private Function RightClickSoundDevice(f As Form) As DialogResult
        Dim d As AddSpeakText = CType(f, AddSpeakText)
        ' A button-down and a button-up message sent straight to the box's WndProc make the
        ' right-click that opens the placeholder menu.
        CallPrivate(d.txtSoundDevice, "WndProc", Message.Create(d.txtSoundDevice.Handle, &H204, New IntPtr(2), New IntPtr(&H50005)))
        CallPrivate(d.txtSoundDevice, "WndProc", Message.Create(d.txtSoundDevice.Handle, &H205, IntPtr.Zero, New IntPtr(&H50005)))
        ' Chosen as a user does, through the opened submenu: only then Mono's menu lets the keyboard go.
        Dim misc As ToolStripMenuItem = CType(d.ctmPlaceHolders.Items("Misc"), ToolStripMenuItem)
        ' Each step runs only when the one before it actually opened something, so a menu that
        ' stays closed leaves the box empty and the assert fails.
        If d.ctmPlaceHolders.Visible Then misc.ShowDropDown()
        If misc.DropDown.Visible Then misc.DropDownItems(0).PerformClick()
        ' Both boxes are recorded so the assert can tell whether the placeholder went into the
        ' right-clicked box rather than the main text box.
        landed = d.txtText.Text & "|" & d.txtSoundDevice.Text
        Return DialogResult.Cancel
    End Function

    <Fact>
    Public Sub ARightClickedBoxTakesThePlaceholderChosenFromItsMenu()
        OnOwnThread(AddressOf ShowSpeakText, AddressOf RightClickSoundDevice)

        Assert.Equal("|{ProfileName}", landed)
    End Sub

    Private Sub ShowDialogDesigner()
        ShowActionDialog(Global.VoiceMacro.My.MyProject.Forms.AddDialog)
    End Sub

    Private Function TextBoxFocused(f As Form) As DialogResult
        Dim d As AddDialog = CType(f, AddDialog)
        ' True only when the preview window is visible and the text box has the focus.
        focused = Global.VoiceMacro.My.MyProject.Forms.TestDialog.Visible And d.txtText.Focused
        Return DialogResult.Cancel
    End Function

    <Fact>
    Public Sub TheDialogDesignerOpensWithItsTextBoxFocusedBesideItsPreview()
        OnOwnThread(AddressOf ShowDialogDesigner, AddressOf TextBoxFocused)

        Assert.True(focused)
    End Sub

    Private prompts As Integer
    Private promptsAfterFirstClick As Integer
    Private keyboardBack As Boolean

    Private Sub ShowNewMacroEditor()
        Editor(Profile("P"))
        ' An empty new macro, opened modally; the answer function takes over once it is shown.
        Global.VoiceMacro.My.MyProject.Forms.AddMacro.AddNew = True
        Global.VoiceMacro.My.MyProject.Forms.AddMacro.ShowDialog()
    End Sub

    ''' <summary>A typed phrase, then Cancel clicked twice; the save prompt is answered Cancel, then No.</summary>
    Private Sub TypeAndCancelTwice()
        Dim am As AddMacro = Global.VoiceMacro.My.MyProject.Forms.AddMacro
        ' A typed phrase makes the macro count as changed, so Cancel asks whether to save.
        am.txtRecocnitionText.Text = "hello"
        am.btnCancel.PerformClick()
        ' Taken between the clicks: exactly one prompt must follow the first click.
        promptsAfterFirstClick = prompts
        am.btnCancel.PerformClick()
    End Sub

    Private Function AnswerCancelThenNo(f As Form) As DialogResult
        If TypeOf f Is AddMacro Then
            ' Posted with BeginInvoke so the clicks run inside the editor's own message loop after
            ' this answer returns; calling them here would nest the prompts inside the timer tick.
            f.BeginInvoke(New MethodInvoker(AddressOf TypeAndCancelTwice))
            ' None leaves the editor open for the posted clicks.
            Return DialogResult.None
        End If
        prompts += 1
        ' The first prompt is answered Cancel, which keeps the editor open for the second click;
        ' the second is answered No, which closes it.
        If prompts = 1 Then Return DialogResult.Cancel
        Return DialogResult.No
    End Function

    <Fact>
    Public Sub CancelInTheMacroEditorAsksOncePerClick()
        OnOwnThread(AddressOf ShowNewMacroEditor, AddressOf AnswerCancelThenNo)

        Assert.Equal(1, promptsAfterFirstClick)
        ' Two clicks, two prompts: no click asks twice.
        Assert.Equal(2, prompts)
    End Sub

    ''' <summary>The window shown, Import clicked and its file dialog cancelled.</summary>
    Private Sub CancelAnImport()
        Dim pm As ProfilesMacros = Editor(Profile("P", Macro("open")))
        ' Shown non-modally, so the timer leaves the editor alone and answers only its file
        ' dialog, closing it with Cancel.
        pm.Show()
        CallPrivate(pm, "btnImport_Click", pm, EventArgs.Empty)
        ' Read right after the dialog has closed.
        keyboardBack = pm.ContainsFocus
    End Sub

    <Fact>
    Public Sub TheKeyboardComesBackToTheWindowAfterItsFileDialog()
        OnOwnThread(AddressOf CancelAnImport)

        Assert.True(keyboardBack)
    End Sub

    Private layout As String

    Private Sub ShowResizeMoveWindow()
        ShowActionDialog(Global.VoiceMacro.My.MyProject.Forms.AddResizeMoveWindow)
    End Sub

    ''' <summary>What the button row covers or stands above, if anything.</summary>
    Private Function ButtonRowPlace(f As Form) As DialogResult
        Dim d As AddResizeMoveWindow = CType(f, AddResizeMoveWindow)
        ' Each overlap adds its own words, so an empty string means the row neither covers the
        ' Height box nor starts above the note's bottom.
        layout = If(d.TableLayoutPanel2.Bounds.IntersectsWith(d.txtHeight.Bounds), "covers Height", "") & If(d.TableLayoutPanel2.Top < d.Label6.Bottom, " above the note", "")
        Return DialogResult.Cancel
    End Function

    <Fact>
    Public Sub TheResizeMoveButtonRowStandsBelowTheNote()
        OnOwnThread(AddressOf ShowResizeMoveWindow, AddressOf ButtonRowPlace)

        Assert.Equal("", layout)
    End Sub

    Private Sub ShowFindWindow()
        ShowActionDialog(Global.VoiceMacro.My.MyProject.Forms.AddFindWindowAndActivate)
        ' Read after the dialog has closed; the saved action is the first, and only, action of the
        ' new macro.
        landed = Global.VoiceMacro.My.MyProject.Forms.AddMacro.CurrentCommand.MacroActions(0).FindWindowAndActivate
    End Sub

    ''' <summary>A typed pattern, the list opened and closed without a pick, then Ok.</summary>
    Private Function TypeOpenListAndSave(f As Form) As DialogResult
        Dim d As AddFindWindowAndActivate = CType(f, AddFindWindowAndActivate)
        d.cbTarget.Text = "*Notepad*"
        ' The list is opened and closed without a pick, which must leave the typed text in place.
        d.cbTarget.DroppedDown = True
        d.cbTarget.DroppedDown = False
        ' Ok saves the action and closes the dialog itself, so None is returned.
        d.btnSave.PerformClick()
        Return DialogResult.None
    End Function

    <Fact>
    Public Sub OpeningTheWindowListKeepsTheTypedTarget()
        OnOwnThread(AddressOf ShowFindWindow, AddressOf TypeOpenListAndSave)

        Assert.Equal("*Notepad*", landed)
    End Sub

    Private Sub ShowOSDDesigner()
        ShowActionDialog(Global.VoiceMacro.My.MyProject.Forms.AddOSD)
    End Sub

    ''' <summary>Nine lines added, then Text 1 and Text 10 chosen in turn and a text typed.</summary>
    Private Function TypeIntoTheTenthLine(f As Form) As DialogResult
        Dim d As AddOSD = CType(f, AddOSD)
        ' Nine clicks added to the first line give ten lines.
        For n As Integer = 2 To 10
            d.btnAddLine.PerformClick()
        Next
        d.cbSelectedText.SelectedIndex = 0
        d.cbSelectedText.SelectedIndex = 9
        d.txtText.Text = "ten"
        Dim osd As Form = Global.VoiceMacro.My.MyProject.Forms.TestOSD
        landed = osd.Controls(0).Text & "|" & osd.Controls(9).Text
        Return DialogResult.Cancel
    End Function

    <Fact>
    Public Sub TextTypedForTheTenthOSDLineGoesToThatLine()
        OnOwnThread(AddressOf ShowOSDDesigner, AddressOf TypeIntoTheTenthLine)

        Assert.Equal("OSD Text 1|ten", landed)
    End Sub

    Private tested As String

    ''' <summary>Test with only Move checked, a placeholder left in the unused width.</summary>
    Private Function TestMoveOnly(f As Form) As DialogResult
        Dim d As AddResizeMoveWindow = CType(f, AddResizeMoveWindow)
        d.cbTarget.Text = "no such window"
        d.cbResize.Checked = False
        d.cbMove.Checked = True
        ' A placeholder left in Width, which is not used when only Move is checked.
        d.txtWidth.Text = "{width_g}"
        d.txtX.Text = "10"
        d.txtY.Text = "20"
        ' Any exception from Test is caught and recorded by its type name, so the assert shows
        ' which exception occurred instead of failing elsewhere.
        Try
            d.btnTest.PerformClick()
            tested = "tested"
        Catch ex As Exception
            tested = ex.GetType.Name
        End Try
        Return DialogResult.Cancel
    End Function

    <Fact>
    Public Sub TestingAMoveIgnoresTheUnusedSizeFields()
        OnOwnThread(AddressOf ShowResizeMoveWindow, AddressOf TestMoveOnly)

        Assert.Equal("tested", tested)
    End Sub

    ''' <summary>
    ''' Starts at -1 so a dialog that never reached the answer function cannot pass as a count.
    ''' </summary>
    Private listed As Integer = -1

    Private Sub ShowSetStateBesideAMacroWithoutActions()
        Dim toggle As Main.Commands = Macro("switch")
        ' The macro's one action is changed into a toggle.
        toggle.MacroActions(0).MacroType = Main.MacroType.ToggleOnOff
        ' The profile also holds a macro whose MacroActions is Nothing, placed before the toggle
        ' macro.
        ShowActionDialog(Global.VoiceMacro.My.MyProject.Forms.AddSetState, Profile("P", New Main.Commands With {.GUID = Guid.NewGuid.ToString, .RecocnitionText = "new", .Group = ""}, toggle))
    End Sub

    Private Function ListedMacros(f As Form) As DialogResult
        ' The number of macro rows the set-state dialog lists for the current profile.
        listed = CType(f, AddSetState).dgMacros.Rows.Count
        Return DialogResult.Cancel
    End Function

    <Fact>
    Public Sub SetStateListsTheToggleMacroBesideAMacroWithoutActions()
        OnOwnThread(AddressOf ShowSetStateBesideAMacroWithoutActions, AddressOf ListedMacros)

        ' Exactly one row, the toggle macro; the macro without actions must not stop it from being
        ' listed.
        Assert.Equal(1, listed)
    End Sub
#End Region

End Class
