' Stand-in for System.Speech.Synthesis and System.Speech.AudioFormat: a synthesizer that speaks with
' espeak-ng (`espeak-ng --stdout`), or in silence of the same plausible length where espeak-ng is
' missing. Each text it speaks is appended to the file named by STUB_SPEECH_LOG, a line each. On the
' default device it stays Speaking as long as the speech lasts; into a stream it writes the PCM.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Threading
Imports System.Speech.AudioFormat

Namespace AudioFormat

    Public Enum AudioBitsPerSample
        Sixteen = 16
    End Enum

    Public Enum AudioChannel
        Mono = 1
    End Enum

    Public Class SpeechAudioFormatInfo
        Friend ReadOnly SamplesPerSecond As Integer

        Public Sub New(samplesPerSecond As Integer, bitsPerSample As AudioBitsPerSample, channel As AudioChannel)
            Me.SamplesPerSecond = samplesPerSecond
        End Sub
    End Class

End Namespace

Namespace Synthesis

    Public Enum SynthesizerState
        Ready
        Speaking
    End Enum

    Public Class VoiceInfo
        Public ReadOnly Property Name As String
        Friend ReadOnly EspeakVoice As String

        Friend Sub New(name As String, espeakVoice As String)
            Me.Name = name
            Me.EspeakVoice = espeakVoice
        End Sub
    End Class

    Public Class InstalledVoice
        Public ReadOnly Property VoiceInfo As VoiceInfo

        Friend Sub New(voice As VoiceInfo)
            VoiceInfo = voice
        End Sub
    End Class

    Public Class Prompt
        Friend Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Carries nothing in this stub; System.Speech's version tells whether the prompt was cancelled
    ''' and which Prompt finished.
    ''' </summary>
    Public Class SpeakCompletedEventArgs
        Inherits EventArgs
    End Class

    Public Class SpeechSynthesizer
        Implements IDisposable

        Public Event SpeakCompleted As EventHandler(Of SpeakCompletedEventArgs)
        ''' <summary>
        ''' Any value is kept in this stub, unlike System.Speech, which throws
        ''' ArgumentOutOfRangeException for a Rate outside -10..10 or a Volume outside 0..100.
        ''' </summary>
        Public Property Rate As Integer
        Public Property Volume As Integer = 100

        ''' <summary>
        ''' A fixed pair of voices here, unlike System.Speech, which lists the voices installed on
        ''' the machine.
        ''' </summary>
        Private Shared ReadOnly Voices As VoiceInfo() = {New VoiceInfo("Stand-in Voice (English US)", "en-us"), New VoiceInfo("Stand-in Voice (English GB)", "en-gb")}
        Private Shared ReadOnly LogLock As New Object
        Private voice As VoiceInfo = Voices(0)
        ' Nothing: the default device; a stream gets raw PCM.
        Private output As Stream
        Private outputRate As Integer
        ' Prompts spoken or queued; SpeakAsyncCancelAll moves on the generation, ending them.
        Private pending As Integer
        Private generation As Integer
        Private queue As Task = Task.FromResult(0)
        Private ReadOnly gate As New Object

        Public ReadOnly Property State As SynthesizerState
            Get
                Return If(pending > 0, SynthesizerState.Speaking, SynthesizerState.Ready)
            End Get
        End Property

        Public Function GetInstalledVoices() As ReadOnlyCollection(Of InstalledVoice)
            Return Array.AsReadOnly(Voices.Select(Function(v) New InstalledVoice(v)).ToArray())
        End Function

        Public Sub SelectVoice(name As String)
            Dim found = Voices.FirstOrDefault(Function(v) v.Name = name)
            If found Is Nothing Then Throw New ArgumentException("Cannot set voice. No matching voice is installed or the voice was disabled.", NameOf(name))
            voice = found
        End Sub

        Public Sub SetOutputToDefaultAudioDevice()
            output = Nothing
        End Sub

        Public Sub SetOutputToAudioStream(audioDestination As Stream, formatInfo As SpeechAudioFormatInfo)
            output = audioDestination
            outputRate = formatInfo.SamplesPerSecond
        End Sub

        Public Sub Speak(textToSpeak As String)
            Interlocked.Increment(pending)
            Try
                Say(textToSpeak, -1)
            Finally
                Interlocked.Decrement(pending)
            End Try
        End Sub

        Public Sub SpeakSsml(textToSpeak As String)
            Speak(SsmlText(textToSpeak))
        End Sub

        Public Function SpeakAsync(textToSpeak As String) As Prompt
            Dim ctx = SynchronizationContext.Current
            Interlocked.Increment(pending)
            SyncLock gate
                Dim mine = generation
                queue = queue.ContinueWith(Sub(previous)
                                               Try
                                                   If mine = generation Then Say(textToSpeak, mine)
                                               Finally
                                                   Interlocked.Decrement(pending)
                                               End Try
                                               Dim e As New SpeakCompletedEventArgs
                                               If ctx Is Nothing Then RaiseEvent SpeakCompleted(Me, e) Else ctx.Post(Sub(s) RaiseEvent SpeakCompleted(Me, e), Nothing)
                                           End Sub)
            End SyncLock
            ' A fresh Prompt unrelated to the speech; in System.Speech the returned Prompt tracks
            ' that speech, and its IsCompleted turns true when it is done.
            Return New Prompt
        End Function

        Public Function SpeakSsmlAsync(textToSpeak As String) As Prompt
            Return SpeakAsync(SsmlText(textToSpeak))
        End Function

        Public Sub SpeakAsyncCancelAll()
            SyncLock gate
                generation += 1
                Monitor.PulseAll(gate)
            End SyncLock
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            SpeakAsyncCancelAll()
        End Sub

        ' The words of an SSML document; malformed markup throws.
        Private Shared Function SsmlText(ssml As String) As String
            Dim doc As New Xml.XmlDocument
            doc.LoadXml(ssml)
            If doc.DocumentElement.LocalName <> "speak" Then Throw New FormatException("The SSML root element must be <speak>.")
            ' Only the text is spoken here, so SSML elements such as break or prosody have no
            ' effect, unlike System.Speech, which renders them.
            Return doc.DocumentElement.InnerText
        End Function

        ' Logs and renders the text, then writes it to the stream or lasts its length on the device
        ' (an asynchronous prompt ends early when its generation is cancelled; -1 is never).
        Private Sub Say(text As String, mine As Integer)
            Dim path = Environment.GetEnvironmentVariable("STUB_SPEECH_LOG")
            If Not String.IsNullOrEmpty(path) Then
                SyncLock LogLock
                    File.AppendAllText(path, text.Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ") & ControlChars.Lf)
                End SyncLock
            End If
            Dim sampleRate As Integer
            Dim samples = Render(text, sampleRate)
            If output IsNot Nothing Then
                Dim pcm = ToPcm(samples, sampleRate, outputRate)
                output.Write(pcm, 0, pcm.Length)
                Return
            End If
            Dim ends = DateTime.UtcNow.AddSeconds(samples.Length / sampleRate)
            SyncLock gate
                Do While DateTime.UtcNow < ends AndAlso (mine = -1 OrElse mine = generation)
                    Monitor.Wait(gate, TimeSpan.FromTicks(Math.Max(0, (ends - DateTime.UtcNow).Ticks)))
                Loop
            End SyncLock
        End Sub

        ' 16-bit mono samples of the text: espeak-ng's speech, or silence as long as speech at 175 words
        ' a minute, which Rate -10..10 makes three times slower .. three times faster.
        Private Function Render(text As String, ByRef sampleRate As Integer) As Short()
            Dim wpm = CInt(175 * Math.Pow(3, Rate / 10))
            Try
                Using p = Process.Start(New ProcessStartInfo("espeak-ng", "--stdout -s " & wpm & " -v " & voice.EspeakVoice) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
                    Dim bytes = System.Text.Encoding.UTF8.GetBytes(text)
                    p.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
                    p.StandardInput.Close()
                    Dim wav As New MemoryStream
                    p.StandardOutput.BaseStream.CopyTo(wav)
                    p.WaitForExit()
                    Dim data = wav.ToArray()
                    ' RIFF chunks from offset 12; the data chunk runs to the end of the output.
                    Dim pos = 12
                    Do While p.ExitCode = 0 AndAlso pos + 8 <= data.Length
                        If System.Text.Encoding.ASCII.GetString(data, pos, 4) = "data" Then
                            sampleRate = BitConverter.ToInt32(data, 24)
                            Dim samples((data.Length - pos - 8) \ 2 - 1) As Short
                            Buffer.BlockCopy(data, pos + 8, samples, 0, samples.Length * 2)
                            Return samples
                        End If
                        pos += 8 + BitConverter.ToInt32(data, pos + 4)
                    Loop
                End Using
            Catch ex As ComponentModel.Win32Exception
            End Try
            sampleRate = 22050
            Dim words = text.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Length
            Return New Short(CInt(words * 60 / wpm * sampleRate) - 1) {}
        End Function

        ' Resampled to the output rate, scaled by Volume, little-endian.
        Private Function ToPcm(samples As Short(), fromRate As Integer, toRate As Integer) As Byte()
            Dim count = CInt(CLng(samples.Length) * toRate \ fromRate)
            Dim scaled(count - 1) As Short
            For i = 0 To count - 1
                Dim at = i * CDbl(fromRate) / toRate
                Dim k = CInt(Math.Floor(at))
                Dim a As Double = samples(k), b As Double = samples(Math.Min(k + 1, samples.Length - 1))
                scaled(i) = CShort((a + (b - a) * (at - k)) * Volume / 100)
            Next
            Dim pcm(count * 2 - 1) As Byte
            Buffer.BlockCopy(scaled, 0, pcm, 0, pcm.Length)
            Return pcm
        End Function
    End Class

End Namespace
