' Runs the program's main window. Main_Load reads the configuration, profiles and saved variables
' as XML from the per-user data folder, restores the window geometry and switch states, picks a
' speech engine and the start profile, and then starts the plug-ins, scheduler and remote
' listener. Selecting a profile in cbProfiles rebuilds the recognizer, hotkeys and controllers and
' runs the profiles' deactivate and activate macros. Macros run on named background STA threads
' created in RunCommand; actions that need the form come back through ReceiveExecuterEvent on the
' UI thread, and the sounds, OSD windows and toggle/rotate states are kept there too. Shared
' members reach the form through MainForm and post to the UI thread with BeginInvoke. Saves are
' delayed by timers, and profile and configuration files go through WriteXml's temp-file and .bak
' scheme.
Imports System.IO
Imports System.Xml.Serialization
Imports NAudio.Wave
Imports Server = Microsoft.Speech.Recognition

''' <summary>
''' The main window: start-up and shutdown, the data folder and its files, the log, the active
''' profile and the global switches, and the side of running macros that the macro threads hand to
''' the UI thread. The speech recognizer, hotkeys, controllers, plug-ins, command line, remote
''' listener and scheduler are in Main.Triggers.vb; the data types in Main.Types.vb.
''' </summary>
Partial Public Class Main

#Region "State"
    ''' <summary>
    ''' Nothing when there is no profile. LoadData turns an empty array into Nothing, so code here
    ''' tests for Nothing rather than for length 0. CurrentProfileIndex, oldProfileIndex and the
    ''' pIndex arguments are positions in this array and are bounds-checked before use.
    ''' </summary>
    Public Shared _Profiles As VoiceMacroProfile()
    Public Shared _AppConfig As AppConfig
    ''' <summary>
    ''' Maps each loaded plug-in's description to its instance. Profile switches, SendToPlugin and
    ''' shutdown walk this map, and SendToPlugin takes the first entry whose ID matches.
    ''' </summary>
    Public Shared _Plugins As New Dictionary(Of Plugin, vmAPI.vmInterface)
    ''' <summary>The data folder; it ends with the path separator ("\" on Windows).</summary>
    Public Shared MyStartupPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "VoiceMacro") & Path.DirectorySeparatorChar
    ''' <summary>
    ''' Built once, when the type is first used, and indexed by key code 0 to 255.
    ''' </summary>
    Public Shared ReadOnly KEYCODES_TEXT As String() = BuildKeyNames()
    Public Shared dmAlterNateDGVColor, dmBreakersColor, dmGroupColor, dmConditionalColor, dmRotateColor,
                  dmLoopsColor, dmCommentsColor, dmForeColor, dmBackColor As Color
    Public AppIsClosing As Boolean
    ''' <summary>
    ''' -1 means no profile is active; otherwise the index in _Profiles whose macros, grammar and
    ''' hotkeys are applied.
    ''' </summary>
    Public CurrentProfileIndex As Integer = -1
    ''' <summary>
    ''' The index last applied by cbProfiles_SelectedIndexChanged. A selection equal to it is not a
    ''' real switch, so reselecting the same profile rebuilds the triggers without running the
    ''' deactivate and activate macros again.
    ''' </summary>
    Public oldProfileIndex As Integer = -1
    ''' <summary>
    ''' Cleared while the profile editor is open, which stops TimerAutoProfile from switching
    ''' profiles underneath it.
    ''' </summary>
    Public AllowProfileSwitch As Boolean = True
    ''' <summary>
    ''' True for the whole of Main_Load. It keeps Main_Resize, SwitchChanged,
    ''' cbAutoProfile_CheckedChanged and the profile switch from scheduling saves or from reacting
    ''' to the geometry being restored.
    ''' </summary>
    Public MainStarting As Boolean = True
    ''' <summary>
    ''' Set back to DateTime.MinValue whenever the scheduler switch or the active profile changes.
    ''' </summary>
    Public LastNextEvent As DateTime
    ''' <summary>
    ''' Set when the Microsoft.Speech recognizers cannot even be listed; SelectEngine and the
    ''' recognizer dialog then skip that library.
    ''' </summary>
    Public NoServerSpeechEngine As Boolean
    ''' <summary>
    ''' True when the selected engine comes from Microsoft.Speech rather than System.Speech. It is
    ''' handed to every ExecuteMacro together with currentEngineCulti.
    ''' </summary>
    Public serverRecognizer As Boolean
    ''' <summary>
    ''' The IETF tag of the selected recognizer's culture, replaced by SelectEngine.
    ''' </summary>
    Public currentEngineCulti As String = "en-US"

    ' The global switches. Each is changed through its Set...On method, which also restarts
    ' whatever depends on it; Controllers is _AppConfig.WasUsingController (ChangeController).
    Public ListenOn As Boolean
    Public ExecuteOn As Boolean
    Public ShortCutsOn As Boolean
    Public SchedulerOn As Boolean
    Public IgnoreCommandsOn As Boolean

    ''' <summary>Written by the recognizer; read as {MicLevel} and {LastRecognized}.</summary>
    Public Shared MicLevel As Integer
    Public Shared LastRecognized As String = ""

    ''' <summary>The shown main window; Shared members reach the form through it from any thread.</summary>
    Private Shared MainForm As Main
    ''' <summary>
    ''' Shared so the Shared GetVariable can return it as {VMWindowState}. It holds "Tray" while the
    ''' window is hidden to the tray, otherwise a WindowState name such as Normal or Maximized.
    ''' </summary>
    Private Shared WindowStateText As String = "Normal"
    Private RecordBlink As Boolean
    ''' <summary>
    ''' Guards GlobalVars, SavedVars and ProfileVars. Macro threads and plug-ins read and write them
    ''' while the UI thread loads and saves them.
    ''' </summary>
    Private Shared ReadOnly VarLock As New Object
    ''' <summary>
    ''' OrdinalIgnoreCase, so "Count" and "count" name the same variable.
    ''' </summary>
    Private Shared ReadOnly GlobalVars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly SavedVars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Keyed by profile GUID. VariableStore creates each inner store on first use, and those stores
    ''' compare names without case.
    ''' </summary>
    Private Shared ReadOnly ProfileVars As New Dictionary(Of String, Dictionary(Of String, String))

    ' Per macro ("profileGUID/macroGUID"): the current toggle state and the next rotate index.
    Private ReadOnly ToggleStates As New Dictionary(Of String, Boolean)
    Private ReadOnly RotateStates As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' One OSD window per OSD name. ShowOSD creates it; HideOSD or shutdown closes it.
    ''' </summary>
    Private ReadOnly OSDs As New Dictionary(Of String, OSD)
    ''' <summary>
    ''' Playing sounds by instance ID; StopSound disposes and removes each entry.
    ''' </summary>
    Private ReadOnly Sounds As New Dictionary(Of String, SoundInstance)

    ''' <summary>
    ''' Ties a WaveOut player to the stream it reads, so both are disposed together. It also holds
    ''' the profile and macro GUIDs that StopSounds filters on.
    ''' </summary>
    Private Class SoundInstance
        Public Player As WaveOut
        Public Source As IDisposable
        Public GUIDP As String
        Public GUID As String
    End Class

    ''' <summary>Switch states, the last profile and the window geometry, kept in the configuration file.</summary>
    Partial Public Structure AppConfig
        Public WasListening As Boolean
        Public WasExecuting As Boolean
        Public WasUsingShortcuts As Boolean
        Public WasUsingScheduler As Boolean
        Public WasUsingAutoProfile As Boolean
        Public LastProfile As String
        Public MainWinPos As Point
        ''' <summary>Height 0 = nothing stored yet.</summary>
        Public MainWinSize As Size
    End Structure

    ''' <summary>
    ''' These names are joined directly to MyStartupPath, which already ends with the separator.
    ''' </summary>
    Private Const ProfilesFile As String = "Profiles.xml"
    Private Const ConfigFile As String = "Config.xml"
    Private Const VariablesFile As String = "SavedVariables.xml"
    ''' <summary>
    ''' Indexed by the activatedBy codes listed at StartMacro.
    ''' </summary>
    Private Shared ReadOnly ActivatedByText As String() = {"Voice", "Key/Mouse", "Other macro", "Test", "Auto (profile switch)", "Command line", "Scheduler", "AutoEx", "Plugin", "Controller", "Remote"}
#End Region

#Region "Start and stop"

    ''' <summary>
    ''' The order of steps matters. MainForm is set first so logging works while loading. The thread
    ''' lists exist before anything can start a macro. The engine is chosen before the profile, so
    ''' its culture reaches the start profile's activate macro. MainStarting is cleared only at the
    ''' end, so nothing done here schedules a save.
    ''' </summary>
    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MainForm = Me
        MainStarting = True
        ' CreateDirectory does nothing when the folder already exists.
        Directory.CreateDirectory(MyStartupPath)
        CopyHtmlExportFolder()
        ' Created before LoadData and FillProfiles, because selecting the start profile can run
        ' its activate macro, and RunCommand adds that thread to ExecuteTaskThread.
        Modules.ExecuteTaskThread = New List(Of Threading.Thread)
        Modules.ListenerTaskThread = New List(Of Threading.Thread)
        LoadData()
        SetColors()
        Me.Icon = My.Resources.VoiceMacro
        ' A stored height of 0 means no geometry was ever saved, so the designer's start position
        ' is kept.
        If _AppConfig.MainWinSize.Height > 0 Then
            MyBase.StartPosition = FormStartPosition.Manual
            Me.Location = _AppConfig.MainWinPos
            Me.Size = _AppConfig.MainWinSize
        End If
        ' The three editor windows get the same treatment, each only when a size was saved for it.
        If _AppConfig.MacrosWinSize.Height > 0 Then PlaceForm(ProfilesMacros, _AppConfig.MacrosWinPos, _AppConfig.MacrosWinSize)
        If _AppConfig.AddMacroWinSize.Height > 0 Then PlaceForm(AddMacro, _AppConfig.AddMacroWinPos, _AppConfig.AddMacroWinSize)
        If _AppConfig.GroupWinSize.Height > 0 Then PlaceForm(GroupsPrefixSuffix, _AppConfig.GroupWinPos, _AppConfig.GroupWinSize)

        ' The switch fields take their saved states here, but UpdateSwitches only paints them; the
        ' recognizer, hotkeys and controllers start when the profile is selected below.
        ListenOn = _AppConfig.WasListening
        ExecuteOn = _AppConfig.WasExecuting
        ShortCutsOn = _AppConfig.WasUsingShortcuts
        SchedulerOn = _AppConfig.WasUsingScheduler
        tsmAlwaysShowTrayIcon.Checked = _AppConfig.AlwaysShowTrayIcon
        ' Only listing the Microsoft.Speech recognizers is tried. If that fails, the server engine
        ' is marked unavailable and later code looks only at System.Speech.
        Try
            Dim n As Integer = Server.SpeechRecognitionEngine.InstalledRecognizers.Count
        Catch ex As Exception
            NoServerSpeechEngine = True
        End Try
        ' A saved engine that is no longer installed falls back to "", which selects the first
        ' installed recognizer. Both calls set currentEngineCulti and serverRecognizer before any
        ' macro can start.
        If Not SelectEngine(_AppConfig.RecognizerEngine) Then SelectEngine("")
        UpdateSwitches()

        ' Selecting the profile starts the recognizer, the hotkeys and the controllers for it.
        FillProfiles(StartProfileIndex())
        ' Plug-ins load after the profile is chosen: Init sees it, then LoadPlugins tells each the switch.
        ' A plug-in's exception goes to the crash handler (Application.ThreadException); the start goes on.
        Try
            LoadPlugins()
        Catch ex As Exception
            Application.OnThreadException(ex)
        End Try
        StartScheduler()
        StartRemoteListener()
        ' Restoring the check box enables TimerAutoProfile through its CheckedChanged handler;
        ' MainStarting keeps that handler from logging or saving.
        cbAutoProfile.Checked = _AppConfig.WasUsingAutoProfile
        WriteToLog("VoiceMacro started, data folder: " & MyStartupPath, Color.Black, "-1", "i", "Ready")
        ' Command-line arguments are handled last, with activatedBy 5, so any macro they start
        ' finds the profile, plug-ins and scheduler already running.
        ProcessArguments(My.Application.CommandLineArgs.ToArray, 5, "")
        MainStarting = False
    End Sub

    ''' <summary>AppIsClosing is set first: worker threads read it and stop calling into the form.</summary>
    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        AppIsClosing = True
        TimerAutoProfile.Enabled = False
        TimerRecord.Enabled = False
        StopRemoteListener()
        ' Nothing with asPrefix False matches every macro thread, and StopSounds(Nothing, Nothing)
        ' matches every sound.
        AbortMacros(Nothing, False)
        StopSounds(Nothing, Nothing)
        StopHotkeys()
        ' ChangeController(0) clears WasUsingController; the saved setting keeps the user's choice.
        Dim controllers As Boolean = _AppConfig.WasUsingController
        ChangeController(0)
        _AppConfig.WasUsingController = controllers
        StopScheduler()
        RemoveRecognizer(False)
        ' Each plug-in is disposed on its own. An exception from one is swallowed, so the rest are
        ' still disposed and the data is still saved.
        For Each kvp As KeyValuePair(Of Plugin, vmAPI.vmInterface) In _Plugins
            Try
                kvp.Value.Dispose()
            Catch ex As Exception
            End Try
        Next
        For Each o As OSD In OSDs.Values
            If Not o.IsDisposed Then o.Close()
        Next
        ' Geometry is stored only from a visible window in the normal state. Closing while
        ' maximized, minimized or in the tray keeps the last normal position and size.
        If Me.WindowState = FormWindowState.Normal AndAlso Me.Visible Then
            _AppConfig.MainWinPos = Me.Location
            _AppConfig.MainWinSize = Me.Size
        End If
        ' An enabled TimerSaveData means profiles changed since the last save, so SaveData writes
        ' them along with the configuration; otherwise only the configuration and variables are
        ' written.
        If TimerSaveData.Enabled Then SaveData() Else SaveConfig()
        NotifyIcon1.Visible = False
        ' Mono finalizes the undisposed (hidden) forms at exit, and a finalized dialog lays out its owner
        ' after the owner's font is gone, which crashes: dispose the default instances first.
        For Each fi As Reflection.FieldInfo In My.Forms.GetType.GetFields
            ' Each field of My.Forms that holds a form is checked; empty fields, this window and
            ' visible forms are left alone.
            Dim f As Form = TryCast(fi.GetValue(My.Forms), Form)
            If f IsNot Nothing AndAlso f IsNot Me AndAlso Not f.Visible Then f.Dispose()
        Next
    End Sub

    ''' <summary>Copies the HTML export templates from the program folder on the first start.</summary>
    Private Sub CopyHtmlExportFolder()
        ' Only top-level files are copied, and only on the first start. Once the target folder
        ' exists nothing is copied again, so later template changes in the program folder never
        ' reach an existing data folder.
        Dim source As String = Path.Combine(Application.StartupPath, "HTMLExport")
        Dim target As String = MyStartupPath & "HTMLExport"
        If Not Directory.Exists(source) OrElse Directory.Exists(target) Then Return
        Directory.CreateDirectory(target)
        For Each f As String In Directory.GetFiles(source)
            File.Copy(f, Path.Combine(target, Path.GetFileName(f)))
        Next
    End Sub

    ''' <summary>
    ''' Places an editor's default instance at its saved position (saved sizes only; Height 0 = none
    ''' saved). MainStarting keeps the form's own Move and ResizeEnd handlers from writing this back.
    ''' </summary>
    Private Sub PlaceForm(ByVal frm As Form, ByVal pos As Point, ByVal size As Size)
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = pos
        frm.Size = size
    End Sub

    ''' <summary>
    ''' Falls back in steps: the last active profile, then the default profile, then the first
    ''' profile. The result is -1 only when there are no profiles. ProfileIndexOf accepts a GUID or
    ''' a name.
    ''' </summary>
    Private Function StartProfileIndex() As Integer
        Dim i As Integer = ProfileIndexOf(_AppConfig.LastProfile)
        If i < 0 Then i = ProfileIndexOf(_AppConfig.DefaultProfile)
        If i < 0 AndAlso _Profiles IsNot Nothing Then i = 0
        Return i
    End Function
#End Region

#Region "Data files"

    ''' <summary>
    ''' Loads the configuration, the profiles and the saved variables. A missing file gives the
    ''' defaults (one empty profile); a damaged profile file is left alone and no profile is loaded.
    ''' </summary>
    Private Sub LoadData()
        ' A missing or unreadable configuration gives DefaultConfig, in which all four stored
        ' switches start on.
        If Not ReadXml(MyStartupPath & ConfigFile, _AppConfig) Then _AppConfig = DefaultConfig()
        _Profiles = Nothing
        ' A file that deserializes to an empty array (all profiles deleted) counts as read, so no
        ' Default profile is added; the next check turns it into Nothing. The Default profile is
        ' written only when no profiles file exists at all.
        If Not ReadXml(MyStartupPath & ProfilesFile, _Profiles) AndAlso Not File.Exists(MyStartupPath & ProfilesFile) Then
            _Profiles = {New VoiceMacroProfile With {.GUID = Guid.NewGuid.ToString, .ProfileName = "Default",
                         .TargetWindow = "", .TargetExecutable = "", .TargetProfiles = "", .AutoActivateMacro = "", .AutoDeactivateMacro = "", .Commands = {}}}
            WriteXml(MyStartupPath & ProfilesFile, _Profiles)
        End If
        If _Profiles IsNot Nothing AndAlso _Profiles.Length = 0 Then _Profiles = Nothing
        ' Each Variable element's Name attribute becomes the key and its text the value. A read
        ' error is logged, and whatever was read before it stays in SavedVars.
        SyncLock VarLock
            SavedVars.Clear()
            If File.Exists(MyStartupPath & VariablesFile) Then
                Try
                    For Each v As XElement In XElement.Load(MyStartupPath & VariablesFile).Elements("Variable")
                        SavedVars(v.@Name) = v.Value
                    Next
                Catch ex As Exception
                    WriteToLog("Could not read saved variables: " & ex.Message, Color.Red, "-1", "!", "")
                End Try
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' The recognizer and timeout settings used when no configuration could be read.
    ''' </summary>
    Private Shared Function DefaultConfig() As AppConfig
        Return New AppConfig With {.RecognizerEngine = "", .WordWeight = 1, .DictWeight = 0.5, .ConfidentThres = 20,
            .SoundRecognizerFailed = "", .BabbleTimeout = 50, .InitialSilenceTimeout = 5, .EndSilenceTimeout = 50,
            .EndSilenceTimeoutAmbiguous = 50, .DefaultProfile = "", .GlobalProfile = "", .ImportExportDir = "",
            .WasListening = True, .WasExecuting = True, .WasUsingShortcuts = True, .WasUsingScheduler = True, .LastProfile = ""}
    End Function

    ''' <summary>Saves profiles and configuration together (UI thread).</summary>
    Public Sub SaveData()
        ' A pending delayed save is stopped first, since this save covers it.
        TimerSaveData.Enabled = False
        ' Nothing is written as an empty array, which LoadData reads back as no profiles.
        WriteXml(MyStartupPath & ProfilesFile, If(_Profiles, New VoiceMacroProfile() {}))
        SaveConfig()
    End Sub

    ''' <summary>Saves the configuration, with the current switch states, and the saved (_s) variables.</summary>
    Private Sub SaveConfig()
        TimerSaveConfig.Enabled = False
        ' The live switch states are copied into _AppConfig only here, just before writing.
        _AppConfig.WasListening = ListenOn
        _AppConfig.WasExecuting = ExecuteOn
        _AppConfig.WasUsingShortcuts = ShortCutsOn
        _AppConfig.WasUsingScheduler = SchedulerOn
        _AppConfig.WasUsingAutoProfile = cbAutoProfile.Checked
        ' Stores the GUID, so renaming a profile keeps it as the start profile; StartProfileIndex
        ' also accepts a name.
        _AppConfig.LastProfile = GetActiveProfileGUID()
        WriteXml(MyStartupPath & ConfigFile, _AppConfig)
        ' SavedVariables.xml is rebuilt from SavedVars on every configuration save and written
        ' directly, without WriteXml's temporary file.
        Dim x As New XElement("Variables")
        SyncLock VarLock
            For Each kv As KeyValuePair(Of String, String) In SavedVars
                x.Add(New XElement("Variable", New XAttribute("Name", kv.Key), kv.Value))
            Next
        End SyncLock
        Try
            x.Save(MyStartupPath & VariablesFile)
        Catch ex As Exception
            WriteToLog("Could not save variables: " & ex.Message, Color.Red, "-1", "!", "")
        End Try
    End Sub

    ''' <summary>Restarts the short delay after which the configuration is saved, so a burst of changes saves once.</summary>
    Public Sub TimerSaveConfigStart()
        ' Turning the WinForms timer off and on restarts its interval, so each call pushes the
        ' save later. Only the UI thread calls it, which is why SetVariables posts it with
        ' BeginInvoke.
        TimerSaveConfig.Enabled = False
        TimerSaveConfig.Enabled = True
    End Sub

    Private Sub TimerSaveConfig_Tick(sender As Object, e As EventArgs) Handles TimerSaveConfig.Tick
        SaveConfig()
    End Sub

    Private Sub TimerSaveData_Tick(sender As Object, e As EventArgs) Handles TimerSaveData.Tick
        SaveData()
    End Sub

    ''' <summary>Writes through a temporary file; the previous file is kept as .bak.</summary>
    Private Shared Sub WriteXml(Of T)(ByVal file As String, ByVal value As T)
        Try
            ' Serializing into the .tmp file first means an exception during serialization leaves
            ' the existing file untouched.
            Using fs As New FileStream(file & ".tmp", FileMode.Create)
                Call New XmlSerializer(GetType(T)).Serialize(fs, value)
            End Using
            ' The old file becomes .bak before the new one replaces it; ReadXml falls back to that
            ' copy when the main file cannot be read.
            If IO.File.Exists(file) Then IO.File.Copy(file, file & ".bak", True)
            IO.File.Copy(file & ".tmp", file, True)
            IO.File.Delete(file & ".tmp")
        Catch ex As Exception
            ' Failures are logged, not thrown, so callers such as FormClosing carry on.
            WriteToLog("Could not save " & Path.GetFileName(file) & ": " & ex.Message, Color.Red, "-1", "!", "Save failed")
        End Try
    End Sub

    ''' <summary>False when the file is missing; a damaged file is logged and its .bak tried.</summary>
    Private Shared Function ReadXml(Of T)(ByVal file As String, ByRef value As T) As Boolean
        ' Tries the file, then its .bak, skipping any that are missing. value is assigned only on
        ' success, so after False it keeps what the caller put there; LoadData sets _Profiles to
        ' Nothing first.
        For Each name As String In {file, file & ".bak"}
            If Not IO.File.Exists(name) Then Continue For
            Try
                Using fs As New FileStream(name, FileMode.Open, FileAccess.Read)
                    value = CType(New XmlSerializer(GetType(T)).Deserialize(fs), T)
                End Using
                Return True
            Catch ex As Exception
                WriteToLog("Could not read " & name & ": " & ex.Message, Color.Red, "-1", "!", "")
            End Try
        Next
        Return False
    End Function

    Public Shared Function GetDataDirectory() As String
        Return MyStartupPath
    End Function
#End Region

#Region "Window"

    Private Sub SetColors()
        ' Only the dark scheme changes LogView. The light scheme leaves LogView's designer colors
        ' and only resets the shared dm colors.
        If _AppConfig.DarkMode Then
            dmAlterNateDGVColor = Color.FromArgb(45, 45, 48) : dmBreakersColor = Color.FromArgb(90, 50, 50)
            dmGroupColor = Color.FromArgb(40, 60, 90) : dmConditionalColor = Color.LightSkyBlue
            dmRotateColor = Color.FromArgb(80, 80, 40) : dmLoopsColor = Color.FromArgb(40, 80, 40)
            dmCommentsColor = Color.FromArgb(70, 70, 70) : dmForeColor = Color.Gainsboro : dmBackColor = Color.FromArgb(30, 30, 30)
            LogView.BackgroundColor = dmBackColor
            LogView.DefaultCellStyle.BackColor = dmBackColor
            LogView.DefaultCellStyle.ForeColor = dmForeColor
        Else
            dmAlterNateDGVColor = Color.Gainsboro : dmBreakersColor = Color.MistyRose
            dmGroupColor = Color.LightSteelBlue : dmConditionalColor = Color.Blue
            dmRotateColor = Color.LightYellow : dmLoopsColor = Color.Honeydew
            dmCommentsColor = Color.WhiteSmoke : dmForeColor = SystemColors.ControlText : dmBackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>Shows each switch's state on its button and picks the tray icon.</summary>
    Private Sub UpdateSwitches()
        btnListen.Image = If(ListenOn, My.Resources.ear, My.Resources.earclosed)
        btnExecute.Image = If(ExecuteOn, My.Resources.execute, My.Resources.executeoff)
        btnShortcuts.Image = If(ShortCutsOn, My.Resources.Shortcuts, My.Resources.Shortcutsoff)
        btnControllers.Image = If(_AppConfig.WasUsingController, My.Resources.Controller, My.Resources.Controlleroff)
        btnScheduler.Image = If(SchedulerOn, My.Resources.scheduler, My.Resources.scheduleroff)
        btnProfilesMacros.Image = My.Resources.ProfilesMacros
        btnMenu.Image = My.Resources.MoreMenu
        btnListen.Text = If(ListenOn, "Listening", "Not listening")
        btnExecute.Text = If(ExecuteOn, "Execute on", "Execute off")
        btnShortcuts.Text = If(ShortCutsOn, "Shortcuts on", "Shortcuts off")
        btnControllers.Text = If(_AppConfig.WasUsingController, "Controllers on", "Controllers off")
        btnScheduler.Text = If(SchedulerOn, "Scheduler on", "Scheduler off")
        cbIgnoreCommands.Checked = IgnoreCommandsOn
        ' While TimerRecord runs, its tick owns the icon for the blinking, so the icon is replaced
        ' here only when recording is off.
        If Not TimerRecord.Enabled Then NotifyIcon1.Icon = TrayIcon()
        ' The tray icon shows when the option is set, while the window is in the tray, or during
        ' recording, so a hidden window can still be reached.
        NotifyIcon1.Visible = _AppConfig.AlwaysShowTrayIcon OrElse WindowStateText = "Tray" OrElse TimerRecord.Enabled
    End Sub

    Private Function TrayIcon() As Icon
        ' Execution off outranks listening: with ExecuteOn False the off icon shows whatever
        ' ListenOn is; with both on, the ear icon shows.
        If Not ExecuteOn Then Return My.Resources.executeoffIcon
        If ListenOn Then Return My.Resources.EarIcon
        Return My.Resources.executeIcon
    End Function

    Private Sub btnListen_Click(sender As Object, e As EventArgs) Handles btnListen.Click
        SetListenOn(Not ListenOn)
    End Sub

    Private Sub btnExecute_Click(sender As Object, e As EventArgs) Handles btnExecute.Click
        SetExecuteOn(Not ExecuteOn)
    End Sub

    Private Sub btnShortcuts_Click(sender As Object, e As EventArgs) Handles btnShortcuts.Click
        SetShortCutsOn(Not ShortCutsOn)
    End Sub

    Private Sub btnControllers_Click(sender As Object, e As EventArgs) Handles btnControllers.Click
        ' Controllers use ChangeController's integer codes; 2 toggles the current
        ' WasUsingController.
        SetControllersOn(2)
    End Sub

    Private Sub btnScheduler_Click(sender As Object, e As EventArgs) Handles btnScheduler.Click
        SetSchedulerOn(Not SchedulerOn)
    End Sub

    Private Sub cbIgnoreCommands_Click(sender As Object, e As EventArgs) Handles cbIgnoreCommands.Click
        ' Click fires after the check box has toggled Checked, so the new value is passed on.
        SetIgnoreCommandsOn(cbIgnoreCommands.Checked)
    End Sub

    Private Sub btnProfilesMacros_Click(sender As Object, e As EventArgs) Handles btnProfilesMacros.Click
        OpenProfilesMacros(-1, -1)
    End Sub

    Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnMenu.Click
        cmsMenu.Show(btnMenu, New Point(0, btnMenu.Height))
    End Sub

    ''' <summary>RecognizerConfig has no Load handler: its controls are filled here from the settings.</summary>
    Private Sub tsmRecognizer_Click(sender As Object, e As EventArgs) Handles tsmRecognizer.Click
        With RecognizerConfig
            ' The list holds the descriptions of both libraries' recognizers, System.Speech first;
            ' SelectEngine matches by description in the same order.
            .cbSprecEngine.Items.Clear()
            For Each r As Object In System.Speech.Recognition.SpeechRecognitionEngine.InstalledRecognizers
                .cbSprecEngine.Items.Add(r.Description)
            Next
            If Not NoServerSpeechEngine Then
                For Each r As Object In Server.SpeechRecognitionEngine.InstalledRecognizers
                    .cbSprecEngine.Items.Add(r.Description)
                Next
            End If
            .cbSprecEngine.Text = _AppConfig.RecognizerEngine
            ' Weights are stored as fractions and the track bars run from 0 to 100; for example, a
            ' DictWeight of 0.5 shows as 50. Values outside the range are clamped before they are
            ' assigned.
            .tbWordlist.Value = CInt(Math.Max(0, Math.Min(100, _AppConfig.WordWeight * 100)))
            .tbDict.Value = CInt(Math.Max(0, Math.Min(100, _AppConfig.DictWeight * 100)))
            .tbThresh.Value = Math.Max(0, Math.Min(100, CInt(_AppConfig.ConfidentThres)))
            .cbProcessFail.Checked = _AppConfig.ProcessFailed
            .txtNotRecognizedSoundFile.Text = _AppConfig.SoundRecognizerFailed
            ' NumericUpDown throws on a value above Maximum, so these stored timeouts are capped
            ' first.
            .nudBabbleTimeout.Value = Math.Min(_AppConfig.BabbleTimeout, .nudBabbleTimeout.Maximum)
            .nudInitialSilenceTimeout.Value = _AppConfig.InitialSilenceTimeout
            .nudEndSilenceTimeout.Value = Math.Min(_AppConfig.EndSilenceTimeout, .nudEndSilenceTimeout.Maximum)
            .nudEndSilenceTimeoutAmb.Value = Math.Min(_AppConfig.EndSilenceTimeoutAmbiguous, .nudEndSilenceTimeoutAmb.Maximum)
            .ShowDialog(Me)
        End With
    End Sub

    Private Sub tsmRemapControllers_Click(sender As Object, e As EventArgs) Handles tsmRemapControllers.Click
        RemapControllers.ShowDialog(Me)
        UpdateSwitches()
    End Sub

    Private Sub tsmAlwaysShowTrayIcon_Click(sender As Object, e As EventArgs) Handles tsmAlwaysShowTrayIcon.Click
        _AppConfig.AlwaysShowTrayIcon = tsmAlwaysShowTrayIcon.Checked
        UpdateSwitches()
        TimerSaveConfigStart()
    End Sub

    Private Sub tsmExit_Click(sender As Object, e As EventArgs) Handles tsmExit.Click, tsmTrayExit.Click
        Me.Close()
    End Sub

    Private Sub tsmShow_Click(sender As Object, e As EventArgs) Handles tsmShow.Click, NotifyIcon1.DoubleClick
        RestoreWindow()
    End Sub

    ''' <summary>Minimising hides the window to the tray.</summary>
    Private Sub Main_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Skipped while loading, when restoring the saved size raises Resize.
        If MainStarting Then Return
        ' A minimized window is hidden to the tray at once, so WindowStateText becomes "Tray"
        ' rather than "Minimized".
        If Me.WindowState = FormWindowState.Minimized Then
            MinimizeToTray()
        Else
            WindowStateText = Me.WindowState.ToString
        End If
    End Sub

    Public Sub MinimizeToTray()
        Me.Hide()
        WindowStateText = "Tray"
        UpdateSwitches()
    End Sub

    Public Sub RestoreWindow()
        Me.Show()
        ' Show alone leaves a minimized window minimized, so the state is set back to Normal
        ' before the window is activated.
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.Activate()
        WindowStateText = Me.WindowState.ToString
        UpdateSwitches()
    End Sub

    ''' <summary>While enabled (recording in AddMacro) the tray icon blinks.</summary>
    Private Sub TimerRecord_Tick(sender As Object, e As EventArgs) Handles TimerRecord.Tick
        ' Forces the icon visible while blinking, even where UpdateSwitches would hide it.
        NotifyIcon1.Visible = True
        RecordBlink = Not RecordBlink
        ' Alternates on each tick between the record icon and the state icon from TrayIcon.
        NotifyIcon1.Icon = If(RecordBlink, My.Resources.Record, TrayIcon())
    End Sub

    Private Sub TimerResetIcon_Tick(sender As Object, e As EventArgs) Handles TimerResetIcon.Tick
        ' One-shot: the timer disables itself and puts back the state icon.
        TimerResetIcon.Enabled = False
        NotifyIcon1.Icon = TrayIcon()
    End Sub

    ''' <summary>
    ''' Opens the profile and macro editor on the loaded profiles (same objects, so unchanged
    ''' profiles count as saved). pIndex/cIndex open that macro directly.
    ''' </summary>
    Private Sub OpenProfilesMacros(ByVal pIndex As Integer, ByVal cIndex As Integer)
        ' Holds off TimerAutoProfile while the modal editor is open. UpdateMe afterwards refills
        ' the list from _Profiles and reapplies the current profile.
        AllowProfileSwitch = False
        With ProfilesMacros
            Dim profiles As New List(Of VoiceMacroProfile)
            If _Profiles IsNot Nothing Then
                For Each p As VoiceMacroProfile In _Profiles
                    ' The editor gets deep clones, so changes it makes to CurrentProfiles do not
                    ' reach _Profiles through shared objects.
                    profiles.Add(p.Deepclone)
                Next
            End If
            .CurrentProfiles = profiles.ToArray
            ' Profiles_Shown looks the macro up in the grid of the profile shown, so show its profile.
            Dim shown As Integer = CurrentProfileIndex
            If pIndex >= 0 Then shown = pIndex
            ' Clamped to the array of clones: CurrentProfileIndex 4 with 3 profiles opens profile
            ' 2, -1 with profiles present opens profile 0, and with no profiles the index stays -1
            ' and nothing is selected.
            .CurrentProfileIndex = Math.Min(shown, .CurrentProfiles.Length - 1)
            If .CurrentProfileIndex < 0 AndAlso .CurrentProfiles.Length > 0 Then .CurrentProfileIndex = 0
            .DefaultProfile = _AppConfig.DefaultProfile
            .GlobalProfile = _AppConfig.GlobalProfile
            .cbProfiles.Items.Clear()
            For Each p As VoiceMacroProfile In .CurrentProfiles
                .cbProfiles.Items.Add(p.ProfileName)
            Next
            If .CurrentProfileIndex >= 0 Then .cbProfiles.SelectedIndex = .CurrentProfileIndex
            .DirectEditIndexProfile = pIndex
            .DirectEditIndexMacro = cIndex
            .ShowDialog(Me)
        End With
        AllowProfileSwitch = True
        UpdateMe()
    End Sub

    ''' <summary>Double-click on a macro's log entry opens that macro in the editor.</summary>
    Private Sub LogView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles LogView.CellDoubleClick
        If e.RowIndex < 0 Then Return
        Dim tag As String = TryCast(LogView.Rows(e.RowIndex).Tag, String)
        Dim p, c As Integer
        ' Only macro rows carry a "profileGUID/macroGUID" tag. The "-1" and plug-in tags have no
        ' slash and are ignored. Rows whose macro has since been deleted do nothing, because
        ' FindCommand fails.
        If tag Is Nothing OrElse Not tag.Contains("/") Then Return
        Dim parts As String() = tag.Split("/"c)
        If FindCommand(parts(0), parts(1), p, c) Then
            LogView.Rows(e.RowIndex).Selected = True
            OpenProfilesMacros(p, c)
        End If
    End Sub
#End Region

#Region "Switches"

    Public Sub SetListenOn(ByVal state As Boolean)
        ListenOn = state
        ' The recognizer is always removed first, so turning listening on rebuilds it from scratch
        ' and turning it off leaves none running.
        RemoveRecognizer(False)
        If state Then StartRecognizer(True)
        SwitchChanged(If(state, "Listening started", "Listening stopped"))
    End Sub

    Public Sub SetExecuteOn(ByVal state As Boolean)
        ' Only the flag changes; RunCommand checks it before every run that is not a test.
        ExecuteOn = state
        SwitchChanged(If(state, "Macro execution enabled", "Macro execution disabled"))
    End Sub

    Public Sub SetShortCutsOn(ByVal state As Boolean)
        ShortCutsOn = state
        If state Then StartHotkeys() Else StopHotkeys()
        SwitchChanged(If(state, "Shortcuts enabled", "Shortcuts disabled"))
    End Sub

    ''' <summary>0 stop, 1 start, 2 toggle, as ChangeController.</summary>
    Public Sub SetControllersOn(ByVal state As Integer)
        ChangeController(state)
        SwitchChanged(If(_AppConfig.WasUsingController, "Controllers enabled", "Controllers disabled"))
    End Sub

    Public Sub SetSchedulerOn(ByVal state As Boolean)
        SchedulerOn = state
        LastNextEvent = DateTime.MinValue
        SwitchChanged(If(state, "Scheduler enabled", "Scheduler disabled"))
    End Sub

    Public Sub SetIgnoreCommandsOn(ByVal state As Boolean)
        IgnoreCommandsOn = state
        SwitchChanged(If(state, "Ignoring commands", "Not ignoring commands anymore"))
    End Sub

    Private Sub SwitchChanged(ByVal text As String)
        ' Every switch change refreshes the buttons and writes a log line. After start-up it also
        ' schedules one delayed configuration save.
        UpdateSwitches()
        WriteToLog(text, Color.Black, "-1", "i", text)
        If Not MainStarting Then TimerSaveConfigStart()
    End Sub

    ''' <summary>0 off, 1 on, 2 toggle: the values of the StartStop* actions.</summary>
    Private Shared Function NewState(ByVal current As Boolean, ByVal value As Short) As Boolean
        ' Any value other than 0 or 1 toggles: NewState(True, 2) is False and NewState(False, 7)
        ' is True.
        If value = 0 Then Return False
        If value = 1 Then Return True
        Return Not current
    End Function

    Private Sub cbAutoProfile_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutoProfile.CheckedChanged
        ' The timer follows the box even during start-up, when Main_Load restores the saved
        ' setting; only logging and saving wait until MainStarting is False.
        TimerAutoProfile.Enabled = cbAutoProfile.Checked
        If MainStarting Then Return
        WriteToLog(If(cbAutoProfile.Checked, "Auto profile switching enabled", "Auto profile switching disabled"), Color.Black, "-1", "i", "")
        TimerSaveConfigStart()
    End Sub
#End Region

#Region "Profiles"

    ''' <summary>Refills cbProfiles and selects index, which makes that profile the active one.</summary>
    Private Sub FillProfiles(ByVal index As Integer)
        ' An index of -1 left by emptying the list is ignored by cbProfiles_SelectedIndexChanged;
        ' the selection set below applies the profile.
        cbProfiles.Items.Clear()
        If _Profiles IsNot Nothing Then
            For Each p As VoiceMacroProfile In _Profiles
                cbProfiles.Items.Add(p.ProfileName)
            Next
        End If
        ' The wanted index is clamped to the list: 5 with 3 profiles becomes 2, and a negative
        ' index becomes 0 when any profile exists.
        index = Math.Min(index, cbProfiles.Items.Count - 1)
        If index < 0 AndAlso cbProfiles.Items.Count > 0 Then index = 0
        If index >= 0 Then
            cbProfiles.SelectedIndex = index
        Else
            ' With no profiles there is no selection to raise the event, so the indexes are reset
            ' and the triggers are rebuilt here directly.
            CurrentProfileIndex = -1
            oldProfileIndex = -1
            ApplyActiveProfile()
        End If
    End Sub

    ''' <summary>
    ''' Applies the selected profile. AddMacro sets oldProfileIndex to the new index before it
    ''' selects a profile for a test; then the switch runs no auto macros and tells no plug-in.
    ''' </summary>
    Private Sub cbProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbProfiles.SelectedIndexChanged
        Dim i As Integer = cbProfiles.SelectedIndex
        If i < 0 OrElse _Profiles Is Nothing OrElse i >= _Profiles.Length Then Return
        ' Switching from profile 0 to profile 2 runs profile 0's deactivate macro (activatedBy 7),
        ' applies profile 2, runs its activate macro (activatedBy 4) and tells each plug-in.
        ' Reselecting profile 2 only applies it again.
        Dim realSwitch As Boolean = oldProfileIndex <> i
        If realSwitch AndAlso oldProfileIndex >= 0 AndAlso oldProfileIndex < _Profiles.Length Then
            RunAutoMacro(oldProfileIndex, _Profiles(oldProfileIndex).AutoDeactivateMacro, 7)
        End If
        CurrentProfileIndex = i
        ' Applied before the activate macro starts, so that macro runs with the new profile's
        ' grammar and hotkeys already in place.
        ApplyActiveProfile()
        WriteToLog("Profile: " & _Profiles(i).ProfileName, Color.Black, "-1", "i", "Profile: " & _Profiles(i).ProfileName)
        If realSwitch Then
            RunAutoMacro(i, _Profiles(i).AutoActivateMacro, 4)
            ' A plug-in that throws is logged under its own tag, and the remaining plug-ins are
            ' still told.
            For Each kvp As KeyValuePair(Of Plugin, vmAPI.vmInterface) In _Plugins
                Try
                    kvp.Value.ProfileSwitched(_Profiles(i).GUID, _Profiles(i).ProfileName)
                Catch ex As Exception
                    WriteToLog("Plugin " & kvp.Key.DisplayName & ": " & ex.Message, Color.Red, "FromPlugin:" & kvp.Key.ID, "!", "")
                End Try
            Next
        End If
        ' Stored last, so the next selection is compared against the profile just applied.
        oldProfileIndex = i
        If Not MainStarting Then TimerSaveConfigStart()
    End Sub

    ''' <summary>Rebuilds what depends on the active profiles: grammar, hotkeys, controllers, scheduler.</summary>
    Private Sub ApplyActiveProfile()
        ' The recognizer and hotkeys follow their switches. Controllers are restarted with
        ' ChangeController(0) then (1), but only while they are in use.
        RemoveRecognizer(False)
        If ListenOn Then StartRecognizer(True)
        If ShortCutsOn Then StartHotkeys() Else StopHotkeys()
        If _AppConfig.WasUsingController Then
            ChangeController(0)
            ChangeController(1)
        End If
        LastNextEvent = DateTime.MinValue
    End Sub

    Private Sub RunAutoMacro(ByVal pIndex As Integer, ByVal macroGUID As String, ByVal activatedBy As Short)
        ' A missing or empty GUID gives -1, so a profile without an auto macro runs nothing.
        Dim c As Integer = CommandIndexOf(pIndex, macroGUID)
        If c >= 0 Then StartMacro(pIndex, c, activatedBy)
    End Sub

    ''' <summary>Re-reads _Profiles after the editor saved: profile list, triggers and scheduler.</summary>
    Public Sub UpdateMe()
        ' Passing the current index keeps the same profile selected, or the nearest one if the
        ' list shrank. When the index is unchanged, no auto macros run.
        FillProfiles(CurrentProfileIndex)
    End Sub

    ''' <summary>The index of the profile with this GUID (or, failing that, this name); -1 if none.</summary>
    Public Function ProfileIndexOf(ByVal key As String) As Integer
        ' GUIDs are tried across all profiles before names, so a name equal to another profile's
        ' GUID never wins. Comparisons are exact and case-sensitive.
        If _Profiles Is Nothing OrElse String.IsNullOrEmpty(key) Then Return -1
        For i As Integer = 0 To _Profiles.Length - 1
            If _Profiles(i).GUID = key Then Return i
        Next
        For i As Integer = 0 To _Profiles.Length - 1
            If _Profiles(i).ProfileName = key Then Return i
        Next
        Return -1
    End Function

    Private Function CommandIndexOf(ByVal pIndex As Integer, ByVal commandGUID As String) As Integer
        ' Any bad input (no profiles, an index out of range, an empty GUID) gives -1 instead of
        ' throwing.
        If _Profiles Is Nothing OrElse pIndex < 0 OrElse pIndex >= _Profiles.Length OrElse String.IsNullOrEmpty(commandGUID) Then Return -1
        If _Profiles(pIndex).Commands Is Nothing Then Return -1
        For c As Integer = 0 To _Profiles(pIndex).Commands.Length - 1
            If _Profiles(pIndex).Commands(c).GUID = commandGUID Then Return c
        Next
        Return -1
    End Function

    ''' <summary>"" or "[Current profile]" as profileGUID mean the active profile.</summary>
    Public Function FindCommand(ByVal profileGUID As String, ByVal commandGUID As String, ByRef pIndex As Integer, ByRef cIndex As Integer) As Boolean
        ' pIndex comes back as -1 when the profile is not found; CommandIndexOf then gives -1 and
        ' the result is False.
        pIndex = If(String.IsNullOrEmpty(profileGUID) OrElse profileGUID = "[Current profile]", CurrentProfileIndex, ProfileIndexOf(profileGUID))
        cIndex = CommandIndexOf(pIndex, commandGUID)
        Return cIndex >= 0
    End Function

    ''' <summary>
    ''' The profiles whose macros are active: the current one, the global profile and the profiles
    ''' the current one links to (TargetProfiles).
    ''' </summary>
    Public Function ActiveProfileIndexes() As List(Of Integer)
        Dim l As New List(Of Integer)
        If _Profiles Is Nothing Then Return l
        ' The order of the list is the current profile first (even if marked Inactive), then the
        ' global profile, then linked profiles in array order; Contains keeps each index only
        ' once. For example, current 2, global 0 and a link to 3 give {2, 0, 3}.
        If CurrentProfileIndex >= 0 AndAlso CurrentProfileIndex < _Profiles.Length Then l.Add(CurrentProfileIndex)
        Dim g As Integer = ProfileIndexOf(_AppConfig.GlobalProfile)
        If g >= 0 AndAlso Not l.Contains(g) AndAlso Not _Profiles(g).Inactive Then l.Add(g)
        If CurrentProfileIndex >= 0 AndAlso CurrentProfileIndex < _Profiles.Length Then
            Dim targets As String = _Profiles(CurrentProfileIndex).TargetProfiles
            For i As Integer = 0 To _Profiles.Length - 1
                Dim name As String = _Profiles(i).ProfileName
                ' A profile is linked when Modules.CheckLinkedProfiles accepts its name against
                ' the current profile's TargetProfiles; inactive and unnamed profiles are skipped.
                If Not l.Contains(i) AndAlso Not _Profiles(i).Inactive AndAlso name IsNot Nothing AndAlso Modules.CheckLinkedProfiles(name, targets) Then l.Add(i)
            Next
        End If
        Return l
    End Function

    ''' <summary>
    ''' Switches to the first profile whose target window or executable matches the foreground
    ''' window; with no match, to the default profile if one is set.
    ''' </summary>
    Private Sub TimerAutoProfile_Tick(sender As Object, e As EventArgs) Handles TimerAutoProfile.Tick
        ' No switch happens while the editor is open, while one of this program's own windows is
        ' active, or when there are no profiles.
        If Not AllowProfileSwitch OrElse _Profiles Is Nothing OrElse Form.ActiveForm IsNot Nothing Then Return
        ' A locked current profile stays whatever the foreground window is.
        If CurrentProfileIndex >= 0 AndAlso CurrentProfileIndex < _Profiles.Length AndAlso _Profiles(CurrentProfileIndex).LockProfile Then Return
        Dim hwnd As IntPtr = Modules.GetActiveWindow()
        If hwnd = IntPtr.Zero Then Return
        ' Titles longer than the 512-character buffer are cut off before matching.
        Dim sb As New System.Text.StringBuilder(512)
        NativeMethods.GetWindowText(hwnd, sb, sb.Capacity)
        Dim title As String = sb.ToString
        Dim exe As String = Modules.GetProcessName(hwnd)
        Dim found As Integer = -1
        ' The first active profile in array order whose title or executable patterns match wins.
        For i As Integer = 0 To _Profiles.Length - 1
            If _Profiles(i).Inactive Then Continue For
            If MatchesTarget(title, _Profiles(i).TargetWindow) OrElse MatchesTarget(exe, _Profiles(i).TargetExecutable) Then
                found = i
                Exit For
            End If
        Next
        ' With no match the default profile is chosen; with no default either, the current profile
        ' stays.
        If found < 0 Then found = ProfileIndexOf(_AppConfig.DefaultProfile)
        ' Setting SelectedIndex runs cbProfiles_SelectedIndexChanged, which performs the real
        ' switch; an unchanged index does nothing.
        If found >= 0 AndAlso found <> cbProfiles.SelectedIndex Then cbProfiles.SelectedIndex = found
    End Sub

    ''' <summary>patterns is a ";" list of wildcard patterns; ";;" is a literal ";".</summary>
    Private Shared Function MatchesTarget(ByVal text As String, ByVal patterns As String) As Boolean
        If String.IsNullOrEmpty(text) OrElse String.IsNullOrEmpty(patterns) Then Return False
        ' For example, "Game;;Beta;*.exe" becomes the patterns "Game;Beta" and "*.exe". Both sides
        ' are lowercased, so case is ignored, and blank patterns are skipped.
        For Each p As String In patterns.Replace(";;", ChrW(0)).Split(";"c)
            p = p.Replace(ChrW(0), ";").Trim
            If p <> "" AndAlso Modules.CheckWildCard(text.ToLower, p.ToLower) Then Return True
        Next
        Return False
    End Function

    Public Shared Function GetActiveProfileGUID() As String
        Dim f As Main = MainForm
        If f Is Nothing OrElse _Profiles Is Nothing OrElse f.CurrentProfileIndex < 0 OrElse f.CurrentProfileIndex >= _Profiles.Length Then Return ""
        ' Concatenating "" turns a Nothing GUID into an empty string.
        Return _Profiles(f.CurrentProfileIndex).GUID & ""
    End Function

    Public Shared Function GetProfiles() As List(Of vmAPI.vmProfile)
        ' Only names, GUIDs and each macro's recognition text and GUID are copied into the API
        ' types; plug-ins never get the profile objects themselves.
        Dim l As New List(Of vmAPI.vmProfile)
        If _Profiles Is Nothing Then Return l
        For Each p As VoiceMacroProfile In _Profiles
            Dim cmds As New List(Of vmAPI.Commands)
            If p.Commands IsNot Nothing Then
                For Each c As Commands In p.Commands
                    cmds.Add(New vmAPI.Commands With {.RecocnitionText = c.RecocnitionText, .GUID = c.GUID})
                Next
            End If
            l.Add(New vmAPI.vmProfile With {.ProfileName = p.ProfileName, .GUID = p.GUID, .Commands = cmds})
        Next
        Return l
    End Function

    ''' <summary>"profileGUID/commandGUID" of the first active macro with this phrase (any case), or "".</summary>
    Public Shared Function CommandExists(ByVal CommandName As String) As String
        Dim f As Main = MainForm
        If f Is Nothing OrElse CommandName Is Nothing Then Return ""
        For Each p As Integer In f.ActiveProfileIndexes
            If _Profiles(p).Commands Is Nothing Then Continue For
            For Each c As Commands In _Profiles(p).Commands
                If c.Inactive OrElse String.IsNullOrEmpty(c.RecocnitionText) Then Continue For
                ' A recognition text can expand into several phrases through
                ' Modules.GetVariableCommands. The first phrase equal to CommandName, trimmed and
                ' ignoring case, decides; profiles are searched in ActiveProfileIndexes order.
                For Each phrase As String In Modules.GetVariableCommands(c.RecocnitionText)
                    If String.Equals(phrase.Trim, CommandName.Trim, StringComparison.OrdinalIgnoreCase) Then Return _Profiles(p).GUID & "/" & c.GUID
                Next
            Next
        Next
        Return ""
    End Function
#End Region

#Region "Running macros"

    ''' <summary>
    ''' Starts macro cIndex of profile pIndex on its own thread. activatedBy: 0 voice, 1 key/mouse,
    ''' 2 other macro, 3 test, 4 auto, 5 command line, 6 scheduler, 7 AutoEx, 8 plug-in,
    ''' 9 controller, 10 remote. False when it was not started.
    ''' </summary>
    Public Function StartMacro(ByVal pIndex As Integer, ByVal cIndex As Integer, ByVal activatedBy As Short, Optional ByVal recCommand As String = "", Optional ByVal prefix As String = "", Optional ByVal suffix As String = "", Optional ByVal waitingThread As String = "") As Boolean
        ' An out-of-range profile or macro index returns False without logging.
        If _Profiles Is Nothing OrElse pIndex < 0 OrElse pIndex >= _Profiles.Length OrElse _Profiles(pIndex).Commands Is Nothing OrElse cIndex < 0 OrElse cIndex >= _Profiles(pIndex).Commands.Length Then Return False
        Dim cmd As Commands = _Profiles(pIndex).Commands(cIndex)
        ' The repeat count applies only when Repeat is set: RepeatCount 3 with Repeat off still
        ' runs once.
        Return RunCommand(pIndex, cmd, cIndex, activatedBy, recCommand, prefix, suffix, waitingThread, 0, False, If(cmd.Repeat, cmd.RepeatCount, 1))
    End Function

    ''' <summary>Runs the macro being edited once, from StartFrom, under the current profile.</summary>
    Public Sub MacroTest(ByVal Command As Commands, ByVal StartFrom As Integer, ByVal Repbck As Boolean)
        ' activatedBy 3 skips the Inactive, ExecuteOn and one-thread checks. A macro that is not
        ' in the current profile gets cIndex -1.
        RunCommand(CurrentProfileIndex, Command, CommandIndexOf(CurrentProfileIndex, Command.GUID), 3, "", "", "", "", StartFrom, Repbck, 1)
    End Sub

    ''' <summary>Used by plug-ins (through APIClass): runs a macro given by its GUIDs.</summary>
    Public Shared Function ExecuteMacro(ByRef ProfileGUID As String, ByRef CommandGUID As String) As Boolean
        Dim f As Main = MainForm
        Dim p, c As Integer
        ' Both GUIDs go through FindCommand, so "" or "[Current profile]" mean the active profile;
        ' activatedBy 8 marks the run as started by a plug-in.
        If f Is Nothing OrElse Not f.FindCommand(ProfileGUID, CommandGUID, p, c) Then Return False
        Return f.StartMacro(p, c, 8)
    End Function

    ''' <summary>
    ''' The macro thread is named "profileGUID/macroGUID": a RunOtherMacro caller passes that name
    ''' as WaitingThread, and THREADFINISHED wakes the thread of that name.
    ''' </summary>
    Private Function RunCommand(ByVal pIndex As Integer, ByVal cmd As Commands, ByVal cIndex As Integer, ByVal activatedBy As Short,
                                ByVal recCommand As String, ByVal prefix As String, ByVal suffix As String, ByVal waitingThread As String,
                                ByVal startFrom As Integer, ByVal repbck As Boolean, ByVal repeat As Long) As Boolean
        ' A macro with no actions is neither started nor logged.
        If cmd.MacroActions Is Nothing OrElse cmd.MacroActions.Length = 0 Then Return False
        Dim name As String = Modules.GetFirstString(cmd.RecocnitionText)
        Dim guidp As String = "", pname As String = "", target As String = "", exe As String = ""
        If _Profiles IsNot Nothing AndAlso pIndex >= 0 AndAlso pIndex < _Profiles.Length Then
            guidp = _Profiles(pIndex).GUID & ""
            pname = _Profiles(pIndex).ProfileName
            target = _Profiles(pIndex).TargetWindow
            exe = _Profiles(pIndex).TargetExecutable
        End If
        ' key is both the thread name and the key of the toggle and rotate state; with no valid
        ' profile it starts with "/".
        Dim key As String = guidp & "/" & cmd.GUID
        ' Test runs (3) bypass these checks, so a test works with execution off or while the same
        ' macro is already running.
        If activatedBy <> 3 Then
            If cmd.Inactive Then Return False
            If Not ExecuteOn Then
                WriteToLog("Not executed (execution is off): " & name, Color.Orange, key, "i", "")
                Return False
            End If
            If cmd.OnlyOneThread AndAlso IsMacroRunning(key) Then
                WriteToLog("Already running: " & name, Color.Orange, key, "i", "")
                Return False
            End If
        End If
        ' A run flips the toggle; the ON block runs when the new state is on. ExecuteMacro gets
        ' the previous state ({ToggleState} = 1 for on).
        Dim wasOn As Boolean = False
        ToggleStates.TryGetValue(key, wasOn)
        ToggleStates(key) = Not wasOn
        Dim actions As MacroAction() = CType(cmd.MacroActions.Clone, MacroAction())
        Dim rotates As Integer = 0
        For i As Integer = 0 To actions.Length - 1
            If actions(i).MacroType = MacroType.ToggleOnOff Then actions(i).Toggle.Toggle = Not wasOn
            If actions(i).MacroType = MacroType.Rotate Then rotates += 1
        Next
        Dim rotate As Integer = 0
        ' With three Rotate actions: no stored state gives 1 and stores 2, and the next runs get 2
        ' and then 3. The fourth run finds 4, which is above 3, so it gets 1 again. A SetState
        ' index outside 1 to 3 also restarts at 1.
        If rotates > 0 Then
            If Not RotateStates.TryGetValue(key, rotate) OrElse rotate < 1 OrElse rotate > rotates Then rotate = 1
            RotateStates(key) = rotate + 1
        End If
        Dim em As New ExecuteMacro(Me, actions, repeat, repbck, cmd.OnlyIfTargetWinActive, cmd.ActivateTargetWin, target, exe, cIndex,
                                   pname, name, guidp, cmd.GUID, rotate, wasOn, currentEngineCulti, serverRecognizer, activatedBy,
                                   startFrom, recCommand, prefix, suffix, waitingThread)
        ' The name ties this thread to IsMacroRunning, AbortMacros and WakeWaitingThread. As a
        ' background thread it does not keep the process alive, and the apartment state is set
        ' before Start, as it must be.
        Dim th As New Threading.Thread(AddressOf em.Run) With {.IsBackground = True, .Name = key}
        th.SetApartmentState(Threading.ApartmentState.STA)
        ' Finished threads are pruned on each start, so ended macros do not pile up in the list.
        Modules.ExecuteTaskThread.RemoveAll(AddressOf ThreadEnded)
        Modules.ExecuteTaskThread.Add(th)
        th.Start()
        ' activatedBy is clamped before indexing ActivatedByText; for example, 12 shows as
        ' "Remote".
        WriteToLog("Executing: " & name & " (" & ActivatedByText(Math.Max(0, Math.Min(10, activatedBy))) & ")", Color.Black, key, "i", name)
        Return True
    End Function

    Private Function IsMacroRunning(ByVal key As String) As Boolean
        ' Works on a snapshot, so the list can change while it is read; a dead thread with the
        ' same name does not count.
        For Each th As Threading.Thread In Modules.ExecuteTaskThread.ToArray
            If th.IsAlive AndAlso th.Name = key Then Return True
        Next
        Return False
    End Function

    Private Shared Function ThreadEnded(ByVal th As Threading.Thread) As Boolean
        Return Not th.IsAlive
    End Function

    ''' <summary>Aborts the living macro threads named key (all if Nothing), or starting with it.</summary>
    Private Sub AbortMacros(ByVal key As String, ByVal asPrefix As Boolean)
        If Modules.ExecuteTaskThread Is Nothing Then Return
        For Each th As Threading.Thread In Modules.ExecuteTaskThread.ToArray
            Dim match As Boolean = key Is Nothing OrElse th.Name = key
            ' With asPrefix the key must start the name, so "GUIDP/" matches every macro of that
            ' profile; a key of Nothing with asPrefix False matches every thread.
            If asPrefix Then match = th.Name IsNot Nothing AndAlso th.Name.StartsWith(key)
            If th.IsAlive AndAlso match Then
                Try
                    ' Exceptions from Abort are swallowed, so one thread cannot keep the others
                    ' from being aborted.
                    th.Abort()
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Wakes the synchronous caller(s) of this name. It may still be inside its Invoke into this
    ''' form, where an interrupt would end its run, so the interrupt comes a little later.
    ''' </summary>
    Private Sub WakeWaitingThread(ByVal name As String)
        Dim targets As New List(Of Threading.Thread)
        ' Several threads can share a name when the same macro runs more than once; all of them
        ' are interrupted.
        For Each th As Threading.Thread In Modules.ExecuteTaskThread.ToArray
            If th.IsAlive AndAlso th.Name = name Then targets.Add(th)
        Next
        If targets.Count = 0 Then Return
        Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf InterruptLater), targets)
    End Sub

    Private Shared Sub InterruptLater(ByVal targets As Object)
        ' The 100 ms wait runs on a pool thread, so the UI thread returns at once and the waiting
        ' macro can leave its Invoke first.
        Threading.Thread.Sleep(100)
        For Each th As Threading.Thread In CType(targets, List(Of Threading.Thread))
            Try
                ' Interrupt raises ThreadInterruptedException in a thread that is sleeping or
                ' waiting, or at its next wait; errors here are ignored.
                th.Interrupt()
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Used for log texts; a macro that cannot be found shows as "Macro".
    ''' </summary>
    Private Function MacroName(ByVal GUIDP As String, ByVal GUID As String) As String
        Dim p, c As Integer
        If FindCommand(GUIDP, GUID, p, c) Then Return Modules.GetFirstString(_Profiles(p).Commands(c).RecocnitionText)
        Return "Macro"
    End Function

    ''' <summary>
    ''' What a macro thread hands to the UI thread (through Invoke; the thread waits). With a
    ''' Message: "REPBCK" (CommandIndex = step), "THREADFINISHED" (GUID = the waiting thread) or a
    ''' text to log. Otherwise an action that only Main can carry out.
    ''' </summary>
    Public Sub ReceiveExecuterEvent(ByVal MacroAction As MacroAction, ByVal CommandIndex As Integer, ByVal Message As String, ByVal GUIDP As String, ByVal GUID As String)
        Dim key As String = GUIDP & "/" & GUID
        If Not String.IsNullOrEmpty(Message) Then
            If Message = "REPBCK" Then
                ' The step is highlighted only when the editor is open on this very macro and the
                ' index is a row of its grid.
                If Application.OpenForms("AddMacro") IsNot Nothing AndAlso AddMacro.CurrentCommand.GUID = GUID AndAlso CommandIndex >= 0 AndAlso CommandIndex < AddMacro.dgSubComds.Rows.Count Then
                    AddMacro.dgSubComds.ClearSelection()
                    AddMacro.dgSubComds.Rows(CommandIndex).Selected = True
                End If
            ElseIf Message = "THREADFINISHED" Then
                ' For THREADFINISHED the GUID argument carries the waiting thread's name, not a
                ' macro GUID.
                WakeWaitingThread(GUID)
            Else
                ' A message starting with "Error" is logged in red; anything else in orange-red.
                WriteToLog(MacroName(GUIDP, GUID) & ": " & Message, If(Message.StartsWith("Error"), Color.Red, Color.OrangeRed), key, "!", Message)
            End If
            Return
        End If

        Select Case MacroAction.MacroType
            Case MacroType.StartStopListen
                SetListenOn(NewState(ListenOn, MacroAction.StartStopListen))
            Case MacroType.StartStopExecute
                SetExecuteOn(NewState(ExecuteOn, MacroAction.StartStopExecute))
            Case MacroType.StartStopAutoProfile
                cbAutoProfile.Checked = NewState(cbAutoProfile.Checked, MacroAction.StartStopAutoProfile)
            Case MacroType.StartStopShortCuts
                SetShortCutsOn(NewState(ShortCutsOn, MacroAction.StartStopShortCuts))
            Case MacroType.MinRestToggleVM
                ' 0 minimize (to the tray), 1 restore, 2 toggle.
                Dim shown As Boolean = Me.Visible AndAlso Me.WindowState <> FormWindowState.Minimized
                ' MinRestToggleVM 2 with the window shown minimizes to the tray, and 2 while
                ' hidden restores. 1, like any value other than 0 or 2, restores.
                If MacroAction.MinRestToggleVM = 0 OrElse (MacroAction.MinRestToggleVM = 2 AndAlso shown) Then MinimizeToTray() Else RestoreWindow()
            Case MacroType.AbortAll
                AbortMacros(Nothing, False)
                StopSounds(Nothing, Nothing)
                WriteToLog("All macros aborted", Color.OrangeRed, key, "i", "All macros aborted")
            Case MacroType.StartStopScheduler
                SetSchedulerOn(NewState(SchedulerOn, MacroAction.StartStopScheduler))
            Case MacroType.StartStopIgnoreCommands
                SetIgnoreCommandsOn(NewState(IgnoreCommandsOn, MacroAction.StartStopIgnoreCommands))
            Case MacroType.StartStopControllers
                SetControllersOn(MacroAction.StartStopControllers)
            Case MacroType.ChangeRecognitionEngine
                ' The engine is switched only when found; the recognizer is then rebuilt if
                ' listening is on, and the new choice is saved.
                If SelectEngine(MacroAction.ChangeEngine) Then
                    RemoveRecognizer(False)
                    If ListenOn Then StartRecognizer(True)
                    TimerSaveConfigStart()
                Else
                    WriteToLog("Recognition engine not found: " & MacroAction.ChangeEngine, Color.Red, key, "!", "")
                End If
            Case MacroType.SwitchToProfile
                Dim i As Integer = ProfileIndexOf(MacroAction.SwitchToProfile.ProfileGUID)
                ' Selecting the index goes through the usual switch, including the auto macros.
                If i >= 0 Then cbProfiles.SelectedIndex = i Else WriteToLog("Profile to switch to not found", Color.Red, key, "!", "")
            Case MacroType.AbortThis
                StopSounds(GUIDP, GUID)
                AbortMacros(key, False)
            Case MacroType.RunOtherMacro
                Dim r As RunOtherMacroAction = MacroAction.RunOtherMacro
                Dim p, c As Integer
                Dim started As Boolean = False
                ' Here "[Current profile]" means the calling macro's profile (GUIDP), not the
                ' active profile that FindCommand would use.
                If Not FindCommand(If(r.ProfileGUID = "[Current profile]", GUIDP, r.ProfileGUID), r.MacroGUID, p, c) Then
                    WriteToLog(MacroName(GUIDP, GUID) & ": macro to run not found", Color.Red, key, "!", "")
                ElseIf r.RunOnlyOneThread AndAlso IsMacroRunning(_Profiles(p).GUID & "/" & r.MacroGUID) Then
                    WriteToLog("Already running: " & Modules.GetFirstString(_Profiles(p).Commands(c).RecocnitionText), Color.Orange, key, "i", "")
                Else
                    ' For a synchronous run the caller's key becomes the new macro's
                    ' waitingThread, so the new macro's THREADFINISHED wakes the caller.
                    started = StartMacro(p, c, 2, "", "", "", If(r.Sync, key, ""))
                End If
                ' A synchronous caller sleeps until woken; it must be woken when nothing runs.
                If r.Sync AndAlso Not started Then WakeWaitingThread(key)
            Case MacroType.StopSound
                StopSounds(Nothing, Nothing)
            Case MacroType.ChangeTargetWindow
                Dim i As Integer = ProfileIndexOf(GUIDP)
                ' Only the in-memory profile changes; TimerSaveData writes it later, and the
                ' running grammar and hotkeys are left as they are.
                If i >= 0 Then _Profiles(i).TargetWindow = MacroAction.ChangeTargetWindow.TargetWindow
                TimerSaveData.Enabled = True
                WriteToLog("Target window: " & MacroAction.ChangeTargetWindow.TargetWindow, Color.Black, key, "i", "")
            Case MacroType.AbortProfile
                StopSounds(GUIDP, Nothing)
                ' The "/" in the prefix keeps one profile's GUID from matching another GUID that
                ' merely starts with it.
                AbortMacros(GUIDP & "/", True)
            Case MacroType.WriteToLog
                With MacroAction.WriteToLog
                    ' And 255 keeps each channel in range, so FromArgb gets valid values: 300
                    ' becomes 44 and -1 becomes 255.
                    WriteToLog(.Text, Color.FromArgb(255, .ColorR And 255, .ColorG And 255, .ColorB And 255), key, "i", .Label)
                End With
            Case MacroType.ShowOSD
                Dim o As OSD = Nothing
                ' The window for a name is reused across calls, and one closed in the meantime is
                ' replaced. Appending "" makes a Nothing name the same key as "".
                If Not OSDs.TryGetValue(MacroAction.ShowOSD.OSDName & "", o) OrElse o.IsDisposed Then
                    o = New OSD
                    OSDs(MacroAction.ShowOSD.OSDName & "") = o
                End If
                o.ShowOSD(MacroAction.ShowOSD)
            Case MacroType.HideOSD
                Dim o As OSD = Nothing
                ' Removed from the map before closing, so a later ShowOSD creates a fresh window.
                If OSDs.TryGetValue(MacroAction.HideOSD & "", o) Then
                    OSDs.Remove(MacroAction.HideOSD & "")
                    If Not o.IsDisposed Then o.Close()
                End If
            Case MacroType.ResetAllToggleRotate
                ToggleStates.Clear()
                RotateStates.Clear()
            Case MacroType.SetState
                With MacroAction.SetState
                    ' As with RunOtherMacro, "[Current profile]" means the caller's profile.
                    ' ToggleSet applies NewState (0 off, 1 on, 2 toggle). RotateSet stores the
                    ' next rotate index, which RunCommand resets to 1 if it is out of range.
                    Dim target As String = If(.ProfileGUID = "[Current profile]", GUIDP, .ProfileGUID) & "/" & .MacroGUID
                    Dim current As Boolean = False
                    ToggleStates.TryGetValue(target, current)
                    If .ToggleSet Then ToggleStates(target) = NewState(current, .ToggleOnOff)
                    If .RotateSet Then RotateStates(target) = .RotateSetIndex
                End With
            Case MacroType.SendToPlugin
                SendToPlugin(MacroAction.SendToPlugin, key)
            Case Else
                ' Any other action type is only logged, with its display name.
                WriteToLog(MacroName(GUIDP, GUID) & ": action " & GetActionFromID(MacroAction.MacroType) & " is not handled here", Color.OrangeRed, key, "!", "")
        End Select
    End Sub

    ''' <summary>Synchronous: called here, the macro waits in its Invoke. Otherwise on a new thread.</summary>
    Private Sub SendToPlugin(ByVal a As SendToPluginAction, ByVal key As String)
        For Each kvp As KeyValuePair(Of Plugin, vmAPI.vmInterface) In _Plugins
            ' The first plug-in with the ID gets the call; when none matches, the action's stored
            ' plug-in name is logged.
            If kvp.Key.ID <> a.PluginID Then Continue For
            Dim plugin As vmAPI.vmInterface = kvp.Value
            If a.Synch Then
                ' Runs on the UI thread while the macro waits in its Invoke, so the macro resumes
                ' only after ReceiveParams returns.
                plugin.ReceiveParams(a.Param1, a.Param2, a.Param3, True)
            Else
                ' Asynchronous: the plug-in runs on its own background thread and the macro
                ' carries on at once.
                Dim th As New Threading.Thread(AddressOf ReceiveParamsAsync) With {.IsBackground = True}
                th.Start(New Object() {plugin, a})
            End If
            Return
        Next
        WriteToLog("Plugin not found: " & a.PluginName, Color.Red, key, "!", "")
    End Sub

    ''' <summary>SendToPlugin's thread: state holds the plug-in and the action.</summary>
    Private Shared Sub ReceiveParamsAsync(ByVal state As Object)
        ' The plug-in and the action travel in a two-element array because a parameterized thread
        ' start takes a single object.
        Dim args As Object() = CType(state, Object())
        Dim a As SendToPluginAction = CType(args(1), SendToPluginAction)
        CType(args(0), vmAPI.vmInterface).ReceiveParams(a.Param1, a.Param2, a.Param3, False)
    End Sub

    Public Sub ReceiveExceptionEvent(ByRef ex As Exception)
        WriteToLog("Macro error: " & ex.Message, Color.Red, "-1", "!", "Macro error")
    End Sub

    ''' <summary>Finds an installed recognizer by description ("" = the first) and takes its culture and library.</summary>
    Private Function SelectEngine(ByVal description As String) As Boolean
        ' System.Speech recognizers are searched before Microsoft.Speech ones, so with "" the
        ' first desktop recognizer wins whenever one is installed. The chosen description is
        ' written back into the configuration.
        For Each r As Object In System.Speech.Recognition.SpeechRecognitionEngine.InstalledRecognizers
            If description = "" OrElse r.Description = description Then
                currentEngineCulti = r.Culture.IetfLanguageTag
                serverRecognizer = False
                _AppConfig.RecognizerEngine = r.Description
                Return True
            End If
        Next
        If NoServerSpeechEngine Then Return False
        For Each r As Object In Server.SpeechRecognitionEngine.InstalledRecognizers
            If description = "" OrElse r.Description = description Then
                currentEngineCulti = r.Culture.IetfLanguageTag
                serverRecognizer = True
                _AppConfig.RecognizerEngine = r.Description
                Return True
            End If
        Next
        Return False
    End Function
#End Region

#Region "Sound"

    ''' <summary>Plays a macro's sound file under instanceID (already resolved and checked by the macro).</summary>
    Public Function MainPlaySoundNaudio(ByVal MacroAction As MacroAction, ByVal instanceID As String, ByRef GUIDP As String, ByRef GUID As String) As String
        Dim reader As AudioFileReader = Nothing
        Try
            With MacroAction.PlaySound
                reader = New AudioFileReader(Modules.ResolveFilePath(.AudioFile))
                ' Volume is text parsed with Val, clamped to 0..100 and scaled: "80" gives 0.8,
                ' "150" gives 1.0, and text that does not parse gives 0.
                reader.Volume = CSng(Math.Max(0, Math.Min(100, Val(.Volume))) / 100)
                Dim source As IWaveProvider = reader
                ' Both bounds are needed to trim. PlayStart "1000" and PlayEnd "3000" seek to 1 s
                ' and take 2000 ms. An end past the file is cut to the file's length, and an end
                ' before the start leaves nothing to play.
                If .PlayStart <> "" AndAlso .PlayEnd <> "" Then
                    Dim startMs As Double = Val(.PlayStart)
                    Dim endMs As Double = Math.Min(Val(.PlayEnd), reader.TotalTime.TotalMilliseconds)
                    reader.CurrentTime = TimeSpan.FromMilliseconds(startMs)
                    source = reader.Take(TimeSpan.FromMilliseconds(Math.Max(0, endMs - startMs))).ToWaveProvider
                End If
                ' The reader is passed as the disposable source, so StopSound releases the file
                ' when playback ends.
                StartSound(instanceID, source, reader, .SoundDevice, GUIDP, GUID)
            End With
        Catch ex As Exception
            ' On failure the reader is released and the error logged. The ID is still returned,
            ' and since no entry was stored, CheckNaudioPlayDone reports it finished at once.
            If reader IsNot Nothing Then reader.Dispose()
            WriteToLog(MacroName(GUIDP, GUID) & ": error playing sound: " & ex.Message, Color.Red, GUIDP & "/" & GUID, "!", "")
        End Try
        Return instanceID
    End Function

    ''' <summary>Speaks into memory (44.1 kHz, 16 bit, mono) and plays it on the action's device.</summary>
    Public Function MainPlaySoundNaudioTTS(ByVal SpeakAction As SpeakTextAction, ByVal instanceID As String, ByRef GUIDP As String, ByRef GUID As String) As String
        Try
            Dim ms As New MemoryStream
            ' Speak runs to completion into the memory stream, so the whole text is rendered
            ' before playback starts.
            Using synth As New System.Speech.Synthesis.SpeechSynthesizer
                ' Rate and Volume are passed as given; System.Speech rejects values outside
                ' -10..10 and 0..100 with an exception, which is logged below.
                synth.Rate = SpeakAction.Speed
                synth.Volume = SpeakAction.Volume
                synth.SetOutputToAudioStream(ms, New System.Speech.AudioFormat.SpeechAudioFormatInfo(44100, System.Speech.AudioFormat.AudioBitsPerSample.Sixteen, System.Speech.AudioFormat.AudioChannel.Mono))
                If SpeakAction.Voice <> "" AndAlso SpeakAction.Voice <> "Default" Then synth.SelectVoice(SpeakAction.Voice)
                Dim text As String = SpeakAction.Text & ""
                ' Text beginning with an XML or speak declaration is spoken as SSML; anything else
                ' as plain text.
                If text.StartsWith("<?xml version=") Or text.StartsWith("<speak version=") Then synth.SpeakSsml(text) Else synth.Speak(text)
            End Using
            ms.Position = 0
            ' The raw stream must be read in the same 44.1 kHz, 16-bit mono format that the
            ' synthesizer wrote.
            Dim raw As New RawSourceWaveStream(ms, New WaveFormat(44100, 16, 1))
            StartSound(instanceID, raw, raw, SpeakAction.SoundDevice, GUIDP, GUID)
        Catch ex As Exception
            WriteToLog(MacroName(GUIDP, GUID) & ": error speaking text: " & ex.Message, Color.Red, GUIDP & "/" & GUID, "!", "")
        End Try
        Return instanceID
    End Function

    ''' <summary>device: "" or "0" = the default device, n = WaveOut device n - 1.</summary>
    Private Sub StartSound(ByVal id As String, ByVal provider As IWaveProvider, ByVal source As IDisposable, ByVal device As String, ByVal GUIDP As String, ByVal GUID As String)
        Dim player As New WaveOut
        Try
            ' Text that is not numeric also gives -1, the default device.
            player.DeviceNumber = If(IsNumeric(device) AndAlso Val(device) >= 1, CInt(Val(device)) - 1, -1)
            player.Init(provider)
            ' The entry is stored before Play, so a stop event from this player finds it.
            Sounds(id) = New SoundInstance With {.Player = player, .Source = source, .GUIDP = GUIDP, .GUID = GUID}
            AddHandler player.PlaybackStopped, AddressOf Sound_PlaybackStopped
            player.Play()
        Catch ex As Exception
            ' On failure nothing is left behind: the entry, player and source are released, and
            ' the exception goes back to the caller, which logs it.
            Sounds.Remove(id)
            player.Dispose()
            source.Dispose()
            Throw
        End Try
    End Sub

    Private Sub Sound_PlaybackStopped(sender As Object, e As StoppedEventArgs)
        ' Nothing is posted while the form is closing or after it is disposed.
        If AppIsClosing OrElse Me.IsDisposed Then Return
        ' The clean-up is posted to the UI thread.
        BeginInvoke(New EventHandler(Of StoppedEventArgs)(AddressOf StopStoppedSound), sender, e)
    End Sub

    Private Sub StopStoppedSound(sender As Object, e As StoppedEventArgs)
        For Each kv As KeyValuePair(Of String, SoundInstance) In Sounds.ToArray
            ' The player is matched by identity; if StopSound has already removed it, nothing
            ' happens.
            If kv.Value.Player Is sender Then StopSound(kv.Key)
        Next
    End Sub

    Private Sub StopSound(ByVal id As String)
        Dim s As SoundInstance = Nothing
        If Not Sounds.TryGetValue(id, s) Then Return
        ' The entry is removed and the handler detached before Stop, so stopping does not post a
        ' second clean-up for this player.
        Sounds.Remove(id)
        ' Errors while stopping or disposing are ignored; the entry is already gone.
        Try
            RemoveHandler s.Player.PlaybackStopped, AddressOf Sound_PlaybackStopped
            s.Player.Stop()
            s.Player.Dispose()
            s.Source.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Stops the sounds of a profile (GUIDP) or a macro (GUIDP and GUID); Nothing matches all.</summary>
    Private Sub StopSounds(ByVal GUIDP As String, ByVal GUID As String)
        For Each kv As KeyValuePair(Of String, SoundInstance) In Sounds.ToArray
            ' Nothing works as a wildcard: (GUIDP, Nothing) stops all of a profile's sounds, and
            ' (Nothing, Nothing) stops every sound.
            If (GUIDP Is Nothing OrElse kv.Value.GUIDP = GUIDP) AndAlso (GUID Is Nothing OrElse kv.Value.GUID = GUID) Then StopSound(kv.Key)
        Next
    End Sub

    ''' <summary>True when the sound has ended or is unknown; a synchronous macro polls this.</summary>
    Public Function CheckNaudioPlayDone(ByRef InstanceID As String) As Boolean
        Dim s As SoundInstance = Nothing
        If Not Sounds.TryGetValue(InstanceID, s) Then Return True
        ' A finished sound is disposed on the first poll that sees it stopped.
        If s.Player.PlaybackState <> PlaybackState.Stopped Then Return False
        StopSound(InstanceID)
        Return True
    End Function

    Public Sub AbortSoundFromAbortedMacro(ByRef InstanceID As String)
        StopSound(InstanceID)
    End Sub
#End Region

#Region "Variables"

    ''' <summary>
    ''' Main's variables: "_g" global, "_p" per profile (GUIDP, "" = the active profile), "_s" saved
    ''' across starts; any other name is a global of Main (such as IgnoreExceptions, DisabledGroups).
    ''' MicLevel, LastRecognized and VMWindowState are read-only. "" = not set; an empty value is
    ''' stored as two quote characters.
    ''' </summary>
    Public Shared Function GetVariable(ByVal VariableName As String, ByVal GUIDP As String) As String
        If String.IsNullOrEmpty(VariableName) Then Return ""
        ' The three read-only names are matched without case and never reach the stores.
        Select Case VariableName.ToLower
            Case "miclevel" : Return MicLevel.ToString
            Case "lastrecognized" : Return LastRecognized
            Case "vmwindowstate" : Return WindowStateText
        End Select
        Dim value As String = Nothing
        SyncLock VarLock
            ' Reading a "_p" name creates that profile's empty store if it has none yet.
            Dim store As Dictionary(Of String, String) = VariableStore(VariableName, GUIDP)
            If store IsNot Nothing AndAlso store.TryGetValue(VariableName, value) Then Return value
        End SyncLock
        Return ""
    End Function

    ''' <summary>A value of Nothing or "" deletes the variable; ChrW(0) (an empty value from a plug-in) stores the empty value.</summary>
    Public Shared Sub SetVariables(ByVal name As String, ByVal value As String, ByVal GUIDP As String)
        If String.IsNullOrEmpty(name) Then Return
        If value = ChrW(0) Then value = """"""
        SyncLock VarLock
            ' SetVariables("score_p", "", g) deletes score_p from profile g's store, while
            ' SetVariables("score_p", ChrW(0), g) stores the two quote characters.
            If String.IsNullOrEmpty(value) Then VariableStore(name, GUIDP).Remove(name) Else VariableStore(name, GUIDP)(name) = value
        End SyncLock
        ' Changing a saved variable schedules a configuration save, which also writes
        ' SavedVariables.xml. The call is posted to the UI thread, which owns the timer, and is
        ' skipped before the window has a handle and while closing.
        If name.EndsWith("_s", StringComparison.OrdinalIgnoreCase) Then
            Dim f As Main = MainForm
            If f IsNot Nothing AndAlso f.IsHandleCreated AndAlso Not f.AppIsClosing Then f.BeginInvoke(New MethodInvoker(AddressOf f.TimerSaveConfigStart))
        End If
    End Sub

    ''' <summary>Call inside SyncLock VarLock.</summary>
    Private Shared Function VariableStore(ByVal name As String, ByVal GUIDP As String) As Dictionary(Of String, String)
        ' The suffix picks the store, without case: "count_s" goes to SavedVars, "count_P" to the
        ' given or active profile's store, and "count_g" or "count" to GlobalVars.
        If name.EndsWith("_s", StringComparison.OrdinalIgnoreCase) Then Return SavedVars
        If Not name.EndsWith("_p", StringComparison.OrdinalIgnoreCase) Then Return GlobalVars
        ' With no GUID the active profile is used, found through MainForm.
        If String.IsNullOrEmpty(GUIDP) Then GUIDP = GetActiveProfileGUID()
        Dim store As Dictionary(Of String, String) = Nothing
        If Not ProfileVars.TryGetValue(GUIDP, store) Then
            store = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            ProfileVars(GUIDP) = store
        End If
        Return store
    End Function
#End Region

#Region "Log"

    ''' <summary>Adds a log row from any thread. tag: "-1", "FromPlugin:ID" or "profileGUID/macroGUID".</summary>
    Public Shared Sub WriteToLog(ByVal text As String, ByVal color As Color, ByVal tag As String, ByVal sign As String, ByVal statusText As String)
        AddLogEntry(text, color, tag, sign, statusText)
    End Sub

    Public Shared Sub AddLogEntry(ByVal text As String, ByVal color As Color, ByVal tag As String, ByVal sign As String, ByVal statusText As String)
        Dim f As Main = MainForm
        ' Messages that arrive before the window has a handle, or after it is gone, are dropped.
        If f Is Nothing OrElse f.IsDisposed OrElse Not f.IsHandleCreated Then Return
        If f.InvokeRequired Then
            ' From another thread the call reposts itself with BeginInvoke and returns at once, so
            ' the caller never waits for the UI thread; during closing it is dropped.
            If Not f.AppIsClosing Then f.BeginInvoke(New APIClass.WriteToLogEvent(AddressOf AddLogEntry), text, color, tag, sign, statusText)
            Return
        End If
        ' Plain black text would not show on the dark background, so it takes the dark foreground
        ' color instead.
        If _AppConfig.DarkMode AndAlso color.ToArgb = Color.Black.ToArgb Then color = dmForeColor
        ' The newest row goes on top.
        f.LogView.Rows.Insert(0, text, sign, DateTime.Now.ToLongTimeString)
        f.LogView.Rows(0).Tag = tag
        f.LogView.Rows(0).DefaultCellStyle.ForeColor = color
        ' The log keeps the 1000 newest rows, removing the oldest from the bottom.
        While f.LogView.Rows.Count > 1000
            f.LogView.Rows.RemoveAt(f.LogView.Rows.Count - 1)
        End While
        If Not String.IsNullOrEmpty(statusText) Then
            f.lblStatus.Text = statusText
            Dim tip As String = "VoiceMacro - " & statusText
            ' NotifyIcon text must stay under 64 characters, so the tooltip is cut to 63.
            f.NotifyIcon1.Text = tip.Substring(0, Math.Min(63, tip.Length))
        End If
    End Sub

    ''' <summary>Display name of an action code (inactive codes are +1000).</summary>
    Public Function GetActionFromID(ByVal ID As Integer) As String
        ' Inactive codes: 1053 becomes 53, PlaySound; 1000 itself is not reduced and reads as
        ' Unknown.
        If ID > 1000 Then ID -= 1000
        Select Case ID
            Case 1 : Return "Keyboard"
            Case 2 : Return "Mouse"
            Case 3 : Return "Pause"
            Case 4 : Return "WindowToFront"
            Case 5 : Return "Listen"
            Case 6 : Return "Execute"
            Case 7 : Return "AutoProfile"
            Case 8 : Return "ShortCuts"
            Case 9 : Return "VMWindow"
            Case 10 : Return "Abort (all macros)"
            Case 11 : Return "CloseWindow"
            Case 12 : Return "WaitWindow"
            Case 13 : Return "Scheduler"
            Case 14 : Return "IgnoreCommands"
            Case 15 : Return "KillProcess"
            Case 18 : Return "Controllers"
            Case 19 : Return "ChangeEngine"
            Case 20 : Return "SwitchProfile"
            Case 21 : Return "Abort (this macro)"
            Case 22 : Return "RunOtherMacro"
            Case 23 : Return "StopSound"
            Case 25 : Return "ChgTargetWin"
            Case 26 : Return "SetWinTitle"
            Case 27 : Return "Window (resize/move)"
            Case 28 : Return "Window (style)"
            Case 30 : Return "BlockInput"
            Case 31 : Return "Abort (all profile's macros)"
            Case 40 : Return "SpeechToText"
            Case 45 : Return "WriteToLog"
            Case 50 : Return "FileOpen"
            Case 53 : Return "PlaySound"
            Case 54 : Return "SpeakText"
            Case 55 : Return "InsertText"
            Case 56 : Return "Clipboard"
            Case 57 : Return "ShowDialog"
            Case 58 : Return "ShowOSD"
            Case 59 : Return "HideOSD"
            Case 60 : Return "Loop"
            Case 61 : Return "Comment"
            Case 62 : Return "Toggle"
            Case 63 : Return "Rotate"
            Case 64 : Return "Reset"
            Case 65 : Return "RotateEnd"
            Case 66 : Return "OnTimeOut"
            Case 67 : Return "EndOnTimeOut"
            Case 68 : Return "SetState"
            Case 70 : Return "WaitForPixel"
            Case 80 : Return "GetKeyState"
            Case 81 : Return "SendVirtualKeys"
            Case 90 : Return "ShowUI"
            Case 100 : Return "Label"
            Case 101 : Return "Goto"
            Case 102 : Return "ExitMacro"
            Case 103 : Return "ExitLoop"
            Case 104 : Return "Continue"
            Case 120 : Return "Condition (If / ElseIf)"
            Case 121 : Return "Condition (Else)"
            Case 122 : Return "Condition (EndIf)"
            Case 150 : Return "SendToPlugin"
            Case 200 : Return "SetVariable"
            Case Else : Return "Unknown"
        End Select
    End Function

    ''' <summary>Display names of the key codes 0 to 255; "" where a code has no key.</summary>
    Private Shared Function BuildKeyNames() As String()
        Dim names(255) As String
        For i As Integer = 0 To 255
            ' Code 0 and codes without a Keys member get "". Where Keys has several members for
            ' one code, ToString returns only one of them, which is why those codes get fixed
            ' names below.
            names(i) = If(i > 0 AndAlso [Enum].IsDefined(GetType(Keys), i), CType(i, Keys).ToString, "")
        Next
        For i As Integer = 0 To 9
            ' Keys.D0 + i indexes by the numeric code, so the digit keys show as "0" to "9" and
            ' the keypad keys as "Num 0" to "Num 9" rather than D0 or NumPad0.
            names(Keys.D0 + i) = i.ToString
            names(Keys.NumPad0 + i) = "Num " & i
        Next
        names(Keys.Return) = "Enter" : names(Keys.Prior) = "Page Up" : names(Keys.Next) = "Page Down"
        names(Keys.Capital) = "Caps Lock" : names(Keys.ShiftKey) = "Shift" : names(Keys.ControlKey) = "Ctrl"
        names(Keys.Menu) = "Alt" : names(Keys.LShiftKey) = "Left Shift" : names(Keys.RShiftKey) = "Right Shift"
        names(Keys.LControlKey) = "Left Ctrl" : names(Keys.RControlKey) = "Right Ctrl" : names(Keys.LMenu) = "Left Alt"
        names(Keys.RMenu) = "Right Alt" : names(Keys.Back) = "Backspace" : names(Keys.Escape) = "Esc"
        names(Keys.Multiply) = "Num *" : names(Keys.Add) = "Num +" : names(Keys.Subtract) = "Num -"
        names(Keys.Divide) = "Num /" : names(Keys.Decimal) = "Num ." : names(Keys.Snapshot) = "Print Screen"
        Return names
    End Function
#End Region

End Class
