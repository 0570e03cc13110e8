' Starts the program's main window as the program does, against a fresh temporary data folder,
' after seeding or damaging the Config.xml and Profiles.xml files it reads, and checks the profile
' list, active profile, switches and log that result. Each test follows the same order: write the
' files, call Start, inspect through OnUI on the window's own thread, then Quit, which closes the
' window so the test can read what was saved. Start blocks until the window's Shown event, so
' everything the start-up does has happened before the first check. Main's profiles, plug-in table
' and plug-in path are Shared, so tests that change them put them back before returning.
' ThrowingPlugin is copied into a Plugins folder by one test to make the start go through the
' crash handler.
Imports System.IO
Imports System.Threading

''' <summary>Main's data is Shared, so the start-up tests run alone, after the others.</summary>
<CollectionDefinition("Main start", DisableParallelization:=True)>
Public Class MainStartCollection
End Class

''' <summary>
''' Start-up, the data files and profile switching of the main window. Each test starts a Main as
''' the program does (a thread of its own running Application.Run) on a data folder of its own and
''' closes it as the user does, which saves the configuration.
''' </summary>
<Collection("Main start")>
Public Class MainTests

    ''' <summary>
    ''' An instance field, and xUnit makes a new instance for each test, so every test gets its own
    ''' folder; the trailing separator lets file paths be built by plain concatenation, as in Folder
    ''' &amp; "Profiles.xml".
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "vm-main-" & Guid.NewGuid.ToString("N"))).FullName & Path.DirectorySeparatorChar

    ''' <summary>
    ''' WriteSavedData writes Alpha first and Beta second, so after loading Alpha is expected at
    ''' profile index 0 and Beta at index 1.
    ''' </summary>
    Private Const AlphaGUID As String = "aaaaaaaa-0000-0000-0000-000000000001"
    Private Const BetaGUID As String = "bbbbbbbb-0000-0000-0000-000000000002"

    ''' <summary>
    ''' Set before the window exists, so the whole start-up that follows reads and writes this
    ''' test's folder and no other's.
    ''' </summary>
    Private Function Start() As Main
        Main.MyStartupPath = Folder
        Dim f As Main = Nothing
        Dim shown As New ManualResetEvent(False)
        ' The form is created on the thread that runs its message loop; Application.Run returns
        ' only when the window closes, and the thread is a background one so a window left open
        ' cannot keep the test process alive.
        Dim ui As New Thread(Sub()
                                 f = New Main
                                 AddHandler f.Shown, Sub() shown.Set()
                                 Application.Run(f)
                             End Sub) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ' f is assigned on the UI thread before Application.Run, and Shown comes after Load, so
        ' once this wait succeeds f is set and the start-up work (data read, log lines written) is
        ' done.
        Assert.True(shown.WaitOne(30000), "main window did not open")
        Return f
    End Function

    ''' <summary>
    ''' Invoke runs fn on the window's thread and blocks until it returns; the result comes back as
    ''' Object, hence the CType.
    ''' </summary>
    Private Shared Function OnUI(Of T)(ByVal f As Main, ByVal fn As Func(Of T)) As T
        Return CType(f.Invoke(fn), T)
    End Function

    Private Shared Sub Quit(ByVal f As Main)
        ' Invoke waits for Close to finish, so the save made on closing is complete before the
        ' test reads Config.xml after calling this.
        f.Invoke(New MethodInvoker(AddressOf f.Close))
    End Sub

    Private Shared Function Logged(ByVal f As Main) As String()
        ' Takes the first cell of every log row in grid order, read on the window's thread because
        ' the grid belongs to it.
        Return OnUI(f, Function() (From r As DataGridViewRow In f.LogView.Rows Select CStr(r.Cells(0).Value)).ToArray)
    End Function

    Private Shared Function Listed(ByVal f As Main) As String()
        ' Cast throws if any entry of the profile combo box is not a String.
        Return OnUI(f, Function() f.cbProfiles.Items.Cast(Of String).ToArray)
    End Function

    Private Function Read(ByVal name As String) As String
        Return File.ReadAllText(Folder & name)
    End Function

    ''' <summary>A configuration and two profiles as the program writes them.</summary>
    Private Sub WriteSavedData(ByVal config As String, Optional ByVal alpha As String = "", Optional ByVal beta As String = "")
        ' config is raw XML placed inside AppConfig, so each test writes only the settings it
        ' cares about and leaves the rest to the program's defaults.
        File.WriteAllText(Folder & "Config.xml", "<?xml version=""1.0""?><AppConfig>" & config & "</AppConfig>")
        ' alpha and beta are raw XML appended after each profile's name, which is how tests add
        ' auto-macro settings and macros to one profile.
        File.WriteAllText(Folder & "Profiles.xml", "<?xml version=""1.0""?><ArrayOfVoiceMacroProfile>" &
            "<VoiceMacroProfile><GUID>" & AlphaGUID & "</GUID><ProfileName>Alpha</ProfileName>" & alpha & "</VoiceMacroProfile>" &
            "<VoiceMacroProfile><GUID>" & BetaGUID & "</GUID><ProfileName>Beta</ProfileName>" & beta & "</VoiceMacroProfile></ArrayOfVoiceMacroProfile>")
    End Sub

    ''' <summary>
    ''' Gives a profile's Commands element holding one macro with one action, so AutoActivateMacro
    ''' and AutoDeactivateMacro can name it by GUID and the log shows it by its recognition text.
    ''' </summary>
    Private Shared Function MacroXml(ByVal guid As String, ByVal name As String) As String
        Return "<Commands><Commands><GUID>" & guid & "</GUID><RecocnitionText>" & name & "</RecocnitionText>" &
            "<MacroActions><MacroAction><MacroType>3</MacroType></MacroAction></MacroActions></Commands></Commands>"
    End Function

    <Fact>
    Public Sub FirstStartCreatesADefaultProfileAndSavesTheActiveOne()
        ' No files exist in the new folder, so this is the first start of a fresh install.
        Dim f As Main = Start()
        Assert.Equal({"Default"}, Listed(f))
        Dim guid As String = OnUI(f, Function() Main.GetActiveProfileGUID)
        Assert.Equal(Main._Profiles(0).GUID, guid)
        ' Profiles.xml already holds the made-up Default profile while the window is still open,
        ' i.e. it is written during start-up, not only at closing.
        Assert.Contains("<ProfileName>Default</ProfileName>", Read("Profiles.xml"))
        Assert.True(f.ListenOn AndAlso f.ExecuteOn AndAlso f.ShortCutsOn AndAlso f.SchedulerOn)
        Assert.Contains("VoiceMacro started, data folder: " & Folder, Logged(f))
        Quit(f)
        ' The active profile is saved as LastProfile only by the close in Quit.
        Assert.Contains("<LastProfile>" & guid & "</LastProfile>", Read("Config.xml"))
    End Sub

    <Fact>
    Public Sub StartWithSavedDataRestoresProfilesSwitchesAndTheLastProfile()
        ' Listening and executing are saved as off and shortcuts as on; LastProfile names Beta,
        ' the second profile.
        WriteSavedData("<WasListening>false</WasListening><WasExecuting>false</WasExecuting><WasUsingShortcuts>true</WasUsingShortcuts>" &
                       "<AlwaysShowTrayIcon>true</AlwaysShowTrayIcon><LastProfile>" & BetaGUID & "</LastProfile>")
        Dim f As Main = Start()
        Assert.Equal({"Alpha", "Beta"}, Listed(f))
        Assert.Equal(1, f.CurrentProfileIndex)
        Assert.Equal(BetaGUID, OnUI(f, Function() Main.GetActiveProfileGUID))
        ' The scheduler is expected off as well, although the saved configuration has no element
        ' for it.
        Assert.False(f.ListenOn OrElse f.ExecuteOn OrElse f.SchedulerOn)
        Assert.True(f.ShortCutsOn AndAlso f.tsmAlwaysShowTrayIcon.Checked)
        Quit(f)
    End Sub

    <Fact>
    Public Sub UnknownLastProfileFallsBackToTheDefaultProfile()
        ' LastProfile names no profile, so the profile named by DefaultProfile, matched by its
        ' name Beta, is expected to become active.
        WriteSavedData("<DefaultProfile>Beta</DefaultProfile><LastProfile>gone</LastProfile>")
        Dim f As Main = Start()
        Assert.Equal(BetaGUID, OnUI(f, Function() Main.GetActiveProfileGUID))
        Quit(f)
    End Sub

    <Fact>
    Public Sub SavedProfileWithSeveralActionTypesLoadsBackUnchanged()
        ' The actions cover many kinds at once, including text with XML special characters, a
        ' ';'-joined file list and nested if/end blocks, so one save and load checks their
        ' serialization together.
        Dim actions As Main.MacroAction() = {
            New Main.MacroAction With {.MacroType = Main.MacroType.Keyboard, .Keyboard = New Main.KeyboardAction With {.Key = Keys.F5, .lCTRL = True, .ClickDuration = 40}},
            New Main.MacroAction With {.MacroType = Main.MacroType.Mouse, .Mouse = New Main.MouseAction With {.Click = True, .lButton = -1, .Position = New Main.TextPoint With {.X = "{x_g}", .Y = "20"}}},
            New Main.MacroAction With {.MacroType = 1000 + Main.MacroType.PlaySound, .PlaySound = New Main.PlaySoundAction With {.AudioFile = "a.wav;b.wav", .Volume = "80"}},
            New Main.MacroAction With {.MacroType = Main.MacroType.ShowOSD, .ShowOSD = New Main.ShowOSDAction With {.OSDName = "hud", .DisplayTime = 1.5,
                .OSDTextElements = {New Main.OSDTextElement With {.Text = "Shields <up> & ready", .ColorG = 255}}}},
            New Main.MacroAction With {.MacroType = Main.MacroType.IfElseIf, .IfElseIf = New Main.IfElseIfAction With {.IfOrElseIf = True, .Condition = "{n_g} > 2"}},
            New Main.MacroAction With {.MacroType = Main.MacroType.RunOtherMacro, .RunOtherMacro = New Main.RunOtherMacroAction With {.ProfileGUID = "[Current profile]", .MacroGUID = "m2", .Sync = True}},
            New Main.MacroAction With {.MacroType = Main.MacroType.ConditionEnd},
            New Main.MacroAction With {.MacroType = Main.MacroType.SetVariable, .SetVariable = New Main.SetVariableAction With {.Name = "n_s", .Value = "{n_s}+1"}}}
        Dim macro As New Main.Commands With {.GUID = "m1", .Group = "Flight", .RecocnitionText = "shields [up;down]", .UseRecognition = True,
            .ShortCut = New Main.ShortCut With {.Key = Keys.S, .Alt = True, .Clicks = 2}, .UseShortCut = True,
            .Controller = New Main.Controller With {.ControllerIndex = 2, .Button = 7, .Clicks = 1, .OnBtnAction = 1}, .UseController = True,
            .Schedulers = {New Main.Scheduler With {.Active = True, .StartDate = #2024-05-01#, .StartTime = #2024-05-01 08:30:00#, .Weekday = 1 Or 64}},
            .Repeat = True, .RepeatCount = 3, .MacroActions = actions}
        ' Groups includes the group with the empty name next to a named one with prefixes.
        Dim profile As New Main.VoiceMacroProfile With {.GUID = AlphaGUID, .ProfileName = "Flight", .TargetExecutable = "game*.exe", .LockProfile = True,
            .Groups = {New Main.Group With {.Name = ""}, New Main.Group With {.Name = "Flight", .Prefixes = "ship;"}}, .Commands = {macro}}

        Dim f As Main = Start()
        OnUI(f, Function()
                    ' The loaded profiles are replaced wholesale and saved at once on the window's
                    ' thread, before the closing save in Quit.
                    Main._Profiles = {profile}
                    f.SaveData()
                    Return True
                End Function)
        Quit(f)
        ' The backup still holds the Default profile from this test's first start, not the Flight
        ' profile, so the earlier Profiles.xml was kept as .bak when it was overwritten.
        Assert.Contains("<ProfileName>Default</ProfileName>", Read("Profiles.xml.bak"))

        ' Starts again on the same folder, so the profile must come back from the file just
        ' written.
        f = Start()
        Dim loaded As Main.VoiceMacroProfile = Main._Profiles.Single
        ' Compares with the type's own = operator; the lines below check nested values one by one:
        ' action kinds in order, the escaped OSD text, a key, a Short controller index and a
        ' schedule time.
        Assert.True(loaded = profile)
        Assert.Equal(actions.Select(Function(a) a.MacroType), loaded.Commands(0).MacroActions.Select(Function(a) a.MacroType))
        Assert.Equal("Shields <up> & ready", loaded.Commands(0).MacroActions(3).ShowOSD.OSDTextElements(0).Text)
        Assert.Equal(Keys.F5, loaded.Commands(0).MacroActions(0).Keyboard.Key)
        Assert.Equal(2S, loaded.Commands(0).Controller.ControllerIndex)
        Assert.Equal(#2024-05-01 08:30:00#, loaded.Commands(0).Schedulers(0).StartTime)
        Assert.Equal({"Flight"}, Listed(f))
        Quit(f)
    End Sub

    <Fact>
    Public Sub ChoosingAProfileMakesItActiveRunsItsAutoMacrosAndTellsThePlugins()
        ' Execution is on; leaving Alpha should run its deactivate macro m-a and entering Beta its
        ' activate macro m-b.
        WriteSavedData("<WasExecuting>true</WasExecuting><LastProfile>" & AlphaGUID & "</LastProfile>",
                       "<AutoDeactivateMacro>m-a</AutoDeactivateMacro>" & MacroXml("m-a", "leave alpha"),
                       "<AutoActivateMacro>m-b</AutoActivateMacro>" & MacroXml("m-b", "enter beta"))
        Dim f As Main = Start()
        Assert.Equal(AlphaGUID, OnUI(f, Function() Main.GetActiveProfileGUID))
        ' Single requires exactly one plug-in in the Plugins folder beside the test assembly.
        Dim example As vmAPI.vmInterface = PluginLoader.LoadPlugins(Path.Combine(Path.GetDirectoryName(GetType(MainTests).Assembly.Location), "Plugins")).Single
        OnUI(f, Function()
                    ' Registering the plug-in in Main's Shared table makes it one of those told
                    ' about the switch below.
                    Main._Plugins(New Main.Plugin With {.ID = example.ID, .DisplayName = example.DisplayName}) = example
                    ' Setting SelectedIndex raises the combo box's change handler on this thread,
                    ' so the switch and its log lines exist when the asserts run.
                    f.cbProfiles.SelectedIndex = 1
                    Return True
                End Function)
        Assert.Equal(1, f.CurrentProfileIndex)
        Assert.Equal(BetaGUID, OnUI(f, Function() Main.GetActiveProfileGUID))
        Dim log As String() = Logged(f)
        Assert.Contains("Profile: Beta", log)
        Assert.Contains("Executing: leave alpha (AutoEx)", log)
        Assert.Contains("Executing: enter beta (Auto (profile switch))", log)
        Assert.Contains("Profile switched to Beta " & BetaGUID, log)
        Quit(f)
        ' _Plugins is Shared; clearing it keeps later tests' windows from calling this plug-in.
        Main._Plugins.Clear()
        Assert.Contains("<LastProfile>" & BetaGUID & "</LastProfile>", Read("Config.xml"))
    End Sub

    ''' <summary>Starts with the plug-ins of folder, as if it were the Plugins folder beside the program.</summary>
    Private Function StartWithPlugins(ByVal folder As String) As Main
        ' PluginsPath is Shared, so the previous value is restored in Finally even if Start fails
        ' its assertion.
        Dim beside As String = Main.PluginsPath
        Main.PluginsPath = folder
        Try
            ' Start returns only after Shown, and the tests rely on the plug-ins having been
            ' loaded from folder by then, before the path is put back.
            Return Start()
        Finally
            Main.PluginsPath = beside
        End Try
    End Function

    <Fact>
    Public Sub PluginsLoadAfterTheStartProfileAndAreToldOfItOnce()
        WriteSavedData("<LastProfile>" & BetaGUID & "</LastProfile>")
        Dim f As Main = StartWithPlugins(Path.Combine(Path.GetDirectoryName(GetType(MainTests).Assembly.Location), "Plugins"))
        Dim log As String() = Logged(f)
        Assert.Contains("Example plugin loaded, active profile " & BetaGUID, log)
        ' Assert.Single with a value demands exactly one such line: the plug-in, loaded after the
        ' start profile was chosen, is told of it once and not again.
        Assert.Single(log, "Profile switched to Beta " & BetaGUID)
        Quit(f)
        Main._Plugins.Clear()
    End Sub

    ''' <summary>
    ''' Written on the crash dialog's thread and read by the test only after it joins the clicking
    ''' thread, which orders the accesses.
    ''' </summary>
    Private CrashTitle As String
    Private CrashAutoSend As Boolean
    ''' <summary>
    ''' Set by the test once the start is over, which ends the polling loop in ContinueAfterCrash.
    ''' </summary>
    Private ReadOnly Started As New ManualResetEvent(False)

    ''' <summary>
    ''' Continues each crash dialog as the user does, until the start is over. The tests' UI threads
    ''' each have a My.Application of their own, and each of them shows the dialog.
    ''' </summary>
    Private Sub ContinueAfterCrash()
        ' WaitOne(50) both paces the polling and ends the loop once Started is set.
        Do Until Started.WaitOne(50)
            ' Walks the open forms from the end, because clicking Continue can close a dialog and
            ' shrink the collection.
            For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                Dim c As CrashHandler = TryCast(Application.OpenForms(i), CrashHandler)
                ' The dialog's controls belong to its own thread, so the click is done there
                ' through Invoke with the dialog passed as argument.
                If c IsNot Nothing Then c.Invoke(New Action(Of CrashHandler)(AddressOf ContinueIn), c)
            Next
        Loop
    End Sub

    Private Sub ContinueIn(ByVal c As CrashHandler)
        ' Its Shown handler puts this header above the exception.
        If Not c.Visible OrElse Not c.txtCrashText.Text.StartsWith("OS Version:") Then Return
        ' Only the first dialog's title and auto-send box are recorded; later dialogs are just
        ' continued.
        If CrashTitle Is Nothing Then
            CrashTitle = c.Text
            CrashAutoSend = c.cbAutoSend.Checked
        End If
        c.btnContinue.PerformClick()
    End Sub

    ''' <summary>
    ''' A plug-in in Plugins whose Init throws: the program's crash handler (My.Application's) shows a
    ''' plug-in exception and the start goes on after "continue".
    ''' </summary>
    <Fact>
    Public Sub PluginThatThrowsGoesToTheCrashHandlerAndTheStartGoesOn()
        WriteSavedData("")
        ' Copies this test assembly, which holds ThrowingPlugin, into the folder's Plugins
        ' directory as x.dll.
        File.Copy(GetType(ThrowingPlugin).Assembly.Location, Directory.CreateDirectory(Folder & "Plugins").FullName & Path.DirectorySeparatorChar & "x.dll")
        ' The program's crash handler is its My.Application's.
        Assert.NotNull(Global.VoiceMacro.My.MyProject.Application)
        ' Started before Start, so a crash dialog that appears during start-up is continued while
        ' Start is still waiting for Shown.
        Dim user As New Thread(AddressOf ContinueAfterCrash) With {.IsBackground = True}
        user.Start()
        Dim f As Main = StartWithPlugins(Folder & "Plugins")
        Started.Set()
        ' The clicking thread has finished, so CrashTitle and CrashAutoSend are final when read.
        user.Join()
        Assert.Equal("VoiceMacro Crash Handler - Plugin exception", CrashTitle)
        Assert.False(CrashAutoSend)
        Assert.Equal({"Alpha", "Beta"}, Listed(f))
        Assert.Contains("VoiceMacro started, data folder: " & Folder, Logged(f))
        Quit(f)
    End Sub

    ''' <summary>AddMacro sets oldProfileIndex to the new index first when it switches for a test.</summary>
    <Fact>
    Public Sub SwitchForAMacroTestRunsNoAutoMacrosAndTellsNoPlugin()
        WriteSavedData("<WasExecuting>true</WasExecuting><LastProfile>" & AlphaGUID & "</LastProfile>",
                       "<AutoDeactivateMacro>m-a</AutoDeactivateMacro>" & MacroXml("m-a", "leave alpha"),
                       "<AutoActivateMacro>m-b</AutoActivateMacro>" & MacroXml("m-b", "enter beta"))
        Dim f As Main = Start()
        OnUI(f, Function()
                    ' oldProfileIndex already equals the index about to be chosen, so the change
                    ' below is handled as a switch made for a macro test rather than one made by
                    ' the user.
                    f.oldProfileIndex = 1
                    f.cbProfiles.SelectedIndex = 1
                    Return True
                End Function)
        Assert.Equal(BetaGUID, OnUI(f, Function() Main.GetActiveProfileGUID))
        Dim log As String() = Logged(f)
        Assert.Contains("Profile: Beta", log)
        ' Neither auto-macro runs and no "Profile switched" line appears, while the new profile is
        ' still logged above.
        Assert.DoesNotContain(log, Function(s) s.Contains("leave alpha") OrElse s.Contains("enter beta") OrElse s.StartsWith("Profile switched"))
        Quit(f)
    End Sub

    <Fact>
    Public Sub DamagedProfileFileIsLeftAloneAndNoProfileLoaded()
        ' The XML is cut off in the middle of an element, so the file cannot be read.
        Const damaged As String = "<?xml version=""1.0""?><ArrayOfVoiceMacroProfile><VoiceMacroProfile><GUID>x"
        File.WriteAllText(Folder & "Profiles.xml", damaged)
        Dim f As Main = Start()
        ' With the file unreadable and no backup, _Profiles stays Nothing and no Default profile
        ' is made in its place; the active profile GUID is then the empty string.
        Assert.Null(Main._Profiles)
        Assert.Empty(Listed(f))
        Assert.Equal("", OnUI(f, Function() Main.GetActiveProfileGUID))
        Assert.Contains(Logged(f), Function(s) s.StartsWith("Could not read " & Folder & "Profiles.xml:"))
        Quit(f)
        ' The closing save leaves the damaged file exactly as it was.
        Assert.Equal(damaged, Read("Profiles.xml"))
    End Sub

    <Fact>
    Public Sub DamagedProfileFileIsReadFromItsBackup()
        WriteSavedData("")
        ' The good data becomes the backup and Profiles.xml is made unreadable, so the profiles
        ' can only come from the .bak file.
        File.Move(Folder & "Profiles.xml", Folder & "Profiles.xml.bak")
        File.WriteAllText(Folder & "Profiles.xml", "not xml")
        Dim f As Main = Start()
        Assert.Equal({"Alpha", "Beta"}, Listed(f))
        ' Config.xml names no last profile, so the first profile read, Alpha, is expected to be
        ' active.
        Assert.Equal(AlphaGUID, OnUI(f, Function() Main.GetActiveProfileGUID))
        Quit(f)
    End Sub

End Class

''' <summary>A plug-in whose Init throws; a test copies this assembly into a Plugins folder.</summary>
Public Class ThrowingPlugin
    Implements vmAPI.vmInterface

    Public Sub Init() Implements vmAPI.vmInterface.Init
        ' This exception, thrown while plug-ins are started, is what must reach the crash handler
        ' without ending the start.
        Throw New InvalidOperationException("the plug-in cannot start")
    End Sub

    Public Sub Dispose() Implements vmAPI.vmInterface.Dispose
    End Sub

    ''' <summary>
    ''' Auto-implemented and never set, so these return Nothing.
    ''' </summary>
    Public ReadOnly Property DisplayName As String Implements vmAPI.vmInterface.DisplayName
    Public ReadOnly Property Description As String Implements vmAPI.vmInterface.Description
    Public ReadOnly Property ID As String Implements vmAPI.vmInterface.ID

    Public Sub ReceiveParams(Param1 As String, Param2 As String, Param3 As String, Synchron As Boolean) Implements vmAPI.vmInterface.ReceiveParams
    End Sub

    Public Sub ProfileSwitched(ProfileGUID As String, ProfileName As String) Implements vmAPI.vmInterface.ProfileSwitched
    End Sub
End Class
