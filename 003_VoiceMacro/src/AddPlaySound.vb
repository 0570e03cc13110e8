' Dialog that edits one play-sound macro action. On Shown it fills its text boxes from
' PlaySoundAction when editing, and OK writes the boxes back and appends or replaces that action
' in AddMacro.CurrentCommand.MacroActions. Test plays the file through NAudio: it picks one entry
' from a ';'-separated list, then applies the device, the volume and an optional start/end window
' in milliseconds. The player, reader and provider fields are shared by the Test toggle,
' PlayBackStopped and the timer. The Test button's caption, 'Test' or 'Stop!', is the flag that
' says whether playback is running. The timer shows the position and stores it, so a click on the
' status label can copy it into Start or End.
Imports NAudio.Wave

Public Class AddPlaySound
    ''' <summary>
    ''' Set by the caller before the form is shown, since Shown and OK both read it: True appends a
    ''' new action on OK, False overwrites the action at the grid's selected row.
    ''' </summary>
    Public AddNew As Boolean
    ''' <summary>
    ''' The action being edited; Shown copies it into the boxes when editing, and OK writes the
    ''' boxes back into it before storing it in the macro.
    ''' </summary>
    Public PlaySoundAction As Main.PlaySoundAction
    Dim InitialVolume As Long
    ''' <summary>
    ''' Test playback objects, alive only between a Test start and its stop; both stop paths stop
    ''' and dispose the player before the reader.
    ''' </summary>
    Dim wavePlayer As NAudio.Wave.WaveOut
    Dim audioFileReader As NAudio.Wave.AudioFileReader
    ''' <summary>
    ''' Either the reader itself or a trimmed view over it; stopping only drops this reference.
    ''' </summary>
    Dim waveSource As NAudio.Wave.IWaveProvider
    ''' <summary>
    ''' Last position in whole milliseconds seen by the timer, reset to 0 when a test starts; a
    ''' click on the status label copies it into Start or End.
    ''' </summary>
    Dim currenttime As Long = 0

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Stops any running test first; PlayBackStopped returns at once when the caption already
        ' reads Test.
        PlayBackStopped(Me, Nothing)
        'only if ok button pressed - apply settings
        PlaySoundAction.AudioFile = txtAudioFile.Text
        ' Values are copied as typed, without the numeric checks that Test makes.
        PlaySoundAction.Volume = txtVolume.Text
        PlaySoundAction.Sync = cbSynch.Checked
        PlaySoundAction.PlayStart = txtStart.Text
        PlaySoundAction.PlayEnd = txtEnd.Text
        PlaySoundAction.SoundDevice = txtSoundDevice.Text
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ' With no actions yet, an upper bound of 0 gives a one-element array.
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ' Setting the upper bound to the old length grows the array by one: 3 actions
                ' become 4, and the new one sits at index 3, which is the Length - 1 written
                ' below.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).PlaySound = PlaySoundAction
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroType.PlaySound
            AddMacro.UpdateMe(True, False)
        Else
            ' Editing relies on a row being selected and on that row's index matching the action's
            ' position in MacroActions.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).PlaySound = PlaySoundAction
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.PlaySound
            AddMacro.UpdateMe(False, False)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'stop any test playback when closing
        PlayBackStopped(Me, Nothing)
        Me.Close()
    End Sub

    Private Sub AddPlaySound_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with the window's close box reaches here with a test still running; OK and
        ' Cancel have already stopped it, so the caption check below then skips the toggle.
        TimerUpdateAudioTime.Enabled = False
        'stop any test playback when closing
        If btnTest.Text = "Stop!" Then btnTest_Click(Me, Nothing)
    End Sub

    Private Sub AddPlaySound_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew = True Then
            Me.Text = "Add Play Sound"
        Else
            'set text box values accordingly
            Me.Text = "Edit Play Sound"
            txtAudioFile.Text = PlaySoundAction.AudioFile
            txtVolume.Text = PlaySoundAction.Volume
            cbSynch.Checked = PlaySoundAction.Sync
            txtStart.Text = PlaySoundAction.PlayStart
            txtEnd.Text = PlaySoundAction.PlayEnd
            txtSoundDevice.Text = PlaySoundAction.SoundDevice
        End If
        txtAudioFile.ContextMenu = Nothing
        txtStart.ContextMenu = Nothing
        txtEnd.ContextMenu = Nothing
        txtVolume.ContextMenu = Nothing
        txtSoundDevice.ContextMenu = Nothing
        ' Place Holder Sub Menu stuff
        ctmPlaceHolders.Items.Clear()
        ' The menu is filled here and refilled on every Opening, both times with
        ' PlaceHoldersSubMenu_clicked as the click handler.
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        ' A 'Stop!' caption means a test is running and this click stops it; any other caption
        ' starts a new test.
        If btnTest.Text = "Stop!" Then
            TimerUpdateAudioTime.Enabled = False
            btnTest.Text = "Test"
            If Not wavePlayer Is Nothing Then
                'Once the WavePlayer Is disposed, it raises a PlaybackStopped event. This lets the form know that play Is complete and it can perform the necessary Updates.
                RemoveHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
                ' The handler is removed before Stop and Dispose, so no PlaybackStopped raised
                ' during teardown calls back into PlayBackStopped.
                wavePlayer.Stop()
                wavePlayer.Dispose()
            End If
            waveSource = Nothing
            If Not audioFileReader Is Nothing Then
                audioFileReader.Dispose()
            End If
        Else
            currenttime = 0
            ' Names of four characters or fewer are ignored without a message: 'a.mp' does
            ' nothing, while 'a.mp3' is tried.
            If txtAudioFile.Text = "" Or txtAudioFile.Text.Length <= 4 Then
                Exit Sub
            Else
                Dim audiofile As String
                Dim deviceNumber As Integer
                Dim playstart As Int64
                Dim playend As Int64
                If txtAudioFile.Text.Contains(";") Then
                    ' Entries are not trimmed; an empty entry, such as one left by a trailing ";",
                    ' fails below if it is chosen.
                    Dim audiofiles As String() = txtAudioFile.Text.Split(";"c)
                    ' One entry is chosen by an index that GetRandom gives for the range 0 to the
                    ' last index, and a new pick is made on each test start.
                    audiofile = audiofiles(GetRandom(0, audiofiles.Length - 1))
                Else
                    audiofile = txtAudioFile.Text
                End If
                ' An absolute entry passes through Combine unchanged and GetFullPath folds any
                ' '..' segments; an invalid path throws and ends the test with a message.
                Try
                    ' Relative paths resolve against the executable's folder.
                    audiofile = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), audiofile))
                Catch ex As Exception
                    MsgBox("Error trying to resolve audio file path: " & vbNewLine & ex.Message.ToString, MsgBoxStyle.Information, "Error!")
                    Exit Sub
                End Try
                ' -1 selects NAudio's default output and stays in place when the box is empty or
                ' not a number, so placeholder text there plays on the default device.
                deviceNumber = -1
                If txtSoundDevice.Text <> "" Then
                    'sound device is not required, will play on default sound device if empty
                    If IsNumeric(txtSoundDevice.Text) Then
                        'if sound device is set, check if in range of device numbers
                        deviceNumber = CInt(txtSoundDevice.Text) 'windows starts counting from 1, but NAudio from 0
                        ' The typed number is 1-based. With 2 devices, '2' passes and maps to
                        ' NAudio index 1 further down, while '3' is refused. 0 or a negative
                        ' number falls back to the default device.
                        If NAudio.Wave.WaveOut.DeviceCount < deviceNumber Then
                            MsgBox("Error: Sound Device number is higher than available sound devices", MsgBoxStyle.Critical, "VoiceMacro - Error")
                            Exit Sub
                        End If
                    End If
                End If
                ' 0 for both means the whole file plays.
                playstart = 0
                playend = 0
                If txtStart.Text <> "" Then
                    'playback start is not required
                    If IsNumeric(txtStart.Text) Then
                        'if setting for playback start is set check if positive number and set
                        If CDbl(txtStart.Text) < 0 Then
                            MsgBox("Error: Start (ms) can not be a negative number", MsgBoxStyle.Critical, "VoiceMacro - Error")
                            Exit Sub
                        End If
                        ' CLng rounds, so a Start of '1500.6' seeks to 1501 ms.
                        playstart = CLng(txtStart.Text)
                    Else
                        MsgBox("Error: can't resolve variables for Start (ms) in test mode, please use real numbers to test", MsgBoxStyle.Critical, "VoiceMacro - Error")
                        Exit Sub
                    End If
                End If
                If txtEnd.Text <> "" Then
                    'playback end is not required
                    If IsNumeric(txtEnd.Text) Then
                        'if setting for playback end is set check if higher than start time and set
                        If IsNumeric(txtStart.Text) Then
                            ' The order check runs only when Start is numeric too; an empty Start
                            ' skips it and is then caught by the both-or-neither check below.
                            If CLng(txtEnd.Text) <= CLng(txtStart.Text) Then
                                MsgBox("Error: End time is smaller or equal to Start time", MsgBoxStyle.Critical, "VoiceMacro - Error")
                                Exit Sub
                            End If
                        End If
                        playend = CLng(txtEnd.Text)
                    Else
                        MsgBox("Error: can't resolve variables for End (ms) in test mode, please use real numbers to test", MsgBoxStyle.Critical, "VoiceMacro - Error")
                        Exit Sub
                    End If
                End If
                ' Start and End must be given together; Start 1000 with an empty End is refused.
                If (txtStart.Text <> "" And txtEnd.Text = "") Or (txtStart.Text = "" And txtEnd.Text <> "") Then
                    MsgBox("Error: playback Start is set but no End or vice versa", MsgBoxStyle.Critical, "VoiceMacro - Error")
                    Exit Sub
                End If

                ' If the reader cannot open the file, both fields go back to Nothing, so the stop
                ' paths and the timer see no playback.
                wavePlayer = New NAudio.Wave.WaveOut
                Try
                    audioFileReader = New NAudio.Wave.AudioFileReader(audiofile)
                Catch ex As Exception
                    MsgBox("Error: Audio file format not supported", MsgBoxStyle.Critical, "VoiceMacro - Error")
                    wavePlayer = Nothing
                    audioFileReader = Nothing
                    Exit Sub
                End Try
                ' From here on the caption marks playback as running, which PlayBackStopped and
                ' FormClosing check.
                btnTest.Text = "Stop!"
                Dim currentVolume As Integer = 1 'set volume to 1%
                If IsNumeric(txtVolume.Text) Then 'if volume setting is set (0-100) -else keep default value of 1%
                    currentVolume = CInt(txtVolume.Text)
                    ' A numeric volume outside 0-100 plays at 70%, and a non-numeric one at the 1%
                    ' default; 75 becomes a reader volume of 0.75.
                    If currentVolume < 0 Or currentVolume > 100 Then
                        currentVolume = 70
                    End If
                End If
                audioFileReader.Volume = CSng(currentVolume / 100.0)

                ' On a 5000 ms file, Start 1000 with End 3000 seeks to 1 s and takes 2 s; with End
                ' 9000, End is cut to 5000 and 4 s play.
                If playstart <> 0 OrElse playend <> 0 Then
                    'playstart or playend (or both) are set - only play the designated part
                    If playend > audioFileReader.TotalTime.TotalMilliseconds Then playend = CLng(audioFileReader.TotalTime.TotalMilliseconds) 'if end is set too high, use max time
                    audioFileReader.CurrentTime = TimeSpan.FromMilliseconds(playstart)
                    ' Take limits the reader, used as a sample provider, to that span, and
                    ' ToWaveProvider turns the result back into the wave provider that
                    ' WaveOut.Init accepts.
                    waveSource = audioFileReader.Take(TimeSpan.FromMilliseconds(playend - playstart)).ToWaveProvider
                Else
                    waveSource = audioFileReader
                End If
                'Once the WavePlayer Is disposed, it raises a PlaybackStopped event. This lets the form know that play Is complete and it can perform the necessary Updates.
                AddHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
                'listen for the play to complete so that the player can be resent with the current song
                Try
                    ' Non-numeric device text leaves deviceNumber at -1, so this branch also
                    ' covers it.
                    If deviceNumber < 1 Or txtSoundDevice.Text = "" Then
                        wavePlayer.DeviceNumber = -1
                    Else
                        wavePlayer.DeviceNumber = deviceNumber - 1 'Windows counts from 1 - NAudio from 0
                    End If

                    ''Initialize the player With the source
                    wavePlayer.Init(waveSource)
                    ''Start Playing
                    wavePlayer.Play()
                Catch ex As Exception
                    MsgBox("Error while trying to play sound:" & vbNewLine & ex.Message.ToString, MsgBoxStyle.Critical, "VoiceMacro - Error")
                    RemoveHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
                    wavePlayer.Dispose()
                    audioFileReader.Dispose()
                    wavePlayer = Nothing
                    audioFileReader = Nothing
                End Try
                ' This also runs after a playback failure. With both fields Nothing, the first
                ' tick turns the timer off again, and the caption stays 'Stop!' until the next
                ' click takes the stop path.
                TimerUpdateAudioTime.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raised by NAudio when playback ends and called directly by OK and Cancel; the caption check
    ''' makes a call with no test running, such as a second call, do nothing.
    ''' </summary>
    Private Sub PlayBackStopped(sender As Object, e As NAudio.Wave.StoppedEventArgs)
        If btnTest.Text = "Test" Then Exit Sub
        TimerUpdateAudioTime.Enabled = False
        If Not wavePlayer Is Nothing Then
            'Once the WavePlayer Is disposed, it raises a PlaybackStopped event. This lets the form know that play Is complete and it can perform the necessary Updates.
            RemoveHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
            ' Same teardown order as the stop branch of btnTest_Click.
            wavePlayer.Stop()
            wavePlayer.Dispose()
        End If
        waveSource = Nothing
        If Not audioFileReader Is Nothing Then
            audioFileReader.Dispose()
        End If
        btnTest.Text = "Test"
    End Sub

    Private Sub DisposeAudio()
    End Sub

    Private Sub TimerUpdateAudioTime_Tick(sender As Object, e As EventArgs) Handles TimerUpdateAudioTime.Tick
        If Not audioFileReader Is Nothing Then
            With audioFileReader
                ' The reader's position advances as WaveOut pulls samples. After a Start seek it
                ' counts from the file's beginning, so a copied value matches how Start and End
                ' are read.
                tsslblPlaySoundTestTime.Text = "Playing (current/total milliseconds): " & .CurrentTime.TotalMilliseconds & " / " & .TotalTime.TotalMilliseconds
                currenttime = CLng(.CurrentTime.TotalMilliseconds)
            End With
        End If
        If Not wavePlayer Is Nothing Then
            ' Polling stops once playback has ended or there is no player; the label keeps the
            ' last position shown.
            If wavePlayer.PlaybackState = NAudio.Wave.PlaybackState.Stopped Then
                TimerUpdateAudioTime.Enabled = False
            End If
        Else
            TimerUpdateAudioTime.Enabled = False
        End If
    End Sub

    Private Sub tsslblPlaySoundTestTime_MouseDown(sender As Object, e As MouseEventArgs) Handles tsslblPlaySoundTestTime.MouseDown
        ' A left click copies the last timer position into Start, and any other button copies it
        ' into End, so a window can be marked while listening.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            txtStart.Text = currenttime
        Else
            txtEnd.Text = currenttime
        End If
    End Sub

    Private Sub btnBrowseFile_Click(sender As Object, e As EventArgs) Handles btnBrowseFile.Click
        Dim path2dirfile As String
        If txtAudioFile.Text.Contains(";") Then
            ' Only the first entry of a ';' list is used to position the dialog.
            path2dirfile = txtAudioFile.Text.Substring(0, txtAudioFile.Text.IndexOf(";"))
        Else
            path2dirfile = txtAudioFile.Text
        End If

        If path2dirfile <> "" Then
            path2dirfile = ResolveFilePath(path2dirfile)
            ' An existing file opens the dialog on that file, and a missing one opens it in
            ' Main.MyStartupPath; an empty box sets neither.
            If IO.File.Exists(path2dirfile) Then
                OpenFileDialog1.FileName = IO.Path.GetFileName(path2dirfile)
                OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path2dirfile))
            Else
                OpenFileDialog1.InitialDirectory = Main.MyStartupPath
            End If
        End If
        Dim response As DialogResult = OpenFileDialog1.ShowDialog(Me)
        If response = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' Cancel leaves the box as it was; any other result replaces its whole content.
        txtAudioFile.Text = ""
        If OpenFileDialog1.FileNames.Length() > 1 Then
            For i As Integer = 0 To OpenFileDialog1.FileNames.Length() - 1
                ' Each chosen file is made relative to the executable's folder, the folder Test
                ' resolves entries against, and entries are joined with ';' with no trailing
                ' separator.
                txtAudioFile.Text += GetRelativePath(OpenFileDialog1.FileNames(i), IO.Path.GetDirectoryName(Application.ExecutablePath))
                If i < OpenFileDialog1.FileNames.Length() - 1 Then
                    txtAudioFile.Text += ";"
                End If
            Next
        Else
            txtAudioFile.Text = GetRelativePath(OpenFileDialog1.FileName, IO.Path.GetDirectoryName(Application.ExecutablePath))
        End If
    End Sub

    ''' <summary>
    ''' Focusing the box on a click lets the Focused checks in the placeholder handlers send inserts
    ''' to it.
    ''' </summary>
    Private Sub txtText_MouseDown(sender As Object, e As MouseEventArgs) Handles txtAudioFile.MouseDown
        'reset focus 
        txtAudioFile.Focus()
    End Sub

    Private Sub txtVolume_MouseDown(sender As Object, e As MouseEventArgs) Handles txtVolume.MouseDown
        'reset focus 
        txtVolume.Focus()
    End Sub

    ' Place Holder Sub Menu stuff
    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        ' The item goes to the first focused box in this order; if no box has focus, the click
        ' does nothing.
        If txtAudioFile.Focused Then
            HandleTextBoxCTM(txtAudioFile, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtVolume.Focused Then
            HandleTextBoxCTM(txtVolume, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtStart.Focused Then
            HandleTextBoxCTM(txtStart, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtEnd.Focused Then
            HandleTextBoxCTM(txtEnd, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtSoundDevice.Focused Then
            HandleTextBoxCTM(txtSoundDevice, e.ClickedItem.Tag, e.ClickedItem.Text)
        End If
    End Sub

    ''' <summary>
    ''' Given to FillToolStrip as the click handler; sender is read late-bound for its Tag and Text,
    ''' with the same focus order as ItemClicked.
    ''' </summary>
    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        If txtAudioFile.Focused Then
            HandleTextBoxCTM(txtAudioFile, sender.Tag, sender.Text)
        ElseIf txtVolume.Focused Then
            HandleTextBoxCTM(txtVolume, sender.Tag, sender.Text)
        ElseIf txtStart.Focused Then
            HandleTextBoxCTM(txtStart, sender.Tag, sender.Text)
        ElseIf txtEnd.Focused Then
            HandleTextBoxCTM(txtEnd, sender.Tag, sender.Text)
        ElseIf txtSoundDevice.Focused Then
            HandleTextBoxCTM(txtSoundDevice, sender.Tag, sender.Text)
        End If
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Focusing the control that opened the menu lets any of the five boxes receive a
        ' placeholder, including those with no MouseDown handler.
        ctmPlaceHolders.SourceControl.Focus()
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

End Class
