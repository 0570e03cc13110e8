' Dialog for adding or editing a speak-text macro action. The user picks text, voice, speed,
' volume, sync flag and an optional sound device, and can test the speech before saving. OK copies
' the controls into SpeakTextAction and stores it in AddMacro.CurrentCommand. A test plays speech
' in one of two ways: with a nonzero numeric device number it is rendered into a memory stream and
' played through NAudio WaveOut on that device; otherwise it is spoken asynchronously to the
' default audio device. The test button caption doubles as play state, "Stop!" while audio runs
' and "Test" otherwise.
Imports System.Speech
Imports System.Speech.Synthesis
Imports NAudio.Wave

Public Class AddSpeakText
	''' <summary>
	''' Set by the caller before the form is shown. True appends a new action on OK; False
	''' overwrites the action whose row is selected in AddMacro.dgSubComds.
	''' </summary>
	Public AddNew As Boolean
	Public SpeakTextAction As SpeakTextAction
	''' <summary>
	''' A new speaker is created on every test. wavePlayer and waveSource are only set while a
	''' device-specific test is playing, and FormClosing releases all three.
	''' </summary>
	Dim speaker As New SpeechSynthesizer
	Dim wavePlayer As NAudio.Wave.WaveOut
	Dim waveSource As NAudio.Wave.IWaveProvider


	Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
		SpeakTextAction.Text = txtText.Text
		SpeakTextAction.SoundDevice = txtSoundDevice.Text
		SpeakTextAction.Voice = cbVoice.Text
		SpeakTextAction.Volume = tbVolume.Value
		SpeakTextAction.Speed = Convert.ToInt32(nudSpeed.Value)
		SpeakTextAction.Sync = cbSynch.Checked
		If AddNew = True Then
			If AddMacro.CurrentCommand.MacroActions Is Nothing Then
				ReDim AddMacro.CurrentCommand.MacroActions(0)
			Else
				' The Length is used as the new upper bound, so this grows the array by exactly
				' one. For example, 3 actions become 4, and the new one sits at index 3, which the
				' next lines fill via Length - 1.
				ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
			End If
			AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).SpeakText = SpeakTextAction
			AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = MacroActionType.SpeakText
			AddMacro.UpdateMe(True, False)
		Else
			' Editing relies on the grid row index matching the position of the action in
			' MacroActions.
			AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SpeakText = SpeakTextAction
			AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = MacroActionType.SpeakText
			AddMacro.UpdateMe(False, False)
		End If
		Me.Close()
	End Sub

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

	Private Sub AddSpeakText_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		If wavePlayer Is Nothing = False Then
			' The handler is unhooked before Stop so PlayBackStopped does not run against a player
			' that is being disposed.
			RemoveHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
			wavePlayer.Stop()
			wavePlayer.Dispose()
			wavePlayer = Nothing
		End If
		waveSource = Nothing
		If speaker Is Nothing = False Then
			Try
				RemoveHandler speaker.SpeakCompleted, AddressOf SpeakCompleted
				' Cancelling may throw if the synthesizer is in an unexpected state; errors are
				' ignored so closing always continues to Dispose.
				speaker.SpeakAsyncCancelAll()
			Catch ex As Exception

			End Try
			speaker.Dispose()
			speaker = Nothing
			btnSpeakTest.Text = "Test"
		End If
	End Sub

	Private Sub AddSpeakText_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		' A short-lived synthesizer is used only to list installed voices. If the lookup fails,
		' the list holds just "Default".
		Dim tspVoices As New System.Speech.Synthesis.SpeechSynthesizer
		Dim voices As Object = Nothing
		Try
			voices = tspVoices.GetInstalledVoices()
		Catch ex As Exception

		End Try
		cbVoice.Items.Clear()
		' "Default" is always item 0. The test code treats it as "do not call SelectVoice", so the
		' synthesizer keeps its own default voice.
		cbVoice.Items.Add("Default")
		If voices Is Nothing = False Then
			For Each v In voices
				If v IsNot Nothing Then
					If v.VoiceInfo.Name Is Nothing = False Then
						If v.VoiceInfo.Name <> "" Then
							cbVoice.Items.Add(v.VoiceInfo.Name)
						End If
					End If
				End If
			Next
		End If
		tspVoices.Dispose()
		tspVoices = Nothing
		If AddNew = True Then
			Text = "Add Speak text action"
			cbVoice.SelectedIndex = 0
		Else
			Text = "Edit Speak text action"
			txtText.Text = SpeakTextAction.Text
			cbVoice.Text = SpeakTextAction.Voice
			nudSpeed.Value = SpeakTextAction.Speed
			tbVolume.Value = SpeakTextAction.Volume
			cbSynch.Checked = SpeakTextAction.Sync
			txtSoundDevice.Text = SpeakTextAction.SoundDevice

		End If
		txtText.ContextMenu = Nothing
		txtSoundDevice.ContextMenu = Nothing
		ctmPlaceHolders.Items.Clear()
		' The placeholder menu is also rebuilt on every Opening. PlaceHoldersSubMenu_clicked
		' handles clicks on submenu items.
		FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
	End Sub

	Private Sub btnSpeakTest_Click(sender As Object, e As EventArgs) Handles btnSpeakTest.Click
		' The caption is the only play-state flag: "Stop!" means a test is running and this click
		' stops it.
		If btnSpeakTest.Text = "Stop!" Then
			If wavePlayer Is Nothing = False Then
				Try
					RemoveHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
				Catch ex As Exception

				End Try
				wavePlayer.Stop()
				wavePlayer.Dispose()
				wavePlayer = Nothing
			Else
				Try
					speaker.SpeakAsyncCancelAll()
				Catch ex As Exception

				End Try
			End If
			btnSpeakTest.Text = "Test"
		Else
			If speaker Is Nothing = False Then
				' The previous synthesizer is discarded so output target, voice and handlers from
				' an earlier test do not carry over.
				RemoveHandler speaker.SpeakCompleted, AddressOf SpeakCompleted
				speaker.Dispose()
			End If
			speaker = New SpeechSynthesizer
			' An empty, "0" or non-numeric device field takes the default-device branch below. For
			' example, "2" takes this branch.
			If txtSoundDevice.Text <> "" And txtSoundDevice.Text <> "0" And IsNumeric(txtSoundDevice.Text) = True Then
				Dim speakStream As New System.IO.MemoryStream
				' The device number is 1-based. With 2 devices, 2 passes and 3 is rejected.
				If WaveOut.DeviceCount < CInt(txtSoundDevice.Text) Then
					MsgBox("Error: Sound Device number is higher than available sound devices", vbCritical, "VoiceMacro - Error")
					Exit Sub
				End If
				btnSpeakTest.Text = "Stop!"
				If speaker Is Nothing = True Then
					speaker = New SpeechSynthesizer
				End If
				Try
					speaker.Rate = Convert.ToInt32(nudSpeed.Value)
					speaker.Volume = tbVolume.Value
					' This format must match the WaveFormat given to RawSourceWaveStream below
					' (44100 Hz, 16-bit, mono), since the stream holds raw samples with no header.
					speaker.SetOutputToAudioStream(speakStream, New Speech.AudioFormat.SpeechAudioFormatInfo(44100, Speech.AudioFormat.AudioBitsPerSample.Sixteen, Speech.AudioFormat.AudioChannel.Mono))
					If cbVoice.Text <> "Default" Then
						speaker.SelectVoice(cbVoice.Text)
					End If
				Catch ex As Exception
					MsgBox("Error trying to set text to speech voice:" & Chr(13) & Chr(10) & ex.Message.ToString)
					btnSpeakTest.Text = "Test"
					Exit Sub
				End Try
				' Semicolons separate alternative texts; one part is picked via GetRandom per
				' test. Each part is treated as SSML only if it starts with an XML or speak
				' declaration.
				If txtText.Text.Contains(";") Then
					Dim parts = txtText.Text.Split(";")
					Dim curtext = parts(GetRandom(0, parts.Length - 1))
					If curtext.StartsWith("<?xml version=") Or curtext.StartsWith("<speak version=") Then
						Try
							speaker.SpeakSsml(curtext)
						Catch ex As Exception
							MsgBox("Error: XML content not valid." & Chr(13) & Chr(10) & ex.Message.ToString)
							btnSpeakTest.Text = "Test"
							Exit Sub
						End Try
					Else
						' Speak blocks until the whole utterance is written to speakStream, so the
						' stream is complete before playback starts.
						speaker.Speak(curtext)
					End If
				Else
					If txtText.Text.StartsWith("<?xml version=") Or txtText.Text.StartsWith("<speak version=") Then
						Try
							speaker.SpeakSsml(txtText.Text)
						Catch ex As Exception
							MsgBox("Error: XML content not valid." & Chr(13) & Chr(10) & ex.Message.ToString)
							btnSpeakTest.Text = "Test"
							Exit Sub
						End Try
					Else
						speaker.Speak(txtText.Text)
					End If
				End If
				AddHandler speaker.SpeakCompleted, AddressOf SpeakCompleted
				Try
					speakStream.Flush()
					' After speaking, the position is at the end of the stream; it is rewound so
					' the wave source reads from the first sample.
					speakStream.Seek(0, System.IO.SeekOrigin.Begin)
					waveSource = New NAudio.Wave.RawSourceWaveStream(speakStream, New NAudio.Wave.WaveFormat(44100, 16, 1))
					wavePlayer = New NAudio.Wave.WaveOut
					' Converts the 1-based entry to the 0-based WaveOut index, for example "2"
					' becomes device 1.
					wavePlayer.DeviceNumber = CInt(txtSoundDevice.Text) - 1
					wavePlayer.Init(waveSource)
					AddHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
					wavePlayer.Play()
				Catch ex As Exception
					MsgBox("Error trying to play on sound device:" & Chr(13) & Chr(10) & ex.Message.ToString)
					btnSpeakTest.Text = "Test"
					' On failure the partly built player is unhooked and released, and the caption
					' is reset so the next click starts a new test.
					If wavePlayer Is Nothing = False Then
						RemoveHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
						wavePlayer.Dispose()
						wavePlayer = Nothing
					End If
					waveSource = Nothing

				End Try
			Else
				btnSpeakTest.Text = "Stop!"
				If speaker Is Nothing = True Then
					speaker = New SpeechSynthesizer
				End If
				Try
					speaker.Rate = Convert.ToInt32(nudSpeed.Value)
					speaker.Volume = tbVolume.Value
					' The default-device branch plays directly and asynchronously, with no NAudio
					' objects involved. Stopping goes through SpeakAsyncCancelAll.
					speaker.SetOutputToDefaultAudioDevice()
					If cbVoice.Text <> "Default" Then
						speaker.SelectVoice(cbVoice.Text)
					End If
				Catch ex As Exception
					MsgBox("Error trying to set text to speech voice:" & Chr(13) & Chr(10) & ex.Message.ToString)
					btnSpeakTest.Text = "Test"
					Exit Sub
				End Try
				If txtText.Text.Contains(";") Then
					Dim parts = txtText.Text.Split(";")
					Dim curtext = parts(GetRandom(0, parts.Length - 1))
					If curtext.StartsWith("<?xml version=") Or curtext.StartsWith("<speak version=") Then
						Try
							speaker.SpeakSsmlAsync(curtext)
						Catch ex As Exception
							MsgBox("Error: XML content not valid." & Chr(13) & Chr(10) & ex.Message.ToString)
							btnSpeakTest.Text = "Test"
							Exit Sub
						End Try
					Else
						speaker.SpeakAsync(curtext)
					End If
				Else
					If txtText.Text.StartsWith("<?xml version=") Or txtText.Text.StartsWith("<speak version=") Then
						Try
							speaker.SpeakSsmlAsync(txtText.Text)
						Catch ex As Exception
							MsgBox("Error: XML content not valid." & Chr(13) & Chr(10) & ex.Message.ToString)
							btnSpeakTest.Text = "Test"
							Exit Sub
						End Try
					Else
						speaker.SpeakAsync(txtText.Text)
					End If
				End If
				AddHandler speaker.SpeakCompleted, AddressOf SpeakCompleted
			End If
		End If
	End Sub

	Private Sub SpeakCompleted(sender As Object, e As SpeakCompletedEventArgs)
		' Resets the caption when asynchronous speech ends or is cancelled. It also unhooks itself
		' so the handler is not attached twice.
		btnSpeakTest.Text = "Test"
		Try
			RemoveHandler speaker.SpeakCompleted, AddressOf SpeakCompleted
		Catch ex As Exception

		End Try
	End Sub

	Private Sub PlayBackStopped(sender As Object, e As StoppedEventArgs)
		Try
			RemoveHandler wavePlayer.PlaybackStopped, AddressOf PlayBackStopped
		Catch ex As Exception

		End Try
		' If the caption is already "Test", the test was already reset, so only the unhooking
		' above is done.
		If btnSpeakTest.Text = "Test" Then

		Else
			btnSpeakTest.Text = "Test"
			If wavePlayer Is Nothing = False Then
				wavePlayer.Stop()
				wavePlayer.Dispose()
				wavePlayer = Nothing
			End If
			waveSource = Nothing
		End If
	End Sub

	''' <summary>
	''' Focusing on mouse down lets the Focused checks in the placeholder handlers pick this box as
	''' the insert target.
	''' </summary>
	Private Sub txtText_MouseDown(sender As Object, e As MouseEventArgs) Handles txtText.MouseDown
		txtText.Focus()
	End Sub

	Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
		' The placeholder is inserted into whichever text box currently has focus. If neither has
		' focus, the click does nothing.
		If txtText.Focused Then
			HandleTextBoxCTM(txtText, e.ClickedItem.Tag, e.ClickedItem.Text)
		ElseIf txtSoundDevice.Focused Then
			HandleTextBoxCTM(txtSoundDevice, e.ClickedItem.Tag, e.ClickedItem.Text)
		End If
	End Sub

	Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
		If txtText.Focused Then
			HandleTextBoxCTM(txtText, sender.Tag, sender.Text)
		ElseIf txtSoundDevice.Focused Then
			HandleTextBoxCTM(txtSoundDevice, sender.Tag, sender.Text)
		End If
	End Sub

	Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
		' Focusing the control that opened the menu makes the Focused checks in the click handlers
		' target it.
		ctmPlaceHolders.SourceControl.Focus()
		ctmPlaceHolders.Items.Clear()
		FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
	End Sub

	Private Sub txtText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtText.KeyDown
		If e.Control And e.KeyCode = Keys.A Then
			If txtText.Focused Then
				txtText.SelectAll()
			ElseIf txtSoundDevice.Focused Then
				txtSoundDevice.SelectAll()
			End If
			' Suppressing the key press keeps Ctrl+A from reaching the text box as a typed
			' character after selecting all.
			e.SuppressKeyPress = True
			e.Handled = True
		End If
	End Sub

	Private Sub tbVolume_ValueChanged(sender As Object, e As EventArgs) Handles tbVolume.ValueChanged
		' The trackbar value is shown as a percent and is passed unchanged to
		' SpeechSynthesizer.Volume, whose range is 0 to 100.
		ToolTip1.SetToolTip(tbVolume, "Volume (" & tbVolume.Value.ToString & "%)")
	End Sub

	Private Sub llSSML_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llSSML.LinkClicked
		Try
			' Opens the SSML reference page in the default browser. A failure to start the browser
			' is ignored.
			System.Diagnostics.Process.Start("https://msdn.microsoft.com/en-us/library/jj127898.aspx")
		Catch ex As Exception

		End Try
	End Sub

End Class
