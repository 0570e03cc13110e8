' Holds the state for one run of a macro. The constructor copies the action list and every run
' setting passed in from the Main form into private fields. The remaining fields are working state
' for the run. Dispose frees the speech synthesizer and any UI form the run created.
Imports System.Windows.Forms

Partial Public Class ExecuteMacro
    Implements IDisposable

    'VARIABLES:
    Dim f As Main
    Dim MacroActions() As Main.MacroAction
    Dim Repeat As Long
    Dim OnlyIfTargetWinActive As Boolean
    Dim ActivateTargetWin As Boolean
    Dim TargetWindow As String
    Dim TargetExe As String
    Dim CommandIndex As Integer
    Dim ProfileName As String
    Dim MacroName As String
    Dim GUIDP As String
    Dim GUID As String
    Dim RotateIndex As Integer

    Dim ToggleState As Integer
    ''' <summary>
    ''' The "en-US" default is always replaced by the constructor's culture argument.
    ''' </summary>
    Dim currentEngineCulti As String = "en-US"
    Dim serverRecognizer As Boolean = False
    Dim ActivatedBy As Short
    Dim StartFrom As Integer
    Dim RecCommand As String
    Dim Prefix As String
    Dim Suffix As String
    Dim WaitingThread As String
    Dim Repbck As Boolean

#Region "Misc Declarations"
    Private Variables_l() As _variables
    Private FirstMouseActionDone As Boolean = False
    Private OldPos As New Drawing.Point(0, 0)
    Private LastLoopIndex As Integer = 0
    Private Loops() As Looper = Nothing
    Private Repeats As Long
    Private IfIters() As Boolean

    Dim LastSetPos As New Drawing.Point
    Private ErrorLevel As String
    Private DialogResult As String
    Private CurrentIndex As Long
    Dim speaker As System.Speech.Synthesis.SpeechSynthesizer
    Private stopparsing As Boolean = False
    Private currentvariablename As String = ""
#End Region

    Private ShowUIForm As Form = Nothing
    Private FormInitializing As Boolean = True
    Private formCloseHandleFormButton As Boolean = False
    Private _openwins As List(Of OpenWins)


    Public Sub New(ByRef _f As Main, ByVal MacroActions() As Main.MacroAction, ByVal _Repeat As Long, _Repbck As Boolean, ByVal _OnlyIfTargetWinActive As Boolean, ByVal _ActivateTargetWin As Boolean, ByVal _TargetWindow As String, ByVal _TargetExe As String, ByVal _CommandIndex As Integer, ByVal _ProfileName As String, ByVal _MacroName As String, ByVal _GUIDP As String, ByVal _GUID As String, ByVal _RotateIndex As Integer, ByVal _ToggleState As Boolean, ByVal _currentEngineCulti As String, ByVal serverRecognizer As Boolean, ByVal _ActivatedBy As Short, ByVal _startFrom As Integer, ByVal _RecCommand As String, ByVal _Prefix As String, ByVal _Suffix As String, ByVal _WaitingThread As String)
        ' Clone gives this run its own array, so reassigning slots in the caller's array
        ' afterwards does not change what runs; the copy is shallow.
        Me.MacroActions = MacroActions.Clone
        Repeat = _Repeat
        Repbck = _Repbck
        OnlyIfTargetWinActive = _OnlyIfTargetWinActive
        ActivateTargetWin = _ActivateTargetWin
        TargetWindow = _TargetWindow
        TargetExe = _TargetExe
        CommandIndex = _CommandIndex
        ProfileName = _ProfileName
        MacroName = _MacroName
        GUIDP = _GUIDP
        GUID = _GUID
        RotateIndex = _RotateIndex
        ' In VB, CInt(True) is -1 and CInt(False) is 0.
        ToggleState = CInt(_ToggleState)
        ' After this increment, True becomes 0 and False becomes 1 (for example, -1 + 1 = 0).
        ToggleState += 1
        currentEngineCulti = _currentEngineCulti
        ' The parameter has the same name as the field, so Me. is needed; without it the parameter
        ' would be assigned to itself.
        Me.serverRecognizer = serverRecognizer
        ActivatedBy = _ActivatedBy
        StartFrom = _startFrom
        RecCommand = _RecCommand
        Prefix = _Prefix
        Suffix = _Suffix
        WaitingThread = _WaitingThread
        f = _f
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Managed members are released only when disposing is True, which is the path taken by the
    ''' public Dispose.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                If speaker IsNot Nothing Then
                    ' Queued speech is cancelled before Dispose so nothing is still playing when
                    ' the synthesizer goes away.
                    speaker.SpeakAsyncCancelAll()
                    speaker.Dispose()
                    speaker = Nothing
                End If
                If ShowUIForm IsNot Nothing AndAlso Not ShowUIForm.IsDisposed Then ShowUIForm.Dispose()
                ShowUIForm = Nothing
            End If
            ' The flag is set on either path, so any later call does nothing.
            disposedValue = True
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the garbage collector not to run a finalizer for this object, since its cleanup is
        ' already done.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
