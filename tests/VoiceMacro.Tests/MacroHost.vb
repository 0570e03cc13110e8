Imports System.IO
Imports System.Threading

''' <summary>
''' The program's main window, started once per test run as the program starts it (the default
''' instance, on an STA thread of its own running the message loop), with a private data folder.
''' Macros are added to its active profile and started through Main.ExecuteMacro. Main's data
''' is Shared, so these tests run alone; the window is closed when they are done.
''' </summary>
<CollectionDefinition("Main window", DisableParallelization:=True)>
Public Class MainWindowCollection
    Implements ICollectionFixture(Of MacroHost)
End Class

Public NotInheritable Class MacroHost
    Implements IDisposable
    Private Shared ReadOnly Gate As New Object
    Private Shared _form As Main
    Public Shared ReadOnly DataDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "vm-tests-" & Guid.NewGuid.ToString("N"))).FullName & Path.DirectorySeparatorChar

    Public Shared ReadOnly Property MainWin As Main
        Get
            SyncLock Gate
                If _form Is Nothing Then
                    Main.MyStartupPath = DataDir
                    Dim shown As New ManualResetEvent(False)
                    Dim ui As New Thread(Sub()
                                             Dim f As Main = Global.VoiceMacro.My.MyProject.Forms.Main
                                             AddHandler f.Shown, Sub() shown.Set()
                                             _form = f
                                             Application.Run(f)
                                         End Sub) With {.IsBackground = True}
                    ui.SetApartmentState(ApartmentState.STA)
                    ui.Start()
                    Assert.True(shown.WaitOne(60000), "main window did not start")
                End If
                Return _form
            End SyncLock
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        SyncLock Gate
            If _form IsNot Nothing AndAlso Not _form.IsDisposed Then _form.Invoke(New MethodInvoker(AddressOf _form.Close))
            _form = Nothing
        End SyncLock
    End Sub

    Public Shared Function OnUI(Of T)(ByVal fn As Func(Of T)) As T
        Return CType(MainWin.Invoke(fn), T)
    End Function

    Public Shared Sub OnUI(ByVal fn As Action)
        MainWin.Invoke(fn)
    End Sub

    ''' <summary>Puts the macro into the active profile (replacing one of the same GUID).</summary>
    Public Shared Function Add(ByVal actions As Main.MacroAction(), Optional ByVal guid As String = Nothing) As Main.Commands
        Dim cmd As New Main.Commands With {.GUID = If(guid, System.Guid.NewGuid.ToString), .RecocnitionText = "test " & .GUID, .Group = "", .MacroActions = actions}
        OnUI(Sub()
                 Dim p As Integer = MainWin.CurrentProfileIndex
                 Dim list As New List(Of Main.Commands)(If(Main._Profiles(p).Commands, New Main.Commands() {}))
                 list.RemoveAll(Function(c) c.GUID = cmd.GUID)
                 list.Add(cmd)
                 Main._Profiles(p).Commands = list.ToArray
             End Sub)
        Return cmd
    End Function

    ''' <summary>Starts the macro through Main.ExecuteMacro and waits until its thread has ended.</summary>
    Public Shared Sub Run(ByVal cmd As Main.Commands)
        WaitFor(OnUI(Function()
                         Assert.True(Main.ExecuteMacro(Main.GetActiveProfileGUID, cmd.GUID))
                         Return Modules.ExecuteTaskThread(Modules.ExecuteTaskThread.Count - 1)
                     End Function))
    End Sub

    Public Shared Sub WaitFor(ByVal th As Thread)
        Assert.True(th.Join(20000), "macro still running")
    End Sub

    Public Shared Function Var(ByVal name As String) As String
        Return Main.GetVariable(name, "")
    End Function

    ''' <summary>Waits up to 5 s for a condition that the UI thread brings about.</summary>
    Public Shared Function Eventually(ByVal cond As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(5)
        Do
            If OnUI(cond) Then Return True
            Thread.Sleep(50)
        Loop While Now < until
        Return False
    End Function

    ''' <summary>
    ''' A macro written one action a line ("|" between lines): set n=v, log t, loop n, endloop,
    ''' if c, elseif c, else, endif, on, off, rotate, endrotate, label x, goto x, ontimeout,
    ''' endontimeout, exit, exitloop, continue, wait title ms, pause ms.
    ''' </summary>
    Public Shared Function Parse(ByVal text As String) As Main.MacroAction()
        Dim l As New List(Of Main.MacroAction)
        For Each line As String In text.Split("|"c)
            line = line.Trim
            Dim sp As Integer = line.IndexOf(" "c)
            Dim op As String = If(sp < 0, line, line.Substring(0, sp))
            Dim arg As String = If(sp < 0, "", line.Substring(sp + 1))
            Dim a As New Main.MacroAction
            Select Case op
                Case "set"
                    a.MacroType = Main.MacroType.SetVariable
                    a.SetVariable.Name = arg.Substring(0, arg.IndexOf("="c))
                    a.SetVariable.Value = arg.Substring(arg.IndexOf("="c) + 1)
                Case "log" : a.MacroType = Main.MacroType.WriteToLog : a.WriteToLog.Text = arg : a.WriteToLog.Label = ""
                Case "loop", "endloop"
                    a.MacroType = Main.MacroType.Loop
                    a.LoopAction.LoopStartStop = op = "loop"
                    a.LoopAction.LoopCount = arg
                Case "if", "elseif"
                    a.MacroType = Main.MacroType.IfElseIf
                    a.IfElseIf.IfOrElseIf = op = "if"
                    a.IfElseIf.Condition = arg
                Case "else" : a.MacroType = Main.MacroType.ConditionElse
                Case "endif" : a.MacroType = Main.MacroType.ConditionEnd
                Case "on", "off" : a.MacroType = Main.MacroType.ToggleOnOff : a.Toggle.ToggleOnOff = If(op = "on", 1S, 0S)
                Case "rotate" : a.MacroType = Main.MacroType.Rotate
                Case "endrotate" : a.MacroType = Main.MacroType.RotateEnd
                Case "label" : a.MacroType = Main.MacroType.Label : a.Label = arg
                Case "goto" : a.MacroType = Main.MacroType.Goto : a.GotoLabel = arg
                Case "ontimeout" : a.MacroType = Main.MacroType.OnTimeOut
                Case "endontimeout" : a.MacroType = Main.MacroType.EndOnTimeOut
                Case "exit" : a.MacroType = Main.MacroType.ExitMacro
                Case "exitloop" : a.MacroType = Main.MacroType.ExitLoop
                Case "continue" : a.MacroType = Main.MacroType.ContinueLoop
                Case "wait"
                    a.MacroType = Main.MacroType.WaitForWindow
                    a.WaitForWindow.WindowName = arg.Substring(0, arg.LastIndexOf(" "c))
                    a.WaitForWindow.Timeout = CLng(arg.Substring(arg.LastIndexOf(" "c) + 1))
                    a.WaitForWindow.AbortTimeOut = True
                Case "pause" : a.MacroType = Main.MacroType.Pause : a.Pause = CLng(arg)
                Case Else : Throw New ArgumentException(line)
            End Select
            l.Add(a)
        Next
        Return l.ToArray
    End Function
End Class
