' Lets the user pick a speech recognizer and tune word and dictation weights, the confidence
' threshold, a failure sound and four timeouts, and writes them into Main._AppConfig only when OK
' finds a matching engine. OK matches the combo box text against the desktop recognizers from
' System.Speech, then against the Microsoft.Speech server recognizers unless
' Main.NoServerSpeechEngine is set. On a match it copies every setting, restarts recognition if
' profiles are loaded and starts the config save timer. Cancel reloads the controls from the
' stored config, and the slider handlers keep their percent labels current.
Option Explicit On

Imports System.Windows.Forms
Imports Speech = System.Speech.Recognition
Imports Server = Microsoft.Speech.Recognition

Public Class RecognizerConfig

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Desktop engines are searched first, so a description found in both lists always selects
        ' the desktop engine with serverRecognizer set to False.
        For Each r As Object In Speech.SpeechRecognitionEngine.InstalledRecognizers
            If r.Description = cbSprecEngine.Text Then
                Main.currentEngineCulti = r.Culture.IetfLanguageTag
                Main._AppConfig.RecognizerEngine = r.Description
                ' Sliders hold whole percents that are stored as fractions, for example 50 becomes
                ' 0.5; Cancel multiplies by 100 to reverse this.
                Main._AppConfig.WordWeight = tbWordlist.Value / 100
                Main._AppConfig.DictWeight = tbDict.Value / 100
                ' A threshold of 0 is shown as "(off)" by tbThresh_ValueChanged.
                Main._AppConfig.ConfidentThres = CShort(tbThresh.Value)
                Main._AppConfig.ProcessFailed = cbProcessFail.Checked
                Main._AppConfig.SoundRecognizerFailed = txtNotRecognizedSoundFile.Text
                Main._AppConfig.BabbleTimeout = Convert.ToInt32(nudBabbleTimeout.Value)
                Main._AppConfig.InitialSilenceTimeout = Convert.ToInt32(nudInitialSilenceTimeout.Value)
                Main._AppConfig.EndSilenceTimeout = Convert.ToInt32(nudEndSilenceTimeout.Value)
                Main._AppConfig.EndSilenceTimeoutAmbiguous = Convert.ToInt32(nudEndSilenceTimeoutAmb.Value)
                ' The engine is rebuilt only when profiles exist; serverRecognizer is changed
                ' between removal and start, so the new value is already set when
                ' StartRecognizer(True) runs.
                If Main._Profiles IsNot Nothing AndAlso Main._Profiles.Length > 0 Then
                    Main.RemoveRecognizer(False)
                    Main.serverRecognizer = False
                    Main.StartRecognizer(True)
                End If
                Main.TimerSaveConfigStart()
                Me.Close()
                ' Leaving here skips the server search, so the desktop match is final.
                Exit Sub
            End If
        Next r

        ' If neither list holds the selected description, nothing is saved and the dialog stays
        ' open.
        If Not Main.NoServerSpeechEngine Then
            For Each r In Server.SpeechRecognitionEngine.InstalledRecognizers
                If r.Description = cbSprecEngine.Text Then
                    Main.currentEngineCulti = r.Culture.IetfLanguageTag
                    Main._AppConfig.RecognizerEngine = r.Description
                    Main._AppConfig.WordWeight = tbWordlist.Value / 100
                    Main._AppConfig.DictWeight = tbDict.Value / 100
                    Main._AppConfig.ConfidentThres = CShort(tbThresh.Value)
                    Main._AppConfig.ProcessFailed = cbProcessFail.Checked
                    Main._AppConfig.SoundRecognizerFailed = txtNotRecognizedSoundFile.Text
                    Main._AppConfig.BabbleTimeout = Convert.ToInt32(nudBabbleTimeout.Value)
                    Main._AppConfig.InitialSilenceTimeout = Convert.ToInt32(nudInitialSilenceTimeout.Value)
                    Main._AppConfig.EndSilenceTimeout = Convert.ToInt32(nudEndSilenceTimeout.Value)
                    Main._AppConfig.EndSilenceTimeoutAmbiguous = Convert.ToInt32(nudEndSilenceTimeoutAmb.Value)
                    If Main._Profiles IsNot Nothing AndAlso Main._Profiles.Length > 0 Then
                        Main.RemoveRecognizer(False)
                        Main.serverRecognizer = True
                        Main.StartRecognizer(True)
                    End If
                    Main.TimerSaveConfigStart()
                    Me.Close()
                    ' Ending the loop also ends the handler, since nothing follows it.
                    Exit For
                End If
            Next r
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Reverting the controls means a later showing of this form displays the saved values
        ' rather than the abandoned edits; setting the slider values also fires their ValueChanged
        ' handlers, which refresh the labels.
        Me.cbSprecEngine.Text = Main._AppConfig.RecognizerEngine
        Me.tbWordlist.Value = CInt(Main._AppConfig.WordWeight * 100)
        Me.tbDict.Value = CInt(Main._AppConfig.DictWeight * 100)
        Me.tbThresh.Value = Main._AppConfig.ConfidentThres
        Me.cbProcessFail.Checked = Main._AppConfig.ProcessFailed
        Me.txtNotRecognizedSoundFile.Text = Main._AppConfig.SoundRecognizerFailed
        Me.nudBabbleTimeout.Value = Main._AppConfig.BabbleTimeout
        Me.nudInitialSilenceTimeout.Value = Main._AppConfig.InitialSilenceTimeout
        Me.nudEndSilenceTimeout.Value = Main._AppConfig.EndSilenceTimeout
        Me.nudEndSilenceTimeoutAmb.Value = Main._AppConfig.EndSilenceTimeoutAmbiguous
        Me.Close()
    End Sub

    Private Sub tbThresh_ValueChanged(sender As Object, e As EventArgs) Handles tbThresh.ValueChanged
        ' Any positive value is shown as a percent, for example 20 gives "20%"; 0 shows "(off)".
        If tbThresh.Value > 0 Then Me.lblThres.Text = CStr(tbThresh.Value) & "%" Else lblThres.Text = "(off)"
    End Sub

    Private Sub tbWordlist_ValueChanged(sender As Object, e As EventArgs) Handles tbWordlist.ValueChanged
        Me.lblWordlist.Text = CStr(tbWordlist.Value) & "%"
    End Sub

    Private Sub tbDict_ValueChanged(sender As Object, e As EventArgs) Handles tbDict.ValueChanged
        Me.lblDict.Text = CStr(tbDict.Value) & "%"
    End Sub

    Private Sub btnDefaults_Click(sender As Object, e As EventArgs) Handles btnDefaults.Click
        ' Only the visible tab is reset: the first tab restores the weights and threshold, any
        ' other tab restores the four timeouts.
        If TabControl1.SelectedTab Is TabControl1.TabPages.Item(0) Then
            Me.tbDict.Value = 50
            Me.tbWordlist.Value = 100
            Me.tbThresh.Value = 20
        Else
            nudBabbleTimeout.Value = 50
            nudInitialSilenceTimeout.Value = 5
            nudEndSilenceTimeout.Value = 50
            nudEndSilenceTimeoutAmb.Value = 50
        End If
    End Sub

    Private Sub btnConfigAudio_Click(sender As Object, e As EventArgs) Handles btnConfigAudio.Click
        ' default dlg for Audio Input (recording tab of Sound config panel)
        Try
            ' Any failure to start the process is caught and ignored, so the dialog keeps working.
            Dim p As New Process
            p.StartInfo.FileName = Environment.SystemDirectory & "\rundll32.exe"
            p.StartInfo.Arguments = Environment.SystemDirectory & "\shell32.dll,Control_RunDLL " & Environment.SystemDirectory & "\mmsys.cpl,,recording"
            p.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnNotRecognizedSound_Click(sender As Object, e As EventArgs) Handles btnNotRecognizedSound.Click
        ' Only an OK result replaces the path; it is saved to the config only when the form's OK
        ' button is pressed.
        Dim diag = OpenFileDialog1.ShowDialog(Me)
        If diag = Windows.Forms.DialogResult.OK Then
            Me.txtNotRecognizedSoundFile.Text = OpenFileDialog1.FileName
        End If
    End Sub
End Class
