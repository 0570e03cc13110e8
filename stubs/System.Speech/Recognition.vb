' Stand-in for System.Speech.Recognition and, compiled into Microsoft.Speech.dll with SERVER set, for
' Microsoft.Speech.Recognition (which lists one engine of its own and has no dictation). The engine
' hears the file or FIFO named by STUB_SPEECH_INPUT instead of a microphone: while it recognizes, each
' line appended there is one utterance. A line equal (case-insensitively) to a phrase of a loaded
' grammar is recognized as the grammar writes it; otherwise a loaded DictationGrammar takes the text;
' otherwise it is rejected. "0.4|open door" is heard with a confidence of 0.4 (default 1, rejected 0).
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.IO
Imports System.Threading

Namespace Recognition

    Public Enum RecognizeMode
        [Single]
        Multiple
    End Enum

    Public Class RecognizerInfo
        Public ReadOnly Property Description As String
        Public ReadOnly Property Culture As CultureInfo

        Friend Sub New(culture As CultureInfo)
            Me.Culture = culture
#If SERVER Then
            Description = "Stand-in Server Speech Recognizer (" & culture.EnglishName & ")"
#Else
            Description = "Stand-in Speech Recognizer (" & culture.EnglishName & ")"
#End If
        End Sub
    End Class

    Public Class Choices
        Friend ReadOnly Alternatives As New List(Of String)

        Public Sub New(ParamArray phrases As String())
            Add(phrases)
        End Sub

        Public Sub Add(ParamArray phrases As String())
            Alternatives.AddRange(phrases)
        End Sub
    End Class

    Public Class GrammarBuilder
        ' Every word sequence the builder accepts, as written.
        Friend Phrases As New List(Of String) From {""}

        Public Sub New(Optional part As GrammarBuilder = Nothing)
            If part IsNot Nothing Then Append(part)
        End Sub

        ' A part repeated minRepeat to maxRepeat times: (x, 0, 1) makes it optional.
        Public Sub Append(part As GrammarBuilder, Optional minRepeat As Integer = 1, Optional maxRepeat As Integer = 1)
            Dim result As New List(Of String)
            Dim repeated As New List(Of String) From {""}
            For n = 0 To maxRepeat
                If n >= minRepeat Then result.AddRange(From head In Phrases, tail In repeated Select Words(head & " " & tail))
                repeated = (From head In repeated, tail In part.Phrases Select Words(head & " " & tail)).ToList()
            Next
            Phrases = result.Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        End Sub

        Public Shared Widening Operator CType(phrase As String) As GrammarBuilder
            Return New GrammarBuilder With {.Phrases = New List(Of String) From {Words(phrase)}}
        End Operator

        Public Shared Widening Operator CType(choices As Choices) As GrammarBuilder
            Return New GrammarBuilder With {.Phrases = choices.Alternatives.Select(AddressOf Words).ToList()}
        End Operator

        ' The text with its words separated by single spaces.
        Friend Shared Function Words(text As String) As String
            Return String.Join(" ", text.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
        End Function
    End Class

    Public Class Grammar
        Public Property Name As String = ""
        Public Property Weight As Single = 1
        ' Nothing for dictation, which takes any text.
        Friend ReadOnly Phrases As List(Of String)

        Public Sub New(builder As GrammarBuilder)
            Phrases = builder.Phrases.ToList()
        End Sub

        Friend Sub New()
        End Sub
    End Class

#If Not SERVER Then
    Public Class DictationGrammar
        Inherits Grammar
    End Class
#End If

    Public Class RecognitionResult
        Public ReadOnly Property Text As String
        Public ReadOnly Property Confidence As Single
        Public ReadOnly Property Grammar As Grammar

        Friend Sub New(text As String, confidence As Single, grammar As Grammar)
            Me.Text = text
            Me.Confidence = confidence
            Me.Grammar = grammar
        End Sub
    End Class

    Public Class RecognitionEventArgs
        Inherits EventArgs
        Public ReadOnly Property Result As RecognitionResult

        Friend Sub New(result As RecognitionResult)
            Me.Result = result
        End Sub
    End Class

    Public Class SpeechRecognizedEventArgs
        Inherits RecognitionEventArgs
        Friend Sub New(result As RecognitionResult)
            MyBase.New(result)
        End Sub
    End Class

    Public Class SpeechRecognitionRejectedEventArgs
        Inherits RecognitionEventArgs
        Friend Sub New(result As RecognitionResult)
            MyBase.New(result)
        End Sub
    End Class

    Public Class AudioLevelUpdatedEventArgs
        Inherits EventArgs
        Public ReadOnly Property AudioLevel As Integer

        Friend Sub New(level As Integer)
            AudioLevel = level
        End Sub
    End Class

    Public Class SpeechRecognitionEngine
        Implements IDisposable

        ''' <summary>
        ''' Only these three events exist in this stub; System.Speech also raises SpeechDetected,
        ''' SpeechHypothesized and RecognizeCompleted, which no handler here can receive.
        ''' </summary>
        Public Event SpeechRecognized As EventHandler(Of SpeechRecognizedEventArgs)
        Public Event SpeechRecognitionRejected As EventHandler(Of SpeechRecognitionRejectedEventArgs)
        Public Event AudioLevelUpdated As EventHandler(Of AudioLevelUpdatedEventArgs)

        Public ReadOnly Property RecognizerInfo As RecognizerInfo
        ' Kept only: utterances arrive whole.
        Public Property BabbleTimeout As TimeSpan
        Public Property InitialSilenceTimeout As TimeSpan
        Public Property EndSilenceTimeout As TimeSpan
        Public Property EndSilenceTimeoutAmbiguous As TimeSpan

        Private ReadOnly grammars As New List(Of Grammar)
        Private hasInput As Boolean
        Private mode As RecognizeMode
        Private context As SynchronizationContext

        ' The engines recognizing now, and the one thread that reads STUB_SPEECH_INPUT for them all.
        Private Shared ReadOnly listeners As New List(Of SpeechRecognitionEngine)
        Private Shared reader As Thread

        Public Shared Function InstalledRecognizers() As ReadOnlyCollection(Of RecognizerInfo)
            ' Always one en-US recognizer in this stub, unlike System.Speech, which lists the
            ' recognizers installed on the machine, so the culture constructor finds none for any
            ' other culture.
            Return Array.AsReadOnly({New RecognizerInfo(New CultureInfo("en-US"))})
        End Function

        Public Sub New()
            Me.New(InstalledRecognizers.FirstOrDefault())
        End Sub

        Public Sub New(culture As CultureInfo)
            Me.New(InstalledRecognizers.FirstOrDefault(Function(r) r.Culture.Name = culture.Name))
        End Sub

        Public Sub New(recognizerInfo As RecognizerInfo)
            If recognizerInfo Is Nothing Then Throw New ArgumentException("No recognizer of the required ID found.")
            Me.RecognizerInfo = recognizerInfo
        End Sub

        Public Sub SetInputToDefaultAudioDevice()
            ' Opens no audio device in this stub and only marks input as set, unlike
            ' System.Speech, which listens to the default microphone.
            hasInput = True
        End Sub

        Public Sub LoadGrammar(grammar As Grammar)
            SyncLock grammars
                grammars.Add(grammar)
            End SyncLock
        End Sub

        Public Sub UnloadAllGrammars()
            SyncLock grammars
                grammars.Clear()
            End SyncLock
        End Sub

        Public Sub RecognizeAsync(Optional mode As RecognizeMode = RecognizeMode.Single)
            If Not hasInput Then Throw New InvalidOperationException("Cannot perform this operation while the recognizer is doing recognition without input set.")
            If grammars.Count = 0 Then Throw New InvalidOperationException("At least one grammar must be loaded before doing a recognition.")
            Me.mode = mode
            context = SynchronizationContext.Current
            SyncLock listeners
                If listeners.Contains(Me) Then Throw New InvalidOperationException("Cannot perform this operation while the recognizer is doing recognition.")
                listeners.Add(Me)
                If reader Is Nothing Then
                    reader = New Thread(AddressOf ReadInput) With {.IsBackground = True, .Name = "STUB_SPEECH_INPUT"}
                    reader.Start()
                End If
            End SyncLock
        End Sub

        Public Sub RecognizeAsyncCancel()
            SyncLock listeners
                listeners.Remove(Me)
            End SyncLock
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RecognizeAsyncCancel()
            UnloadAllGrammars()
        End Sub

        ' Tail-follows the input from where it ends at the first start (a FIFO is reopened after each
        ' writer), so only lines written while some engine recognizes are heard.
        Private Shared Sub ReadInput()
            Dim path = Environment.GetEnvironmentVariable("STUB_SPEECH_INPUT")
            If String.IsNullOrEmpty(path) Then Return
            Dim skipOld = File.Exists(path)
            Dim line As New System.Text.StringBuilder
            Dim buffer(4095) As Char
            Do
                Try
                    Using stream As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), text As New StreamReader(stream)
                        If skipOld AndAlso stream.CanSeek Then stream.Seek(0, SeekOrigin.End)
                        skipOld = False
                        Do
                            Dim n = text.Read(buffer, 0, buffer.Length)
                            If n = 0 Then
                                If Not stream.CanSeek Then Exit Do
                                If stream.Length < stream.Position Then stream.Position = 0 : text.DiscardBufferedData()
                                Thread.Sleep(50)
                            End If
                            For i = 0 To n - 1
                                If buffer(i) <> ControlChars.Lf Then
                                    line.Append(buffer(i))
                                Else
                                    Dim engines As SpeechRecognitionEngine()
                                    SyncLock listeners
                                        engines = listeners.ToArray()
                                    End SyncLock
                                    For Each engine In engines
                                        engine.Hear(line.ToString())
                                    Next
                                    line.Clear()
                                End If
                            Next
                        Loop
                    End Using
                Catch ex As IOException
                    skipOld = False
                    Thread.Sleep(200)
                End Try
            Loop
        End Sub

        Private Sub Hear(utterance As String)
            Dim confidence As Single = -1
            Dim bar = utterance.IndexOf("|"c)
            Dim given As Single
            If bar > 0 AndAlso Single.TryParse(utterance.Substring(0, bar), NumberStyles.Float, CultureInfo.InvariantCulture, given) Then
                confidence = given
                utterance = utterance.Substring(bar + 1)
            End If
            Dim spoken = GrammarBuilder.Words(utterance.Replace(ControlChars.Cr, " "))
            If spoken = "" Then Return
            Dim result As RecognitionResult = Nothing
            SyncLock grammars
                Dim loaded = grammars.OrderByDescending(Function(g) g.Weight).ToList()
                For Each g In loaded.Where(Function(x) x.Phrases IsNot Nothing)
                    Dim phrase = g.Phrases.FirstOrDefault(Function(p) String.Equals(p, spoken, StringComparison.OrdinalIgnoreCase))
                    If phrase IsNot Nothing Then result = New RecognitionResult(phrase, If(confidence < 0, 1, confidence), g) : Exit For
                Next
                Dim dictation = loaded.FirstOrDefault(Function(x) x.Phrases Is Nothing)
                If result Is Nothing AndAlso dictation IsNot Nothing Then result = New RecognitionResult(spoken, If(confidence < 0, 1, confidence), dictation)
            End SyncLock
            If mode = RecognizeMode.Single Then RecognizeAsyncCancel()
            Dim ctx = context
            ' The level is fixed at 50 for each utterance and 0 after it, unlike System.Speech,
            ' which reports the measured input level, 0 to 100, as audio arrives.
            Raise(ctx, Sub() RaiseEvent AudioLevelUpdated(Me, New AudioLevelUpdatedEventArgs(50)))
            If result IsNot Nothing Then
                Raise(ctx, Sub() RaiseEvent SpeechRecognized(Me, New SpeechRecognizedEventArgs(result)))
            Else
                Dim rejected As New RecognitionResult(spoken, Math.Max(confidence, 0), Nothing)
                Raise(ctx, Sub() RaiseEvent SpeechRecognitionRejected(Me, New SpeechRecognitionRejectedEventArgs(rejected)))
            End If
            Raise(ctx, Sub() RaiseEvent AudioLevelUpdated(Me, New AudioLevelUpdatedEventArgs(0)))
        End Sub

        ' On the context captured at RecognizeAsync, else on the reader thread.
        Private Shared Sub Raise(ctx As SynchronizationContext, action As Action)
            If ctx Is Nothing Then action() Else ctx.Post(Sub(state) action(), Nothing)
        End Sub
    End Class

End Namespace
