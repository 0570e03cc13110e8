' Exercises the program's macro engine end to end. Each test builds Main.MacroAction values, by
' hand through Act or from macro text through MacroHost.Parse, registers them with MacroHost.Add,
' runs them, and then checks the effect on real windows, files, processes or variables read back
' with MacroHost.Var. Data goes in and out mostly through global variables set with
' Main.SetVariables, so a placeholder such as {bx_g} inside an action also proves that
' substitution reaches that action. Tests whose macro opens a window start it with
' Main.ExecuteMacro inside MacroHost.OnUI, take the newest Modules.ExecuteTaskThread entry, use
' the window, and then join that thread with MacroHost.WaitFor. Windows, processes and environment
' variables that a test creates or changes are disposed, killed or restored in Finally blocks,
' because every test in the collection runs in the same process against Main's shared state.
Imports System.IO
Imports System.Threading

''' <summary>
''' Macros run by the program's ExecuteMacro, started as Main starts them (Main.ExecuteMacro, and
''' the macro editor's Test button), against the stand-ins on the X display.
''' </summary>
<Collection("Main window")>
Public Class ExecuteMacroTests

    ''' <summary>
    ''' Builds an action that has only its type set; callers then fill in the member that matches
    ''' that type.
    ''' </summary>
    Private Shared Function Act(ByVal type As Main.MacroType) As Main.MacroAction
        Return New Main.MacroAction With {.MacroType = type}
    End Function

    ''' <summary>
    ''' Registers the actions as a new macro and runs it. Callers assert on its results right after
    ''' this returns.
    ''' </summary>
    Private Shared Sub Run(ByVal actions As Main.MacroAction())
        MacroHost.Run(MacroHost.Add(actions))
    End Sub

    <Fact>
    Public Sub KeyboardAndMouseActionsReachTheFocusedWindow()
        ' The text box comes first in the form's controls, so it holds the focus when the window
        ' is activated and receives every typed key.
        Dim box As New TextBox With {.Width = 260}
        Dim btn As New Button With {.Text = "B", .Top = 60, .Width = 100, .Height = 40}
        Dim clicks As Integer = 0
        AddHandler btn.Click, Sub() clicks += 1
        ' Controls have to be created and shown on the UI thread, so the form is built inside OnUI
        ' and returned to the test thread for the later Dispose.
        Dim w As Form = MacroHost.OnUI(Function()
                                           Dim f As New Form With {.Text = "VMT keys", .StartPosition = FormStartPosition.Manual, .Location = New Point(420, 420), .Size = New Size(300, 200)}
                                           f.Controls.AddRange(New Control() {box, btn})
                                           f.Show()
                                           Return f
                                       End Function)
        ' The screen point 50,20 inside the 100x40 button is its centre. It is passed through a
        ' variable so that the mouse action below also has to resolve a placeholder.
        Dim center As Point = MacroHost.OnUI(Function() btn.PointToScreen(New Point(50, 20)))
        Main.SetVariables("bx_g", CStr(center.X), "")
        Try
            ' The pattern "VMT k*" uses a trailing wildcard to match the form titled "VMT keys".
            Dim front As Main.MacroAction = Act(Main.MacroType.FindWindowAndActivate)
            front.FindWindowAndActivate = "VMT k*"
            Dim typed As Main.MacroAction = Act(Main.MacroType.InsertText)
            typed.InsertText = New Main.InsertTextAction With {.Text = "Hi {ProfileName}", .UseKeyboard = True, .ClickDuration = 5, .ClickDelay = 5}
            Dim shifted As Main.MacroAction = Act(Main.MacroType.Keyboard)
            shifted.Keyboard = New Main.KeyboardAction With {.Key = Keys.D1, .lShift = True, .ClickDuration = 10}
            Dim vkeys As Main.MacroAction = Act(Main.MacroType.SendVirtualKeys)
            ' The codes 0x41 and 66 are Keys.A and Keys.B, written once in hex and once in
            ' decimal. The expected text has capitals, so the leading 160 (Keys.LShiftKey) has to
            ' act on both letters.
            vkeys.SendVirtualKeys = New Main.SendVirtualKeysAction With {.KeyCodes = "160;0x41;66", .ClickDuration = 5, .ClickDelay = 5, .TargetWindow = ""}
            Dim unicode As Main.MacroAction = Act(Main.MacroType.InsertText)
            unicode.InsertText = New Main.InsertTextAction With {.Text = "x.", .UseKeyboard = True, .UseAlternative = True, .ClickDuration = 5, .ClickDelay = 5}
            Dim mouse As Main.MacroAction = Act(Main.MacroType.Mouse)
            mouse.Mouse = New Main.MouseAction With {.Move = True, .Click = True, .Position = New Main.TextPoint With {.X = "{bx_g}", .Y = CStr(center.Y)}, .lButton = -1, .Clicks = 1, .ClickDuration = 20}
            ' The final set reads the pointer back, which shows that the move landed on the
            ' resolved {bx_g} X and the literal Y.
            Run({front, typed, shifted, vkeys, unicode, mouse, MacroHost.Parse("set pos_g={MouseX},{MouseY}")(0)})

            ' Expected text, piece by piece: "Hi Default" from {ProfileName}, "!" from Shift+1,
            ' "AB" from the virtual keys, and "x." from the alternative text path.
            Assert.True(MacroHost.Eventually(Function() box.Text = "Hi Default!ABx."), box.Text)
            Assert.True(MacroHost.Eventually(Function() clicks = 1))
            Assert.Equal(center.X & "," & center.Y, MacroHost.Var("pos_g"))
        Finally
            MacroHost.OnUI(Sub() w.Dispose())
        End Try
    End Sub

    <Fact>
    Public Sub WindowActionsFindMoveStyleAndCloseAWindow()
        ' Starts a real X client window with a known title, size and position so the window
        ' actions have a target that the program did not create itself.
        Dim xmessage As Process = Process.Start("xmessage", "-title ""VMT win"" -geometry 300x200+420+420 hello")
        Try
            ' The move X comes from this variable and the move Y is a literal, so the expected
            ' 150/160 checks both forms.
            Main.SetVariables("wx_g", "150", "")
            ' The pointer off the window first: with no focus set, the stand-in's foreground window
            ' is the one under the pointer.
            Dim away As Main.MacroAction = Act(Main.MacroType.Mouse)
            away.Mouse = New Main.MouseAction With {.Move = True, .Position = New Main.TextPoint With {.X = "1270", .Y = "1010"}}
            Dim acts As New List(Of Main.MacroAction)({away})
            ' "?" matches exactly one character in "w?n". The wait blocks for up to 3000 ms until
            ' the xmessage window appears.
            acts.AddRange(MacroHost.Parse("wait VMT w?n 3000"))
            Dim front As Main.MacroAction = Act(Main.MacroType.FindWindowAndActivate)
            ' Semicolons separate alternative titles. The first matches nothing, so activation has
            ' to fall through to "VMT w*".
            front.FindWindowAndActivate = "nothing like it;VMT w*"
            Dim move As Main.MacroAction = Act(Main.MacroType.ResizeMoveWindow)
            move.ResizeMoveWindow = New Main.ResizeMoveWindowAction With {.WindowTitle = "VMT win", .Resize = True, .ResizeWidth = "320", .ResizeHeight = "210", .Move = True, .MoveX = "{wx_g}", .MoveY = "160"}
            Dim title As Main.MacroAction = Act(Main.MacroType.ChangeWindowTitle)
            ' The new title carries {ProfileName}, so the later steps must find the window as "VMT
            ' moved Default".
            title.ChangeWindowTitle.Title = "VMT moved {ProfileName}"
            Dim style As Main.MacroAction = Act(Main.MacroType.ChangeDisplayStyle)
            style.ChangeDisplayStyle = New Main.ChangeWindowStyleAction With {.WindowTitle = "VMT moved*", .SetTransparency = True, .Transparency = 100}
            acts.AddRange({front, move, title, style})
            ' The Win* placeholders describe the active window. The expected string therefore
            ' shows that resizing, moving, retitling and the transparency of 100 all reached that
            ' one window.
            acts.AddRange(MacroHost.Parse("set geo_g={WinPosX}/{WinPosY}/{WinWidth}/{WinHeight}/{WinTransparency}/{CurrentWinTitle}"))
            Run(acts.ToArray)
            Assert.Equal("150/160/320/210/100/VMT moved Default", MacroHost.Var("geo_g"))

            Dim close As Main.MacroAction = Act(Main.MacroType.CloseWindow)
            close.CloseWindow.WindowName = "VMT moved Default"
            Run({close})
            ' Closing is checked from outside: the xmessage process has to end within 5 seconds.
            Assert.True(xmessage.WaitForExit(5000))

            ' "[Active window]" closes the foreground window, whatever its title.
            xmessage = Process.Start("xmessage", "-title ""VMT front"" -geometry 300x200+420+420 front")
            ' The same action values are reused. Only the title pattern and the close target
            ' change before the second run.
            front.FindWindowAndActivate = "VMT fr*"
            close.CloseWindow.WindowName = "[Active window]"
            Run({MacroHost.Parse("wait VMT front 3000")(0), front, close})
            Assert.True(xmessage.WaitForExit(5000))
        Finally
            ' Kills the current xmessage if an assertion failed before the close took effect. The
            ' variable may by then point to the second process.
            If Not xmessage.HasExited Then xmessage.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub PlaySoundPlaysTheFileToTheEnd()
        ' Writes a RIFF/WAVE file of the standard 44-byte header plus PCM samples, so the play
        ' action gets a file of known length.
        Dim wav As String = Path.Combine(MacroHost.DataDir, "tone.wav")
        Using bw As New BinaryWriter(File.Create(wav))
            Dim samples As Integer = 2400 ' 0.3 s at 8 kHz, 16 bit mono
            ' The RIFF size field counts the bytes after it: 36 more header bytes plus 2400
            ' samples times 2 bytes, which is 4836.
            bw.Write("RIFF".ToCharArray) : bw.Write(36 + samples * 2) : bw.Write("WAVEfmt ".ToCharArray)
            ' fmt chunk: size 16, PCM format 1, 1 channel, 8000 samples per second, 16000 bytes
            ' per second (8000 x 2), block align 2, 16 bits per sample.
            bw.Write(16) : bw.Write(CShort(1)) : bw.Write(CShort(1)) : bw.Write(8000) : bw.Write(16000) : bw.Write(CShort(2)) : bw.Write(CShort(16))
            bw.Write("data".ToCharArray) : bw.Write(samples * 2)
            For i As Integer = 0 To samples - 1
                ' A sine wave with an amplitude of 8000 stays well inside the Short range of plus
                ' or minus 32767, so CShort never overflows.
                bw.Write(CShort(8000 * Math.Sin(i / 4.0)))
            Next
        End Using
        Dim outFile As String = Path.Combine(MacroHost.DataDir, "wave.out")
        ' The previous value is kept so the Finally block can restore it for later tests.
        Dim was As String = Environment.GetEnvironmentVariable("STUB_WAVE_OUT")
        Environment.SetEnvironmentVariable("STUB_WAVE_OUT", outFile)
        Main.SetVariables("snd_g", wav, "")
        Dim play As Main.MacroAction = Act(Main.MacroType.PlaySound)
        ' Sync is set so that Run returns only after playback ends, which the timing assertion
        ' below depends on.
        play.PlaySound = New Main.PlaySoundAction With {.AudioFile = "{snd_g}", .Volume = "100", .SoundDevice = "", .PlayStart = "", .PlayEnd = "", .Sync = True}
        Dim started As Date = Now
        Try
            Run({play})
        Finally
            Environment.SetEnvironmentVariable("STUB_WAVE_OUT", was)
        End Try

        ' 2400 samples at 8000 per second last 300 ms. A lower bound of 280 leaves room for timer
        ' granularity.
        Assert.True((Now - started).TotalMilliseconds >= 280)
        ' At least all 4800 sample bytes (2400 x 2) must have reached the output file.
        Assert.True(New FileInfo(outFile).Length >= 4800)
    End Sub

    <Fact>
    Public Sub SpeakTextSpeaksOnTheDefaultDeviceAndOnANumberedOne()
        Dim log As String = Path.Combine(MacroHost.DataDir, "speech.log")
        Dim outFile As String = Path.Combine(MacroHost.DataDir, "tts.out")
        Dim was() As String = {Environment.GetEnvironmentVariable("STUB_SPEECH_LOG"), Environment.GetEnvironmentVariable("STUB_WAVE_OUT")}
        Environment.SetEnvironmentVariable("STUB_SPEECH_LOG", log)
        Environment.SetEnvironmentVariable("STUB_WAVE_OUT", outFile)
        Dim onDefault As Main.MacroAction = Act(Main.MacroType.SpeakText)
        onDefault.SpeakText = New Main.SpeakTextAction With {.Text = "hello {ProfileName}", .SoundDevice = "", .Volume = 100, .Voice = "Default", .Sync = True}
        ' The log check below expects "hello Default" first, so the edits to onDevice must not
        ' reach onDefault's settings.
        Dim onDevice As Main.MacroAction = onDefault
        onDevice.SpeakText.Text = "on device one"
        onDevice.SpeakText.SoundDevice = "1"
        Try
            Run({onDefault, onDevice})
        Finally
            Environment.SetEnvironmentVariable("STUB_SPEECH_LOG", was(0))
            Environment.SetEnvironmentVariable("STUB_WAVE_OUT", was(1))
        End Try

        ' The first line shows {ProfileName} resolved. The order shows that the two Sync actions
        ' ran one after the other.
        Assert.Equal({"hello Default", "on device one"}, File.ReadAllLines(log))
        Assert.True(File.Exists(outFile) AndAlso New FileInfo(outFile).Length > 0)
    End Sub

    <Fact>
    Public Sub VariablesKeepTheirScopeAndSavedOnesReachTheFile()
        ' Suffixes mark scope: loc has none, r_g is global, pr_p is per profile, and keep_s is
        ' saved. The log line is expected to read "logged 5 p5".
        Run(MacroHost.Parse("set loc=5|set r_g={loc}|set pr_p=p{loc}|set keep_s=k{loc}|log logged {r_g} {pr_p}"))
        ' A second run of a separate macro shows which values outlive the first one. {loc} is no
        ' longer known there and stays literal, while pr_p and keep_s still give p5/k5.
        Run(MacroHost.Parse("set r2_g={loc}|set r3_g={pr_p}/{keep_s}"))

        Assert.Equal("5", MacroHost.Var("r_g"))
        Assert.Equal("{loc}", MacroHost.Var("r2_g"))
        Assert.Equal("p5/k5", MacroHost.Var("r3_g"))
        ' Asking for the profile variable under another profile gives an empty string, so _p
        ' values are kept per profile.
        Assert.Equal("", Main.GetVariable("pr_p", "another profile"))
        Assert.True(MacroHost.Eventually(Function() MacroHost.MainWin.LogView.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(0).Value) = "logged 5 p5")))
        Dim saved As String = Path.Combine(MacroHost.DataDir, "SavedVariables.xml")
        ' The saved variable is written to SavedVariables.xml, possibly later than the run ends,
        ' so the file is polled for its value k5 between tags.
        Assert.True(MacroHost.Eventually(Function() File.Exists(saved) AndAlso File.ReadAllText(saved).Contains(">k5<")))

        ' A blank value deletes the variable, in every scope.
        Run(MacroHost.Parse("set r_g=|set pr_p=|set keep_s="))
        ' All three reads come back empty once the blank assignments have run.
        Assert.Equal("||", MacroHost.Var("r_g") & "|" & MacroHost.Var("pr_p") & "|" & MacroHost.Var("keep_s"))
        ' Hands the path to SavedVariableGone through the shared field, because that method takes
        ' no arguments.
        savedFile = saved
        Assert.True(MacroHost.Eventually(AddressOf SavedVariableGone))
    End Sub

    ''' <summary>
    ''' Set by the scope test just before SavedVariableGone is polled.
    ''' </summary>
    Private Shared savedFile As String

    Private Shared Function SavedVariableGone() As Boolean
        ' The check is on the name, not the value, so it passes only once the saved entry itself
        ' has left the file.
        Return Not File.ReadAllText(savedFile).Contains("keep_s")
    End Function

    <Fact>
    Public Sub ProgramsAndOtherMacrosRun()
        ' A random suffix gives the copied sleep binary a process name of its own, so the kill
        ' action and the final check cannot touch any other sleep process.
        Dim exe As String = Path.Combine(MacroHost.DataDir, "vmtsleep" & New Random().Next(1000, 9999))
        File.Copy("/bin/sleep", exe)
        Dim started As Main.MacroAction = Act(Main.MacroType.OpenFile)
        started.OpenFileAction = New Main.OpenFileAction With {.FileName = exe, .Arguments = "30", .WorkingDirectory = ""}
        Dim kill As Main.MacroAction = Act(Main.MacroType.KillProcess)
        ' The kill action gets the name with ".exe" appended. The final assertion expects no
        ' process of the bare name to survive.
        kill.KillProcess.ProcessName = Path.GetFileName(exe) & ".exe"
        Dim waited As Main.MacroAction = Act(Main.MacroType.OpenFile)
        ' The shell exits with {code_g}, which is 3, and WaitForExit makes the action wait so that
        ' {ErrorLevel} can hold that code afterwards.
        waited.OpenFileAction = New Main.OpenFileAction With {.FileName = "/bin/sh", .Arguments = "-c ""exit {code_g}""", .WorkingDirectory = "", .WaitForExit = True}
        Dim other As Main.Commands = MacroHost.Add(MacroHost.Parse("pause 300|set o2_g=other ran"))
        Dim runOther As Main.MacroAction = Act(Main.MacroType.RunOtherMacro)
        ' Sync makes the caller wait for the other macro, including its 300 ms pause, before
        ' reading {o2_g}.
        runOther.RunOtherMacro = New Main.RunOtherMacroAction With {.ProfileGUID = "[Current profile]", .MacroGUID = other.GUID, .Variable = "", .Sync = True}
        Main.SetVariables("code_g", "3", "")
        ' Clears o2_g so that a value left over from an earlier run cannot satisfy the assertion.
        Main.SetVariables("o2_g", "", "")
        Run({started, kill, waited, runOther, MacroHost.Parse("set o_g={ErrorLevel} {o2_g}")(0)})

        ' "3" shows the exit code came through ErrorLevel. "other ran" shows the synchronous call
        ' finished before the read.
        Assert.Equal("3 other ran", MacroHost.Var("o_g"))
        Assert.True(MacroHost.Eventually(Function() Process.GetProcessesByName(Path.GetFileName(exe)).Length = 0))
    End Sub

    <Fact>
    Public Sub TestButtonOfTheMacroEditorRunsTheEditedMacro()
        Main.SetVariables("t_g", "", "")
        Dim th As Thread = MacroHost.OnUI(Function()
                                              ' As the Profiles & Macros window holds them while the editor is open.
                                              Global.VoiceMacro.My.MyProject.Forms.ProfilesMacros.CurrentProfiles = Main._Profiles
                                              Global.VoiceMacro.My.MyProject.Forms.ProfilesMacros.CurrentProfileIndex = MacroHost.MainWin.CurrentProfileIndex
                                              Dim editor As AddMacro = Global.VoiceMacro.My.MyProject.Forms.AddMacro
                                              editor.CurrentCommand = New Main.Commands With {.GUID = Guid.NewGuid.ToString, .RecocnitionText = "edited", .MacroActions = MacroHost.Parse("set t_g={ActivatedBy} {MacroName}")}
                                              ' OnClick is protected, so it is called through
                                              ' reflection. That raises Click exactly as a real
                                              ' click of the Test button would.
                                              GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(editor.btnTestMacro, {EventArgs.Empty})
                                              ' The click starts the macro on a new thread. The
                                              ' newest ExecuteTaskThread entry is returned so the
                                              ' test thread can join it outside the UI thread.
                                              Return Modules.ExecuteTaskThread(Modules.ExecuteTaskThread.Count - 1)
                                          End Function)
        MacroHost.WaitFor(th)

        ' The macro name part comes from RecocnitionText. The first part is what {ActivatedBy}
        ' gives when a macro is started through the Test button.
        Assert.Equal("3 edited", MacroHost.Var("t_g"))
    End Sub

    <Fact>
    Public Sub ShowOSDShowsItsTextAndHideOSDClosesIt()
        Dim show As Main.MacroAction = Act(Main.MacroType.ShowOSD)
        show.ShowOSD = New Main.ShowOSDAction With {.OSDName = "vmt", .Width = 300, .Height = 60, .DisplayTime = 10, .DisplayName = "", .StartPosition = Main.ScreenPosition.Mitte,
            .ManualPosition = New Main.TextPoint With {.X = "0", .Y = "0"},
            .OSDTextElements = {New Main.OSDTextElement With {.Text = "osd {ProfileName}", .Align = ContentAlignment.MiddleCenter, .ColorG = 255, .Font = New Main.UIFont With {.Name = "DejaVu Sans", .Size = 14}}}}
        Run({show})
        Dim shown As OSD = Nothing
        Assert.True(MacroHost.Eventually(Function()
                                             ' The OSD is found by its first control's text, which
                                             ' proves that {ProfileName} was resolved. Handle
                                             ' creation is awaited so the later Dispose has a real
                                             ' window to close.
                                             shown = Application.OpenForms.OfType(Of OSD).FirstOrDefault(Function(o) o.Visible AndAlso o.Controls(0).Text = "osd Default")
                                             Return shown IsNot Nothing AndAlso shown.Controls(0).IsHandleCreated
                                         End Function))

        Dim hide As Main.MacroAction = Act(Main.MacroType.HideOSD)
        ' HideOSD takes the same OSDName, "vmt", that the show action used.
        hide.HideOSD = "vmt"
        Run({hide})
        Assert.True(MacroHost.Eventually(Function() shown.IsDisposed))
    End Sub

    <Fact>
    Public Sub ShowDialogShowsItsButtonsAndReturnsTheClickedOne()
        Dim dlg As Main.MacroAction = Act(Main.MacroType.ShowDialog)
        ' Button3 is left empty, so the assertion below expects it to be hidden. WaitForClose
        ' keeps the macro on the dialog until a button is clicked.
        dlg.ShowDialog = New Main.ShowDialogAction With {.Title = "VMT dialog", .Text = "Pick {ProfileName}", .Button1 = "One", .Button2 = "Two", .Button3 = "", .WaitForClose = True}
        Dim cmd As Main.Commands = MacroHost.Add({dlg, MacroHost.Parse("set d_g={DialogResult}")(0)})
        Dim th As Thread = MacroHost.OnUI(Function()
                                              ' The macro is started from the UI thread, as Main
                                              ' does it, so the dialog's own thread and the UI
                                              ' thread both stay free for this test thread to poll
                                              ' and click.
                                              Assert.True(Main.ExecuteMacro(Main.GetActiveProfileGUID, cmd.GUID))
                                              Return Modules.ExecuteTaskThread(Modules.ExecuteTaskThread.Count - 1)
                                          End Function)
        Dim d As Dialog = Nothing
        ' SpinUntil checks every form for up to 5 seconds. It does not use Eventually.
        Assert.True(SpinWait.SpinUntil(Function()
                                           d = Application.OpenForms.OfType(Of Dialog).FirstOrDefault
                                           Return d IsNot Nothing AndAlso d.Visible
                                       End Function, 5000))
        ' The button row must lie inside the bottom panel, which must lie inside the dialog.
        Assert.Equal("Pick Default|False|True", CStr(d.Invoke(Function() d.lblText.Text & "|" & d.btnButton3.Visible & "|" &
            (d.Panel1.Height >= d.TableLayoutPanel1.Bottom AndAlso d.Panel1.Bottom <= d.ClientSize.Height))))
        ' Clicking the second button should make {DialogResult} equal 2.
        d.Invoke(New MethodInvoker(AddressOf d.btnButton2.PerformClick))
        MacroHost.WaitFor(th)

        Assert.Equal("2", MacroHost.Var("d_g"))
    End Sub

    <Fact>
    Public Sub ShowUIWithNoStoredSizeShowsItsWindow()
        Dim ui As Main.MacroAction = Act(Main.MacroType.ShowUI)
        ' Every location and size text is left empty, which is the case this test covers: the
        ' window must still appear without a stored size.
        ui.ShowUI = New Main.ShowUIAction With {.UIText = "VMT ui", .VarUIText = "", .UIStartPosition = 1, .Font = New Main.UIFont With {.Name = "DejaVu Sans", .Size = 9},
            .Location = New Main.TextPoint With {.X = "", .Y = ""}, .Size = New Main.TextSize With {.Width = "", .Height = ""}, .UIElements = New List(Of Main.UIElement)}
        Main.SetVariables("u_g", "", "")
        Dim cmd As Main.Commands = MacroHost.Add({ui, MacroHost.Parse("set u_g=closed")(0)})
        Dim th As Thread = MacroHost.OnUI(Function()
                                              Assert.True(Main.ExecuteMacro(Main.GetActiveProfileGUID, cmd.GUID))
                                              Return Modules.ExecuteTaskThread(Modules.ExecuteTaskThread.Count - 1)
                                          End Function)
        Dim shown As Form = Nothing
        Assert.True(SpinWait.SpinUntil(Function()
                                           shown = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(w) w.Name = "vmShowUIWindow")
                                           Return shown IsNot Nothing AndAlso shown.Visible
                                       End Function, 5000))
        ' The macro reaches "set u_g=closed" only after the window is closed, so closing it here
        ' both ends the wait and produces the expected value.
        shown.Invoke(New MethodInvoker(AddressOf shown.Close))
        MacroHost.WaitFor(th)

        Assert.Equal("closed", MacroHost.Var("u_g"))
    End Sub

    ''' <summary>
    ''' The shared fields let the shared helpers below, which are passed as delegates, reach the
    ''' form and the macro.
    ''' </summary>
    Private Shared redSquare As Form
    Private Shared pixelMacro As Main.Commands

    Private Shared Function ShowRedSquare() As Form
        ' A borderless 100x100 square at 700,100 has its centre at 750,150, which is the pixel
        ' that is checked and waited on.
        redSquare = New Form With {.Text = "VMT red", .FormBorderStyle = FormBorderStyle.None, .BackColor = Color.Red, .StartPosition = FormStartPosition.Manual, .Location = New Point(700, 100), .Size = New Size(100, 100)}
        redSquare.Show()
        Return redSquare
    End Function

    Private Shared Function RedSquareShown() As Boolean
        ' Compares only the ARGB value, because Color.Red and a sampled pixel are different Color
        ' instances even when their channels match.
        Return Modules.GetPixelColor(750, 150).ToArgb = Color.Red.ToArgb
    End Function

    Private Shared Function StartPixelMacro() As Thread
        Assert.True(Main.ExecuteMacro(Main.GetActiveProfileGUID, pixelMacro.GUID))
        Return Modules.ExecuteTaskThread(Modules.ExecuteTaskThread.Count - 1)
    End Function

    <Fact>
    Public Sub WaitForPixelToDisappearWaitsWhileTheColourIsShown()
        MacroHost.OnUI(New Func(Of Form)(AddressOf ShowRedSquare))
        Assert.True(MacroHost.Eventually(AddressOf RedSquareShown))
        Dim wait As Main.MacroAction = Act(Main.MacroType.WaitForPixel)
        ' Red 255 with green and blue left at 0, within a tolerance of 10. The check is polled
        ' every 50 ms, and the wait ends when the colour disappears or after 5000 ms.
        wait.WaitForPixel = New Main.WaitForPixelAction With {.Position = New Main.TextPoint With {.X = "750", .Y = "150"}, .ColorRed = 255, .Timeout = 5000, .Pollrate = 50, .Tolerance = 10, .WaitForDisappear = True}
        Dim acts As New List(Of Main.MacroAction)({wait})
        ' The ontimeout block runs only when the wait times out, so px_g reads "gone" when the
        ' colour left in time.
        acts.AddRange(MacroHost.Parse("set px_g=gone|ontimeout|set px_g=timeout|endontimeout"))
        pixelMacro = MacroHost.Add(acts.ToArray)
        Dim th As Thread = MacroHost.OnUI(New Func(Of Thread)(AddressOf StartPixelMacro))
        ' After half a second the square is still shown, so the macro thread must still be
        ' waiting.
        Thread.Sleep(500)
        Assert.True(th.IsAlive)
        ' Closing the square removes the red pixel, which should let the wait end well before its
        ' timeout.
        MacroHost.OnUI(New Action(AddressOf redSquare.Close))
        MacroHost.WaitFor(th)

        Assert.Equal("gone", MacroHost.Var("px_g"))
    End Sub

    Private Shared Function TargetSaved() As Boolean
        ' Checks that the resolved title was written into Profiles.xml, not only set in memory.
        Return File.ReadAllText(Path.Combine(MacroHost.DataDir, "Profiles.xml")).Contains("<TargetWindow>VMT target Default</TargetWindow>")
    End Function

    <Fact>
    Public Sub ChangeTargetWindowSetsAndSavesTheProfilesTarget()
        Dim change As Main.MacroAction = Act(Main.MacroType.ChangeTargetWindow)
        change.ChangeTargetWindow.TargetWindow = "VMT target {ProfileName}"
        Run({change})
        Assert.Equal("VMT target Default", Main._Profiles(MacroHost.MainWin.CurrentProfileIndex).TargetWindow)
        Assert.True(MacroHost.Eventually(AddressOf TargetSaved))
        ' Runs the action again with an empty title so the profile is left without a target window
        ' for later tests.
        change.ChangeTargetWindow.TargetWindow = ""
        Run({change})
    End Sub

    ''' <summary>
    ''' Each macro appends to o_g; it is run the given number of times (toggle and rotate states
    ''' advance per run).
    ''' </summary>
    <Theory>
    <InlineData("loop 3|set o_g={o_g}{LoopCounter}|endloop|set o_g={o_g}.", 1, "123.")>
    <InlineData("loop 2|loop 2|set o_g={o_g}x|endloop|set o_g={o_g}-|endloop", 1, "xx-xx-")>
    <InlineData("loop 0|if {LoopCounter} = 2|continue|endif|if {LoopCounter} = 4|exitloop|endif|set o_g={o_g}{LoopCounter}|endloop|set o_g={o_g}e", 1, "13e")>
    <InlineData("set v=2|if v = 1|set o_g=a|elseif v = 2|set o_g=b|else|set o_g=c|endif|set o_g={o_g}.", 1, "b.")>
    <InlineData("if 1 = 2|set o_g=a|elseif 1 = 3|set o_g=b|else|if 2 = 2|set o_g=n|endif|endif", 1, "n")>
    <InlineData("on|set o_g={o_g}A|off|set o_g={o_g}B", 3, "ABA")>
    <InlineData("set o_g={o_g}<|rotate|set o_g={o_g}1|rotate|set o_g={o_g}2|endrotate|set o_g={o_g}>", 3, "<1><2><1>")>
    <InlineData("set o_g=a|goto L|set o_g={o_g}b|label L|set o_g={o_g}c", 1, "ac")>
    <InlineData("set n=0|label top|set n={n} + 1|set o_g={o_g}{n}|if {n} < 3|goto top|endif", 1, "123")>
    <InlineData("wait no such window 200|set o_g=found|ontimeout|set o_g=timeout|endontimeout|set o_g={o_g}!", 1, "timeout!")>
    <InlineData("wait VoiceMacro 2000|set o_g=found|ontimeout|set o_g=timeout|endontimeout|set o_g={o_g}!", 1, "found!")>
    <InlineData("set o_g=a|exit|set o_g=b", 1, "a")>
    Public Sub FlowActionsSteerTheRun(ByVal macro As String, ByVal runs As Integer, ByVal expected As String)
        ' Starts o_g as two double quotes rather than blank, because a blank value deletes a
        ' variable. The expected results show that this start value adds nothing when appended to.
        Main.SetVariables("o_g", """""", "")
        Dim cmd As Main.Commands = MacroHost.Add(MacroHost.Parse(macro))
        ' Toggle and rotate actions move on once per run. For example, on/off gives A, then B,
        ' then A over three runs, which is "ABA".
        For i As Integer = 1 To runs
            MacroHost.Run(cmd)
        Next
        Assert.Equal(expected, MacroHost.Var("o_g"))
    End Sub

    <Theory>
    <InlineData("5 > 10", "0")>
    <InlineData("abc = ""abc""", "1")>
    <InlineData("b < a", "0")>
    <InlineData("{w_g} >> World", "1")>
    <InlineData("{w_g} << Hel", "1")>
    <InlineData("{w_g} >< lo W", "1")>
    <InlineData("123 >< 2", "1")>
    <InlineData("1 = 1 OR 2 = 2 AND 3 = 4", "0")>
    <InlineData("(2 + 3) * 2 = 10 AND (1 = 2 OR 2 = 2)", "1")>
    <InlineData("a=b", "0")>
    Public Sub ConditionsCompareNumbersTextAndCombine(ByVal condition As String, ByVal expected As String)
        ' w_g gives the text operators a known string. The cases show >> matching its end, << its
        ' start and >< a part inside it.
        Main.SetVariables("w_g", "Hello World", "")
        ' The condition is wrapped in if/else, so c_g becomes "1" when it is true and "0" when it
        ' is false.
        Run(MacroHost.Parse("if " & condition & "|set c_g=1|else|set c_g=0|endif"))
        Assert.Equal(expected, MacroHost.Var("c_g"))
    End Sub

    ''' <summary>
    ''' The cases show arithmetic evaluated left to right with no precedence, so 2 + 3 * 4 is (2 +
    ''' 3) * 4 = 20. Division by zero gives 0.
    ''' </summary>
    <Theory>
    <InlineData("2 + 3 * 4", "20")>
    <InlineData("2 * (3 + 4)", "14")>
    <InlineData("1 + 1 + 1 + 1", "4")>
    <InlineData("10 / 0", "0")>
    <InlineData("SQRT16", "4")>
    <InlineData("x REPLACE[hello,l,L] y", "x heLLo y")>
    <InlineData("STRLEN[hello] + TOUPPER[abc]", "5 + ABC")>
    <InlineData("{w_g}{w_g} {ProfileName}", "abab Default")>
    <InlineData("{nosuch} {w_g}", "{nosuch} ab")>
    <InlineData("{File://{f_g}}", "from file")>
    <InlineData("""""", """""")>
    Public Sub SetVariableResolvesPlaceholdersAndEvaluates(ByVal value As String, ByVal expected As String)
        Dim file As String = Path.Combine(MacroHost.DataDir, "value.txt")
        IO.File.WriteAllText(file, "from file")
        Main.SetVariables("w_g", "ab", "")
        Main.SetVariables("f_g", file, "")
        ' Results that are not all numeric, such as "5 + ABC", are kept as text. Unknown
        ' placeholders such as {nosuch} stay literal.
        Run(MacroHost.Parse("set v_g=" & value))
        Assert.Equal(expected, MacroHost.Var("v_g"))
    End Sub
End Class
