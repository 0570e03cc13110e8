' Activates or checks the macro's target window before a command runs. CheckTargetWindow is the
' entry point: when ActivateTargetWin is set it calls ActivateTargetWindow with TargetWindow,
' otherwise when OnlyIfTargetWinActive is set it calls CheckWindowActive, and on failure it
' reports a message to f. Both helpers treat TargetWindow as a semicolon-separated list of titles
' and TargetExe as an optional semicolon-separated list of process names compared without regard
' to case. GetActiveTitle supplies the active window's title, which is used to decide whether an
' activation attempt has taken effect.
Imports System.Threading
Imports System.Text
Imports System.Runtime.InteropServices

Partial Public Class ExecuteMacro
    Implements IDisposable

#Region "Command declare"
    ''' <summary>
    ''' Action codes (MacroAction.MacroType) as the runner names them. The codes Main handles share
    ''' one Case in Run(): 5 to 9, 10, 13, 14, 18 to 21, 23, 31, 59, 64 and 68.
    ''' </summary>
    Public Enum Commands As Integer
        keymanagement = 1
        mouseaction = 2
        pause = 3
        findwindowandactivate = 4
        [Private] = 5
        sortwindow = 9
        message = 10
        close = 11
        waitforwindow = 12
        sleep = 13
        pwrschm = 14
        killprocess = 15
        commandIDD = 18
        Analyzewave = 19
        commandDDD = 20
        commandDDE = 21
        runothermacro = 22
        commandDDF = 23
        changetargetwindow = 25
        changewindowtitle = 26
        resizemovewindow = 27
        changedisplaystyle = 28
        BlockInput = 30
        GetCurrentPosition = 31
        speechtotext = 40
        WriteToLog = 45
        OpenFileAction = 50
        PlaySound = 53
        SpeakText = 54
        inserttext = 55
        ClipboardCom = 56
        DialogCom = 57
        ShowOSD = 58
        passwordprompt = 59
        loopaction = 60
        toggleexitsafe = 62
        roundrobinstart = 63
        JoystickMove = 64
        roundrobinstop = 65
        intellicmdexit = 66
        exitsafe = 67
        JoystickButton = 68
        waitforpixel = 70
        GetKeyState = 80
        SendVirtualKeys = 81
        ShowUI = 90
        setlabel = 100
        GotoLabel = 101
        exitmacro = 102
        ' 103 leaves the loop (Exit loop), 104 jumps to its end marker (Continue).
        continue_ = 103
        [Exit] = 104
        ifconditionalelseif = 120
        ifconditionalelse = 121
        ifconditionalend = 122
        SendToPlugin = 150
        setvariable = 200
    End Enum

    ''' <summary>Toggle.ToggleOnOff: 1 marks the ON block, 0 the OFF block.</summary>
    Public Enum Status As Short
        OFF = 0
        [ON] = 1
        TOGGLE = 2
    End Enum

    ''' <summary>RelativePosCorner, in the order of the corner combo boxes.</summary>
    Public Enum MacroCornerSelection As Short
        TopLeft = 0
        TopRight = 1
        BottomLeft = 2
        BottomRight = 3
        Center = 4
    End Enum
#End Region

    ''' <summary>
    ''' Returns True as soon as a visible window matches, even if the activation attempts that
    ''' follow never make it active; it returns False only when no window matches. Target titles are
    ''' tried in list order, each against every window, so an earlier entry wins over a later one.
    ''' </summary>
    Private Function ActivateTargetWindow(ByVal WindowTitle As String) As Boolean
        Dim WinFound As Boolean = False
        Dim WinFoundTitle As String = ""
        Dim verifyExe As Boolean = True
        ' An empty TargetExe turns off both the process filter below and the verifyExe argument
        ' passed to getAllVisibleWindows.
        If TargetExe = "" Then verifyExe = False

        ' A * or ? anywhere in the title sends the whole list down the wildcard path, including
        ' entries that have no wildcard.
        If WindowTitle.Contains("*") Or WindowTitle.Contains("?") Then
            Dim openWindows As List(Of OpenWins) = getAllVisibleWindows(False, verifyExe)
            ' A doubled ;; stands for a literal semicolon: it is hidden as Chr(0) before the split
            ' and restored per entry. Example: "A;;B*;C" becomes "A" + Chr(0) + "B*;C", which
            ' splits into "A" + Chr(0) + "B*" and "C", and the first entry is then restored to
            ' "A;B*".
            If WindowTitle.Contains(";;") Then
                WindowTitle = WindowTitle.Replace(";;", Chr(0))
            End If
            Dim targetWindows() = WindowTitle.Split(";")
            For i As Integer = 0 To targetWindows.Length - 1
                For Each win As OpenWins In openWindows
                    ' Process filter: the window's process name must equal TargetExe, or one entry
                    ' of its semicolon list, ignoring case; otherwise the window is skipped. If
                    ' reading the name throws, the window is kept only when TargetExe contains
                    ' (AccessDenied).
                    If Not TargetExe = "" Then
                        Try
                            If TargetExe.Contains(";") Then
                                Dim TargetExes() As String = TargetExe.Split(";")
                                Dim wdFound As Boolean = False
                                For j As Integer = 0 To TargetExes.Count - 1
                                    If TargetExes(j).ToUpper = win.Name.ToUpper Then
                                        wdFound = True
                                        Exit For
                                    End If
                                Next
                                If wdFound = False Then Continue For
                            ElseIf Not TargetExe.ToUpper = win.Name.ToUpper Then
                                Continue For
                            End If

                        Catch ex As ThreadAbortException
                        Catch ex As ThreadInterruptedException
                        Catch ex As Exception
                            If Not TargetExe.Contains("(AccessDenied)") Then Continue For
                        End Try
                    End If
                    If targetWindows(i).Contains(Chr(0)) Then
                        targetWindows(i) = targetWindows(i).Replace(Chr(0), ";")
                    End If
                    WinFoundTitle = win.Title
                    WinFound = CheckWildCard(WinFoundTitle, targetWindows(i))
                    If WinFound = True Then
                        ' Up to ten attempts 100 ms apart; the loop ends early once the active
                        ' title equals this window's title. GenerateKey with code 18 is sent once,
                        ' before the first attempt only.
                        For g As Integer = 1 To 10
                            If g = 1 Then GenerateKey(18, False, 2, 0)
                            If Not GetActiveTitle() = win.Title Then
                                ' &H20000000 is WS_MINIMIZE; ShowWindow with
                                ' 9 (SW_RESTORE) restores a minimized window before it is
                                ' activated.
                                Dim style As Long = NativeMethods.GetWindowLong(win.hwnd, GWL_STYLE)
                                If (style And &H20000000L) = &H20000000L Then
                                    NativeMethods.ShowWindow(win.hwnd, 9)
                                End If
                                SetActiveWindow(win.Title, win.hwnd)
                                Sleeper(100)
                            Else
                                Exit For
                            End If
                        Next
                        Return True
                    End If
                Next
            Next
        Else

            Dim openWindows As List(Of OpenWins) = getAllVisibleWindows(False, verifyExe)
            Dim winHandle As IntPtr
            ' This path has no ;; escape: the list is split on every semicolon, and a window
            ' matches only when its title equals an entry exactly.
            Dim targetWindows() = WindowTitle.Split(";")
            For i As Integer = 0 To targetWindows.Length - 1
                For Each win As OpenWins In openWindows

                    If Not TargetExe = "" Then
                        Try
                            If TargetExe.Contains(";") Then
                                Dim TargetExes() As String = TargetExe.Split(";")
                                Dim wdFound As Boolean = False
                                For j As Integer = 0 To TargetExes.Count - 1
                                    If TargetExes(j).ToUpper = win.Name.ToUpper Then
                                        wdFound = True
                                        Exit For
                                    End If
                                Next
                                If wdFound = False Then Continue For
                            ElseIf Not TargetExe.ToUpper = win.Name.ToUpper Then
                                Continue For
                            End If
                        Catch ex As ThreadAbortException
                        Catch ex As ThreadInterruptedException
                        Catch ex As Exception
                            If Not TargetExe.Contains("(AccessDenied)") Then Continue For
                        End Try
                    End If

                    ' Only the first match is kept, and WindowTitle is overwritten with the
                    ' matched entry, so the activation loop below compares the active title
                    ' against that entry.
                    If win.Title = targetWindows(i) Then
                        WinFound = True
                        WindowTitle = targetWindows(i)
                        winHandle = win.hwnd
                        Exit For
                    End If
                Next
                If WinFound = True Then Exit For
            Next
            If Not WinFound = True Then Return False
            'this part prevents focus stealing when lost 
            Dim keyHandled As Boolean = False
            ' Up to 200 attempts with 5 ms sleeps, about one second of waiting in all. Every 20th
            ' attempt (20, 40, … 200) sends key code 18 and sets keyHandled, so one more is sent
            ' after the loop; if the window becomes active before attempt 20, no key is sent at
            ' all.
            For e As Integer = 1 To 200
                If e Mod 20 = 0 Then
                    GenerateKey(18, False, 2, 0)
                    keyHandled = True
                End If
                If Not GetActiveTitle() = WindowTitle Then
                    Dim style As Long = NativeMethods.GetWindowLong(winHandle, GWL_STYLE)
                    If (style And &H20000000L) = &H20000000L Then
                        NativeMethods.ShowWindow(winHandle, 9)
                    End If
                    SetActiveWindow(WindowTitle, winHandle)
                    Sleeper(5)
                Else
                    Exit For
                End If
            Next
            If keyHandled = True Then GenerateKey(18, False, 2, 0)
            Return True
        End If
        ' Reached only from the wildcard branch, when no visible window matched any pattern.
        Return False
    End Function

    ''' <summary>
    ''' Reads at most 255 characters of the active window's title, since the buffer capacity of 256
    ''' includes the terminating null.
    ''' </summary>
    Private Function GetActiveTitle() As String
        Dim Buff As New StringBuilder(256)
        Dim handle As IntPtr = GetActiveWindow()
        NativeMethods.GetWindowText(handle, Buff, Buff.Capacity)
        Dim str = Buff.ToString

        'on some window titles this 
        'type of replacement is requered
        ' "C:\WINDOWS\System32\cmd.exe"
        str = str.Replace("{", "'{'").Replace("}", "'}'")
        Return str
    End Function

#Region "Check target"

    ''' <summary>
    ''' With no declared return type it returns an Object holding a Boolean. ActivateTargetWin takes
    ''' precedence over OnlyIfTargetWinActive, and with neither set every command passes. On failure
    ''' the message is passed with CommandIndex, GUIDP and GUID to f.ReceiveExecuterEvent through
    ''' f.Invoke, and then False is returned.
    ''' </summary>
    Private Function CheckTargetWindow()
        If ActivateTargetWin = True Then
            Dim result As Boolean = ActivateTargetWindow(TargetWindow)
            If result = True Then
                Return True
            Else
                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Target window not found!", GUIDP, GUID)
                Return False
            End If
        ElseIf OnlyIfTargetWinActive = True Then
            If CheckWindowActive() = True Then
                Return True
            Else
                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Target window not active!", GUIDP, GUID)
                Return False
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks only the window that is active now rather than searching for one. After a title
    ''' match, the active window's process name from GetProcessName is checked against TargetExe in
    ''' the same way ActivateTargetWindow does it, and a process mismatch moves on to the next
    ''' entry.
    ''' </summary>
    Private Function CheckWindowActive()
        Dim WinFound As Boolean = False
        Dim WinFoundTitle As String
        Dim Buff As New StringBuilder(256)
        Dim handle As IntPtr = GetActiveWindow()
        NativeMethods.GetWindowText(handle, Buff, Buff.Capacity)
        WinFoundTitle = Buff.ToString
        Dim windows() As String = TargetWindow.Split(";")
        For i As Integer = 0 To windows.Length - 1
            ' An empty TargetWindow splits into a single empty entry, so it accepts whatever
            ' window is active, just as "[Active window]" or "*" do.
            If windows(i) = "" Or windows(i) = "[Active window]" Or windows(i) = "*" Then
                WinFound = True
            ElseIf CheckWildCard(WinFoundTitle, windows(i)) Then
                WinFound = True
            End If

            If WinFound = True Then

                If Not TargetExe = "" Then
                    Try
                        If TargetExe.Contains(";") Then
                            Dim TargetExes() As String = TargetExe.Split(";")
                            Dim wdFound As Boolean = False
                            For j As Integer = 0 To TargetExes.Count - 1
                                If TargetExes(j).ToUpper = GetProcessName(handle).ToUpper Then
                                    wdFound = True
                                    Exit For
                                End If
                            Next
                            If wdFound = False Then Continue For
                            Return True
                        End If

                        If Not TargetExe.ToUpper = GetProcessName(handle).ToUpper Then
                            Continue For
                        End If
                        Return True
                    Catch ex As ThreadAbortException
                    Catch ex As ThreadInterruptedException
                    Catch ex As Exception
                        ' When the process name can't be read, the check passes only if TargetExe
                        ' contains (AccessDenied).
                        If Not TargetExe.Contains("(AccessDenied)") Then Continue For
                        Return True
                    End Try
                Else
                    Return True
                End If
            End If
        Next
        ' False when no entry matches both the active title and, if TargetExe is set, its process.
        Return False

    End Function

#End Region


End Class
