' Simulates keyboard input, finds, activates, closes, moves and resizes desktop windows by
' wildcard title and executable name, plays sounds and speech through the main form with optional
' waiting, and expands bracketed voice-command text into every spoken variant. All window searches
' take one path: getAllVisibleWindows resets a per-thread list, EnumWindows fills it through
' Enumerator, and callers filter the rows with CheckWildCard and GetProcessName. GetProcessName
' relies on a module-level process field that it clears before ChildWindowCallback may set it.
' Command expansion runs GetSingleCommandBlocks, then ParseNumberRange, then Extraction.Check,
' which fills a grid and multiplies its rows out. FillToolStrip builds editor context menus whose
' item tags HandleTextBoxCTM and HandleComboBoxCTM dispatch on.
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions

Module Modules

    Public Const INPUT_KEYBOARD As UInteger = 1
    Public Const KEYEVENTF_EXTENDEDKEY As Integer = &H1
    Public Const KEYEVENTF_KEYUP As Integer = &H2
    ''' <summary>
    ''' Used as the dwFlags value for keys that are not extended, so those presses are delivered by
    ''' their scan code in wScan rather than by wVk.
    ''' </summary>
    Public Const SCANCODE As Int32 = &H8

    ''' <summary>
    ''' Layout handed to SendInput: type says which union member counts, and INPUT_KEYBOARD (1) is
    ''' the only type set in this module, so only the ki member is ever filled.
    ''' </summary>
    Public Structure INPUT
        Public type As Integer
        Public u As InputUnion
    End Structure

    ''' <summary>
    ''' All three members start at offset 0, so the union takes the size of its largest member;
    ''' SendInput receives Marshal.SizeOf of the whole INPUT as its size argument, which therefore
    ''' covers the mouse layout even though only the keyboard member is written.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)>
    Public Structure InputUnion
        <FieldOffset(0)>
        Public mi As MOUSEINPUT
        <FieldOffset(0)>
        Public ki As KEYBDINPUT
        <FieldOffset(0)>
        Public hi As HARDWAREINPUT
    End Structure

    ''' <summary>
    ''' wVk carries the virtual-key code and wScan the hardware scan code; GenerateKey fills both
    ''' and lets dwFlags decide which one the system acts on.
    ''' </summary>
    Public Structure KEYBDINPUT
        Public wVk As Short
        Public wScan As Short
        Public dwFlags As Integer
        Public time As Integer
        Public dwExtraInfo As IntPtr
    End Structure

    Public Enum KeyboardFlag As UInteger
        EXTENDEDKEY = &H1
        UNICODE = &H4
        SCANCODE = &H8
    End Enum

    ''' <summary>
    ''' Values for the updownclick parameter of GenerateKey and GenerateKeyForTarget: 0 sends only
    ''' the press, 1 only the release, and the default 2 sends both, with an optional hold time
    ''' between them.
    ''' </summary>
    Public Const Up As Short = 1
    Public Const Dn As Short = 0

    Public Structure MOUSEINPUT
        Public dx As Integer
        Public dy As Integer
        Public mouseData As Integer
        Public dwFlags As Integer
        Public time As Integer
        Public dwExtraInfo As IntPtr
    End Structure

    Public Structure HARDWAREINPUT
        Public uMsg As Integer
        Public wParamL As Short
        Public wParamH As Short
    End Structure

    <Flags>
    Public Enum MouseEventFlags As Integer
        LEFTDOWN = &H2
        LEFTUP = &H4
        MIDDLEDOWN = &H20
        MIDDLEUP = &H40
        MOVE = &H1
        ABSOLUTE = &H8000
        RIGHTDOWN = &H8
        RIGHTUP = &H10
    End Enum

    ''' <summary>
    ''' One row of a window listing: Title as read by GetWindowText, the window handle, and Name,
    ''' the executable file name from GetProcessName, or Nothing when names were not requested.
    ''' </summary>
    Public Structure OpenWins
        Public Title As String
        Public hwnd As IntPtr
        Public Name As String
    End Structure

    Public Structure WINDOWINFO
        Public ownerpid As UInteger
        Public childpid As UInteger
    End Structure

    Public ExecuteTaskThread As List(Of Threading.Thread)
    Public ListenerTaskThread As List(Of Threading.Thread)

    Public Enum WindowLongFlags As Integer
        GWL_EXSTYLE = -20
        GWLP_HINSTANCE = -6
        GWLP_HWNDPARENT = -8
        GWL_ID = -12
        GWL_STYLE = -16
        GWL_USERDATA = -21
        GWL_WNDPROC = -4
        DWLP_USER = &H8
        DWLP_MSGRESULT = &H0
        DWLP_DLGPROC = &H4
    End Enum

    Public Const WM_SYSCOMMAND As Integer = &H112
    Public Const SC_CLOSE As Integer = &HF060
    Public Const WM_KEYDOWN As Integer = &H100
    Public Const WM_KEYUP As Integer = &H101
    Public Const WM_LBUTTONDBLCLK As Integer = &H203
    Public Const WM_LBUTTONDOWN As Integer = &H201
    Public Const WM_LBUTTONUP As Integer = &H202
    Public Const WM_MBUTTONDBLCLK As Integer = &H209
    Public Const WM_MBUTTONDOWN As Integer = &H207
    Public Const WM_MBUTTONUP As Integer = &H208

    Public Const GWL_EXSTYLE As Integer = -20
    Public Const GWL_STYLE As Integer = -16
    Public Const WS_EX_LAYERED As Integer = &H80000
    Public Const LWA_ALPHA As Integer = &H2
    Public Const LWA_COLORKEY As Integer = &H1
    Public Const WS_BORDER As Integer = &H800000
    Public Const WS_CAPTION As Integer = &HC00000
    Public Const WS_THICKFRAME As Integer = &H40000
    Public Const WS_MINIMIZEBOX As Integer = &H20000
    Public Const WS_MAXIMIZEBOX As Integer = &H10000
    Public Const WS_SYSMENU As Integer = &H80000

    ''' <summary>
    ''' Injects one key event system-wide through SendInput, so it reaches whichever window has
    ''' focus. For a press and a click the down event is sent first; for a click (updownclick 2)
    ''' with clicktime 50 the thread then waits about 1 + 50 + 1 ms before the up event. Extended
    ''' keys are sent with KEYEVENTF_EXTENDEDKEY, all others with the scan-code flag so the system
    ''' uses wScan. The SendInput return value is stored but not checked.
    ''' </summary>
    Public Sub GenerateKey(vk As Integer, bExtended As Boolean, Optional updownclick As Short = 2, Optional clicktime As Integer = 0)
        Dim result As Integer
        Dim kk(0) As INPUT
        Dim kki As New KEYBDINPUT

        If updownclick = Dn Or updownclick = 2 Then
            If bExtended Then
                kki.dwFlags = KEYEVENTF_EXTENDEDKEY
            Else
                kki.dwFlags = SCANCODE
            End If
            ' Masking with &HFFFF strips modifier bits carried in a Keys value, so Keys.A Or
            ' Keys.Shift (&H10041) becomes &H41 before the conversion to Short; the same low word
            ' is mapped to its scan code with MapVirtualKey mapping type 0.
            kki.wVk = CShort(vk And &HFFFF)
            kki.wScan = CShort(NativeMethods.MapVirtualKey(vk And &HFFFF, 0))
            kk(0).type = INPUT_KEYBOARD
            kk(0).u.ki = kki
            result = NativeMethods.SendInput(1, kk, Marshal.SizeOf(kk(0)))
        End If

        If updownclick = Up Or updownclick = 2 Then
            ' An interrupt during the hold is swallowed here so execution still falls through to
            ' the key-up below; without that catch an interrupted click would leave the key
            ' logically held down.
            If updownclick = 2 And clicktime > 0 Then
                Threading.Thread.Sleep(1)
                Try
                    Threading.Thread.Sleep(clicktime)
                Catch ex As Threading.ThreadInterruptedException
                End Try
                Threading.Thread.Sleep(1)
            End If
            ' dwFlags is rebuilt from KEYEVENTF_KEYUP instead of reusing the press flags, then the
            ' extended or scan-code flag is added back so the release matches the press.
            kki.dwFlags = KEYEVENTF_KEYUP
            If bExtended Then
                kki.dwFlags = kki.dwFlags Or KEYEVENTF_EXTENDEDKEY
            Else
                kki.dwFlags = kki.dwFlags Or SCANCODE
            End If
            kki.wVk = CShort(vk And &HFFFF)
            kki.wScan = CShort(NativeMethods.MapVirtualKey(vk And &HFFFF, 0))
            kk(0).type = INPUT_KEYBOARD
            kk(0).u.ki = kki
            result = NativeMethods.SendInput(1, kk, Marshal.SizeOf(kk(0)))
        End If
    End Sub

    ''' <summary>
    ''' Sends a key to one window by posting WM_KEYDOWN and WM_KEYUP to targetHandle, which does not
    ''' need focus. Codes 16 to 18 (above &amp;HF and below &amp;H13) are not posted but sent
    ''' system-wide through GenerateKey instead. PostMessage returns at once, so the events are only
    ''' queued; the hold time between them is measured on this thread, not on the target's.
    ''' </summary>
    Public Sub GenerateKeyForTarget(vk As Integer, targetHandle As IntPtr, bExtended As Boolean, Optional updownclick As Short = 2, Optional clicktime As Integer = 0)
        If vk > &HF And vk < &H13 Then
            GenerateKey(vk, bExtended, updownclick, clicktime)
        Else
            Dim result As Integer
            Dim kk(0) As INPUT
            Dim kki As New KEYBDINPUT
            If updownclick = Dn Or updownclick = 2 Then
                Dim keyScanCode As UInt32 = NativeMethods.MapVirtualKey(vk, 0)
                ' Key-down lParam: repeat count 1 in bits 0-15, scan code in bits 16-23 and the
                ' extended flag in bit 24. For scan code &H1E and a key that is not extended this
                ' gives &H001E0001.
                Dim lParam As IntPtr = CType(&H1 Or (keyScanCode << 16) Or ((CInt(If(bExtended, 1, 0))) << 24), IntPtr)
                result = NativeMethods.PostMessage(targetHandle, WM_KEYDOWN, vk, lParam)
            End If
            If updownclick = Up Or updownclick = 2 Then
                If updownclick = 2 And clicktime > 0 Then
                    Threading.Thread.Sleep(1)
                    Try
                        Threading.Thread.Sleep(clicktime)
                    Catch ex As Threading.ThreadInterruptedException
                    End Try
                    Threading.Thread.Sleep(1)
                End If
                Dim keyScanCode As UInt32 = NativeMethods.MapVirtualKey(vk, 0)
                ' Key-up adds bit 30 (key was down before) and bit 31 (key is being released) to
                ' the same layout, so scan code &H1E gives &HC01E0001.
                Dim lParam As IntPtr = CType(&H1 Or (keyScanCode << 16) Or ((CInt(If(bExtended, 1, 0))) << 24) Or (&H40000000) Or (&H80000000), IntPtr)
                result = NativeMethods.PostMessage(targetHandle, WM_KEYUP, vk, lParam)
            End If
        End If
    End Sub

    ''' <summary>True for the keys KeyboardAction sends as extended keys.</summary>
    Friend Function IsExtendedKey(ByVal Key As Keys) As Boolean
        ' Keys.BrowserBack To Keys.LaunchApplication2 is a numeric range, so every Keys value
        ' lying between those two members also counts as extended.
        Select Case Key
            Case Keys.LMenu, Keys.RMenu, Keys.Insert, Keys.Delete, Keys.Home, Keys.End, Keys.Prior, Keys.Next, Keys.NumLock, Keys.Pause, Keys.Snapshot, Keys.Scroll, Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Apps, Keys.RControlKey, Keys.Sleep, Keys.BrowserBack To Keys.LaunchApplication2, Keys.Play, Keys.Zoom
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Plays one keyboard action with its modifier flags. ClickDownUp 1 only presses (modifiers
    ''' first, then the key), 2 only releases (key first, then modifiers), and any other value
    ''' performs a full click. Alt, left and right Shift and left Ctrl reuse the extended flag of
    ''' the main key, while AltGr, right Ctrl and both Win keys are always sent as extended.
    ''' </summary>
    Public Sub KeyboardAction(KeyboardAction As Main.KeyboardAction)
        'KeyboardAction: extended flag and handle special combination vars
        Dim bExtended As Boolean = IsExtendedKey(KeyboardAction.Key)
        ' hasSpecialVKs only decides whether the full click also waits ClickDuration between the
        ' modifiers and the main key; with no modifiers the key is simply pressed, held and
        ' released.
        Dim hasSpecialVKs As Boolean = False
        If KeyboardAction.Alt Then hasSpecialVKs = True
        If KeyboardAction.ALTGR Then hasSpecialVKs = True
        If KeyboardAction.lShift Then hasSpecialVKs = True
        If KeyboardAction.rShift Then hasSpecialVKs = True
        If KeyboardAction.lCTRL Then hasSpecialVKs = True
        If KeyboardAction.rCTRL Then hasSpecialVKs = True
        If KeyboardAction.LWin Then hasSpecialVKs = True
        If KeyboardAction.RWin Then hasSpecialVKs = True
        'GenerateKey: go
        If KeyboardAction.ClickDownUp = 1 Then
            If KeyboardAction.Alt Then GenerateKey(164, bExtended, 0, 0)
            If KeyboardAction.ALTGR Then GenerateKey(165, True, 0, 0)
            If KeyboardAction.lShift Then GenerateKey(160, bExtended, 0, 0)
            If KeyboardAction.rShift Then GenerateKey(161, bExtended, 0, 0)
            If KeyboardAction.lCTRL Then GenerateKey(162, bExtended, 0, 0)
            If KeyboardAction.rCTRL Then GenerateKey(163, True, 0, 0)
            If KeyboardAction.LWin Then GenerateKey(91, True, 0, 0)
            If KeyboardAction.RWin Then GenerateKey(92, True, 0, 0)
            ' Keys.None is 0, so an action with only modifier flags set presses the modifiers and
            ' skips the main key.
            If KeyboardAction.Key <> Nothing Then GenerateKey(CInt(KeyboardAction.Key), bExtended, 0, 0)
        ElseIf KeyboardAction.ClickDownUp = 2 Then
            ' Releases go in the reverse order of the presses, so the main key is let go while its
            ' modifiers are still held and the target never sees the bare key change meaning.
            If KeyboardAction.Key <> Nothing Then GenerateKey(CInt(KeyboardAction.Key), bExtended, 1, 0)
            If KeyboardAction.Alt Then GenerateKey(164, bExtended, 1, 0)
            If KeyboardAction.ALTGR Then GenerateKey(165, True, 1, 0)
            If KeyboardAction.lShift Then GenerateKey(160, bExtended, 1, 0)
            If KeyboardAction.rShift Then GenerateKey(161, bExtended, 1, 0)
            If KeyboardAction.lCTRL Then GenerateKey(162, bExtended, 1, 0)
            If KeyboardAction.rCTRL Then GenerateKey(163, True, 1, 0)
            If KeyboardAction.LWin Then GenerateKey(91, True, 1, 0)
            If KeyboardAction.RWin Then GenerateKey(92, True, 1, 0)
        Else
            ' Full click timeline, for example Ctrl+C with ClickDuration 30: left Ctrl down, wait
            ' 30 ms, C down, wait 30 ms, C up, wait 30 ms, left Ctrl up, so the whole chord takes
            ' about 90 ms.
            If KeyboardAction.Alt Then GenerateKey(164, bExtended, 0, 0)
            If KeyboardAction.ALTGR Then GenerateKey(165, True, 0, 0)
            If KeyboardAction.lShift Then GenerateKey(160, bExtended, 0, 0)
            If KeyboardAction.rShift Then GenerateKey(161, bExtended, 0, 0)
            If KeyboardAction.lCTRL Then GenerateKey(162, bExtended, 0, 0)
            If KeyboardAction.rCTRL Then GenerateKey(163, True, 0, 0)
            If KeyboardAction.LWin Then GenerateKey(91, True, 0, 0)
            If KeyboardAction.RWin Then GenerateKey(92, True, 0, 0)
            If hasSpecialVKs Then Sleeper(CLng(KeyboardAction.ClickDuration))
            If KeyboardAction.Key <> Nothing Then GenerateKey(CInt(KeyboardAction.Key), bExtended, 0, 0)
            ' The hold between key down and key up happens even without modifiers; ClickDuration 0
            ' makes Sleeper return at once, giving back-to-back events.
            Sleeper(CLng(KeyboardAction.ClickDuration))
            If KeyboardAction.Key <> Nothing Then GenerateKey(CInt(KeyboardAction.Key), bExtended, 1, 0)
            If hasSpecialVKs Then Sleeper(CLng(KeyboardAction.ClickDuration))
            If KeyboardAction.Alt Then GenerateKey(164, bExtended, 1, 0)
            If KeyboardAction.ALTGR Then GenerateKey(165, True, 1, 0)
            If KeyboardAction.lShift Then GenerateKey(160, bExtended, 1, 0)
            If KeyboardAction.rShift Then GenerateKey(161, bExtended, 1, 0)
            If KeyboardAction.lCTRL Then GenerateKey(162, bExtended, 1, 0)
            If KeyboardAction.rCTRL Then GenerateKey(163, True, 1, 0)
            If KeyboardAction.LWin Then GenerateKey(91, True, 1, 0)
            If KeyboardAction.RWin Then GenerateKey(92, True, 1, 0)
        End If
    End Sub

    ''' <summary>
    ''' Waits time milliseconds. Zero returns immediately, values under 50 use one Thread.Sleep, and
    ''' longer waits poll the clock in 10 ms steps. An interrupt or abort ends the wait early and is
    ''' swallowed, so callers cannot tell a cut-short wait from a complete one.
    ''' </summary>
    Friend Sub Sleeper(time As Long)
        If time = 0 Then Exit Sub
        Try
            If time < 50 Then
                Threading.Thread.Sleep(CInt(time))
            Else
                ' Milliseconds become ticks (10,000 per ms) plus 10 ticks, so 200 ms waits until
                ' Now.Ticks has passed the start by 2,000,010; the loop then wakes about 20 times
                ' and may overshoot by up to one 10 ms step.
                time = time * 10000 + 10
                Dim nownows As Long = Now.Ticks
                Do While nownows + time > Now.Ticks
                    Threading.Thread.Sleep(10)
                Loop
            End If
        Catch ex As Threading.ThreadInterruptedException
        Catch ex As Threading.ThreadAbortException
        End Try
    End Sub

    ''' <summary>
    ''' Reads one screen pixel through the desktop window DC, which is released before returning.
    ''' GetPixel packs colors as &amp;H00BBGGRR, so red is the lowest byte: &amp;H00FF8000 gives R
    ''' 0, G 128, B 255. A failed read (&amp;HFFFFFFFF) comes out as white.
    ''' </summary>
    Public Function GetPixelColor(x As Integer, y As Integer) As Color
        Dim hdc As IntPtr = NativeMethods.GetWindowDC(IntPtr.Zero)
        Dim pixel As UInt32 = NativeMethods.GetPixel(hdc, x, y)
        NativeMethods.ReleaseDC(IntPtr.Zero, hdc)
        Return Color.FromArgb(CInt(pixel And &HFFUI), CInt(pixel And &HFF00UI) >> 8, CInt(pixel And &HFF0000UI) >> 16)
    End Function

    ''' <summary>
    ''' Picks black or white, whichever stands out against color, using perceived brightness weights
    ''' 0.299, 0.587 and 0.114. Yellow (255,255,0) scores about 226 of 255, so d is about 0.11 and
    ''' the result is black; pure blue scores about 29, d is about 0.89 and the result is white.
    ''' </summary>
    Public Function ContrastColor(color As Color) As Color
        Dim contrast As Integer = 0
        Dim d As Double = 1 - (0.299 * CDbl(color.R) + 0.587 * CDbl(color.G) + 0.114 * CDbl(color.B)) / 255
        If d < 0.5 Then
            contrast = 0
        Else
            contrast = 255
        End If
        Return Color.FromArgb(contrast, contrast, contrast)
    End Function

    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Private Const DWMWA_EXTENDED_FRAME_BOUNDS As Integer = 9

    ''' <summary>
    ''' Returns an image of the current mouse cursor and sets x and y to its top-left screen
    ''' position, found by subtracting the icon hotspot from the pointer position. Returns Nothing,
    ''' leaving x and y untouched, when GetCursorInfo or GetIconInfo fails or when flags is not
    ''' exactly CURSOR_SHOWING. The copied icon and both bitmaps from GetIconInfo are freed before
    ''' returning.
    ''' </summary>
    Public Function CaptureCursor(ByRef x As Integer, ByRef y As Integer) As Bitmap
        Dim bmp As Bitmap
        Dim hicon As IntPtr
        Dim ci As New Win32Stuff.CURSORINFO()
        Dim ii As New Win32Stuff.ICONINFO
        ' GetCursorInfo requires cbSize to hold the structure size before the call.
        ci.cbSize = Marshal.SizeOf(ci)
        If NativeMethods.GetCursorInfo(ci) Then
            If ci.flags = Win32Stuff.CURSOR_SHOWING Then
                hicon = NativeMethods.CopyIcon(ci.hCursor)
                If NativeMethods.GetIconInfo(hicon, ii) Then
                    x = ci.ptScreenPos.x - (ii.xHotspot)
                    y = ci.ptScreenPos.y - (ii.yHotspot)
                    ' The Icon from FromHandle wraps hicon, so ToBitmap has to run before
                    ' DestroyIcon frees that handle below.
                    Dim cursorIcon As Icon = Icon.FromHandle(hicon)
                    bmp = cursorIcon.ToBitmap
                    NativeMethods.DeleteObject(ii.hbmMask)
                    NativeMethods.DeleteObject(ii.hbmColor)
                    NativeMethods.DestroyIcon(hicon)
                    Return bmp
                End If
                NativeMethods.DestroyIcon(hicon)
            End If
        End If
        Return Nothing
    End Function

    <DebuggerStepThrough()>
    Public Function GetActiveWindow() As IntPtr
        Return NativeMethods.GetForegroundWindow()
    End Function

    ''' <summary>
    ''' A handle equal to IntPtr.Zero (Nothing) makes the window be looked up by its exact title
    ''' through FindWindow, with any class; a given handle is used as is and the title is then
    ''' ignored.
    ''' </summary>
    Public Sub SetActiveWindow(WindowsTitle As String, Optional handle As IntPtr = Nothing)
        If handle = Nothing Then
            handle = NativeMethods.FindWindow(Nothing, WindowsTitle)
        End If
        NativeMethods.SetForegroundWindow(handle)
    End Sub

    ''' <summary>
    ''' Returns a new array without the element at index; the input array is left unchanged. For a
    ''' five-element array and index 2, arrLen is 4, elements 0-1 are copied first and elements 3-4
    ''' follow at positions 2-3. An index outside the bounds throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function RemoveAt(Of T)(ByVal arr As T(), ByVal index As Integer) As T()
        Dim uBound As Integer = arr.GetUpperBound(0)
        Dim lBound As Integer = arr.GetLowerBound(0)
        ' uBound - lBound equals Length - 1, which is exactly the size the result needs; the
        ' copies below start at 0, so the array is expected to be zero-based.
        Dim arrLen As Integer = uBound - lBound
        If index < lBound OrElse index > uBound Then
            Throw New ArgumentOutOfRangeException(
            String.Format("Index must be from {0} to {1}.", lBound, uBound))
        Else
            'create an array 1 element less than the input array
            Dim outArr(arrLen - 1) As T
            'copy the first part of the input array
            Array.Copy(arr, 0, outArr, 0, index)
            'then copy the second part of the input array
            Array.Copy(arr, index + 1, outArr, index, uBound - index)
            Return outArr
        End If
    End Function

    ''' <summary>
    ''' Closes only the first visible, titled window whose title matches the wildcard pattern,
    ''' or the foreground window for "[Active window]".
    ''' SC_CLOSE acts like the close button, so the application may prompt or refuse.
    ''' </summary>
    Public Sub CloseWindow(WindowTitle As String)
        ' Only one window is closed even when several match: the loop stops at the first match in
        ' EnumWindows order, which is the z-order from the top.
        Dim iswinf As Boolean = False
        Dim testtitle As String = ""
        If WindowTitle = "[Active window]" Then
            NativeMethods.SendMessage(NativeMethods.GetForegroundWindow, WM_SYSCOMMAND, SC_CLOSE, 0)
            Exit Sub
        End If
        ' HideEmpty True skips untitled windows, and GetExecutableNames False keeps windows whose
        ' process cannot be opened, since no name is looked up.
        Dim windowList As List(Of OpenWins) = getAllVisibleWindows(True, False)
        For Each win As OpenWins In windowList
            testtitle = win.Title
            iswinf = CheckWildCard(testtitle, WindowTitle)
            If iswinf Then
                NativeMethods.SendMessage(win.hwnd, WM_SYSCOMMAND, SC_CLOSE, 0)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restores and activates windows by title and returns a title. Text with "*", "?" or ";" is
    ''' treated as a list of wildcard patterns separated by ";", and each pattern activates its own
    ''' first match, so with several patterns the last match ends up in front. Other text must equal
    ''' a title exactly. "Program Manager" is returned untouched because Enumerator never lists it.
    ''' </summary>
    Public Function FindWindowAndActivate(WindowTitle As String) As String
        If WindowTitle = "Program Manager" Then Return WindowTitle
        Dim iswinf As Boolean = False
        Dim testtitle As String = ""
        If WindowTitle.Contains("*") Or WindowTitle.Contains("?") Or WindowTitle.Contains(";"c) Then
            Dim windowList As List(Of OpenWins) = getAllVisibleWindows(False, False)
            'If more than one wincommand check each of them
            If WindowTitle.Contains(";;") Then
                ' ";;" stands for a literal ";" in a title; it is parked as ChrW(0) so the Split
                ' below ignores it and is restored per pattern. "Save;;Load;Note*" becomes the
                ' patterns "Save;Load" and "Note*".
                WindowTitle = WindowTitle.Replace(";;", ChrW(0)) 'to keep ";" as part of the window title
            End If
            Dim winandstring As String() = WindowTitle.Split(";"c)
            For i As Integer = 0 To winandstring.Length - 1
                If winandstring(i).Contains(ChrW(0)) Then winandstring(i) = winandstring(i).Replace(ChrW(0), ";"c)
                For Each win As OpenWins In windowList
                    testtitle = win.Title
                    iswinf = CheckWildCard(testtitle, winandstring(i))
                    If iswinf Then
                        ' ShowWindow command 1 restores a minimized window before activation;
                        ' SetActiveWindow then finds the window again through FindWindow by title,
                        ' so with duplicate titles the activated window may differ from the one
                        ' restored.
                        NativeMethods.ShowWindow(win.hwnd, 1)
                        SetActiveWindow(testtitle)
                        Exit For
                    End If
                Next
            Next
        Else
            Dim windowList As List(Of OpenWins) = getAllVisibleWindows(False, False)
            Dim count As Integer
            For count = 0 To windowList.Count - 1
                If windowList(count).Title = WindowTitle Then Exit For
            Next
            ' The return value is the requested title itself, whether or not a window with that
            ' title exists.
            testtitle = WindowTitle
            Try
                ' When no title matches, count ends one past the last index and the lookup throws;
                ' the catch lets activation go ahead through FindWindow by title.
                NativeMethods.ShowWindow(windowList(count).hwnd, 1)
            Catch ex As Exception
            End Try
            SetActiveWindow(WindowTitle) 'older method
        End If
        Return testtitle
    End Function

    Public Delegate Function MainCheckNaudioDone(ByRef InstanceID As String) As Boolean

    Private Function MainCheckNaudioDonedelegate(ByRef f As Main, ByRef InstanceID As String) As Boolean
        Return CBool(f.Invoke(New MainCheckNaudioDone(AddressOf f.CheckNaudioPlayDone), New Object() {InstanceID}))
    End Function
    Public Delegate Function MainPlaySoundNaudio(MacroAction As Main.MacroAction, instanceID As String, ByRef GUIDP As String, ByRef GUID As String) As String

    Private Function naudiodelegate(ByRef f As Main, MacroAction As Main.MacroAction, instanceID As String, ByRef GUIDP As String, ByRef GUID As String) As Object
        Return f.Invoke(New MainPlaySoundNaudio(AddressOf f.MainPlaySoundNaudio), New Object() {MacroAction, instanceID, GUIDP, GUID})
    End Function
    Public Delegate Function MainPlaySoundNaudioTTS(SpeakAction As Main.SpeakTextAction, instanceID As String, ByRef GUIDP As String, ByRef GUID As String) As String

    Private Function naudioTTSdelegate(ByRef f As Main, SpeakAction As Main.SpeakTextAction, instanceID As String, ByRef GUIDP As String, ByRef GUID As String) As Object
        Return f.Invoke(New MainPlaySoundNaudioTTS(AddressOf f.MainPlaySoundNaudioTTS), New Object() {SpeakAction, instanceID, GUIDP, GUID})
    End Function
    Public Delegate Sub MainAbortSoundFromAbortedMacro(ByRef InstanceID As String)

    Private Sub AbortSound(ByRef f As Main, ByRef InstanceID As String)
        f.Invoke(New MainAbortSoundFromAbortedMacro(AddressOf f.AbortSoundFromAbortedMacro), New Object() {InstanceID})
    End Sub

    ''' <summary>
    ''' Starts a sound file through the main form and, when the action is synchronous, waits for it
    ''' to finish. Returns False only when the file cannot be found; otherwise True once playback
    ''' has started, whatever happens later. Each call gets a fresh GUID as instance ID, which the
    ''' form uses to report completion and to abort that one playback.
    ''' </summary>
    Public Function PlaySoundNaudio(MacroAction As Main.MacroAction, ByRef f As Main, ByRef GUIDP As String, ByRef GUID As String) As Boolean
        Dim soundfile As String = ResolveFilePath(MacroAction.PlaySound.AudioFile)
        ' VB string comparison treats Nothing as "", so this first test also catches an empty
        ' path; the length test then rejects names of four characters or fewer.
        If soundfile = Nothing Then
            Return False
        ElseIf soundfile = "" Or soundfile.Length <= 4 Then
            Return False
        ElseIf Not IO.File.Exists(soundfile) Then
            Return False
        Else
            soundfile = IO.Path.GetFullPath(soundfile)
        End If
        Dim instanceID As String = System.Guid.NewGuid.ToString
        naudiodelegate(f, MacroAction, instanceID, GUIDP, GUID)
        ' There is no timeout. The loop ends only when Main reports this instance done, when Main
        ' is disposed, or when the thread is aborted.
        If MacroAction.PlaySound.Sync Then
            Do
                Try
                    ' Every 22 ms the form is asked on its own thread whether this instance is
                    ' done; DoEvents keeps messages pumping on the calling thread between checks.
                    Threading.Thread.Sleep(22)
                    If MainCheckNaudioDonedelegate(f, instanceID) Then
                        Exit Do
                    End If
                    Application.DoEvents()
                Catch ex As Threading.ThreadInterruptedException
                    ' An interrupt asks the form to stop this instance and then keeps polling, so
                    ' the loop ends once the form reports the stopped instance as done.
                    AbortSound(f, instanceID)
                Catch ex55 As Threading.ThreadAbortException
                Catch ex88 As Exception 'specific known: remoting exception
                    ' Other exceptions end the wait only when the form has been disposed;
                    ' otherwise polling carries on.
                    If f.IsDisposed Then Exit Do
                End Try
            Loop While 1 = 1
        End If
        Return True
    End Function

    ''' <summary>
    ''' Speaks text through the main form with the same instance-ID handshake and 22 ms polling loop
    ''' as PlaySoundNaudio. There is no input check, and the Object result is always True.
    ''' </summary>
    Public Function PlayTTSNaudio(SpeakAction As Main.SpeakTextAction, ByRef f As Main, ByRef GUIDP As String, ByRef GUID As String) As Object
        Dim instanceID As String = System.Guid.NewGuid.ToString
        naudioTTSdelegate(f, SpeakAction, instanceID, GUIDP, GUID)
        If SpeakAction.Sync Then
            Do
                Try
                    Threading.Thread.Sleep(22)
                    If MainCheckNaudioDonedelegate(f, instanceID) Then
                        Exit Do
                    End If
                    Application.DoEvents()
                Catch ex As Threading.ThreadInterruptedException
                    AbortSound(f, instanceID)
                Catch ex55 As Threading.ThreadAbortException
                Catch ex88 As Exception 'specific known: remoting exception
                    If f.IsDisposed Then Exit Do
                End Try
            Loop While 1 = 1
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns False for Nothing or "" without parsing; otherwise whatever Guid.TryParse reports.
    ''' </summary>
    Public Function IsGuid(guidString As String) As Boolean
        If Not String.IsNullOrEmpty(guidString) Then
            Dim guid As System.Guid = Nothing
            Return System.Guid.TryParse(guidString, guid)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Turns a file name into a path that exists, trying in order: the name as given (relative to
    ''' the current directory), the startup path plus "\" plus the name, the startup path plus the
    ''' name (for names that already start with "\"), and Main.MyStartupPath plus the name. The
    ''' first hit wins, so a file in the current directory shadows one beside the program. If none
    ''' exists the name is returned unchanged, so callers must still check existence.
    ''' </summary>
    Public Function ResolveFilePath(ByRef filename As String) As String
        If IO.File.Exists(filename) Then
            Return IO.Path.GetFullPath(filename)
        ElseIf IO.File.Exists(Application.StartupPath & "\" & filename) Then
            Return Application.StartupPath & "\" & filename
        ElseIf IO.File.Exists(Application.StartupPath & filename) Then
            Return Application.StartupPath & filename
        ElseIf IO.File.Exists(Main.MyStartupPath & filename) Then
            Return Main.MyStartupPath & filename
        End If
        Return filename
    End Function

    ''' <summary>
    ''' Same lookup order as ResolveFilePath but for directories: as given, the startup path with
    ''' and without an inserted "\", then Main.MyStartupPath; the input comes back unchanged when
    ''' none exists.
    ''' </summary>
    Public Function ResolveDirectoryPath(ByRef dir As String) As String
        If IO.Directory.Exists(dir) Then
            Return IO.Path.GetFullPath(dir)
        ElseIf IO.Directory.Exists(Application.StartupPath & "\" & dir) Then
            Return Application.StartupPath & "\" & dir
        ElseIf IO.Directory.Exists(Application.StartupPath & dir) Then
            Return Application.StartupPath & dir
        ElseIf IO.Directory.Exists(Main.MyStartupPath & dir) Then
            Return Main.MyStartupPath & dir
        End If
        Return dir
    End Function

    ''' <summary>
    ''' Moves and/or resizes one window and returns the MoveWindow result. "*" or "[Active window]"
    ''' targets the foreground window, optionally checked against WindowExeName; any other title is
    ''' a wildcard pattern matched against visible windows, and only the first match is used. An
    ''' empty title matches untitled windows, since empty titles are then kept and the pattern ""
    ''' matches only "".
    ''' </summary>
    Public Function ResizeMoveWindow(WindowTitle As String, Resize As Boolean, ResizeWidth As Integer, ResizeHeight As Integer, Move As Boolean, MoveX As Integer, MoveY As Integer, Optional WindowExeName As String = "") As Boolean
        Dim iswinf As Boolean = False
        Dim testtitle As String = ""
        Dim title As Boolean = True
        Dim exe As Boolean = True
        If WindowExeName = "" Then exe = False
        If WindowTitle = "" Then title = False

        If WindowTitle = "*" Or WindowTitle = "[Active window]" Then
            Dim hwnd As IntPtr
            If WindowExeName = "" Then
                hwnd = NativeMethods.GetForegroundWindow
            Else
                Try
                    hwnd = NativeMethods.GetForegroundWindow
                    ' If the process name cannot be read, GetProcessName returns Nothing and
                    ' ToUpper throws; the catch swallows it, so such a foreground window is not
                    ' rejected by the executable filter.
                    If WindowExeName.ToUpper <> GetProcessName(hwnd).ToUpper Then
                        Return False
                    End If
                Catch ex As Exception
                End Try
            End If

            ' The requested size and position describe the window without its border margins: with
            ' border left 7, right 7, top 0, bottom 7, resizing to 800x600 at 100,50 calls
            ' MoveWindow with 93, 50, 814, 607.
            Dim pos As RECT, border As RECT
            Dim res As Boolean = NativeMethods.GetWindowRectAndBorder(hwnd, pos, border)
            If Not res Then Return False

            ' Without Resize the current outer size is kept as is; the border margins are added
            ' only to a requested size.
            If Not Resize Then
                ResizeWidth = pos.Right - pos.Left
                ResizeHeight = pos.Bottom - pos.Top
            ElseIf Resize Then
                ResizeWidth = ResizeWidth + (border.Left + border.Right)
                ResizeHeight = ResizeHeight + (border.Top + border.Bottom)
            End If
            ' Without Move, x is set so that subtracting border.Left below lands back on the
            ' current left edge, and y becomes pos.Top - border.Top.
            If Not Move Then
                MoveX = pos.Left + border.Left
                MoveY = pos.Top
            End If
            Return NativeMethods.MoveWindow(hwnd, MoveX - border.Left, MoveY - border.Top, ResizeWidth, ResizeHeight, True)
        Else

            ' A title filter hides untitled windows; executable names are looked up only when a
            ' name filter is given, in which case windows whose process cannot be opened are
            ' dropped from the list.
            Dim windowList As List(Of OpenWins) = getAllVisibleWindows(title, exe)
            If windowList Is Nothing Then Return False
            For Each win As OpenWins In windowList
                testtitle = win.Title
                iswinf = CheckWildCard(testtitle, WindowTitle)
                Try
                    If WindowExeName <> "" Then
                        If win.Name.ToUpper <> WindowExeName.ToUpper Then iswinf = False
                    End If
                Catch ex As Exception
                    ' A window whose name cannot be read only matches when the filter is literally
                    ' "(AccessDenied)", the placeholder shown in the executable names menu.
                    If WindowExeName = "(AccessDenied)" Then iswinf = True
                End Try
                If iswinf Then
                    Dim pos As RECT, border As RECT
                    Dim res As Boolean = NativeMethods.GetWindowRectAndBorder(win.hwnd, pos, border)
                    ' If reading the rectangle of the first matching window fails, the method
                    ' gives up instead of trying later matches.
                    If Not res Then Return False

                    If Not Resize Then
                        ResizeWidth = pos.Right - pos.Left
                        ResizeHeight = pos.Bottom - pos.Top
                    ElseIf Resize Then
                        ResizeWidth = ResizeWidth + (border.Left + border.Right)
                        ResizeHeight = ResizeHeight + (border.Top + border.Bottom)
                    End If
                    If Not Move Then
                        MoveX = pos.Left + border.Left
                        MoveY = pos.Top
                    End If
                    Return NativeMethods.MoveWindow(win.hwnd, MoveX - border.Left, MoveY - border.Top, ResizeWidth, ResizeHeight, True)
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the first IPv4 address that a DNS lookup of the machine name yields, or "" when the
    ''' lookup fails or returns no IPv4 address (First then throws and the catch keeps the empty
    ''' string).
    ''' </summary>
    Public Function GetIPAddress() As String
        Dim ipadd As String = ""
        Try
            Dim addresses() As IPAddress = System.Net.Dns.GetHostEntry(System.Environment.MachineName).AddressList
            Dim ipv4 As IPAddress = addresses.Where(Function(o) o.AddressFamily = AddressFamily.InterNetwork).First
            ipadd = ipv4.MapToIPv4.ToString()
        Catch ex As Exception
        End Try
        Return ipadd
    End Function

    ''' <summary>
    ''' Lists every distinct non-empty Group of the commands in first-seen order, after a leading ""
    ''' entry that is always present. Groups "A", "", "B", "A" give "", "A", "B". The array grows by
    ''' one with each new name, so the cost is quadratic in the number of groups.
    ''' </summary>
    Public Function GetGroups(commandsArray As Main.Commands()) As String()
        Dim retval(0) As String
        retval(0) = ""
        For a = 0 To commandsArray.Length - 1
            Dim IsInList As Boolean = False
            If commandsArray(a).Group <> "" Then
                For b = 0 To retval.Length - 1
                    If commandsArray(a).Group = retval(b) Then
                        IsInList = True
                        Exit For
                    End If
                Next
                If Not IsInList Then
                    ReDim Preserve retval(retval.Length)
                    retval(retval.Length - 1) = commandsArray(a).Group
                End If
            Else
                Continue For
            End If
        Next
        Return retval
    End Function

    Public Function GetWindowHandleByTitle(WindowTitle As String, Optional WindowExeName As String = "") As IntPtr
        Dim iswinf As Boolean = False
        Dim testtitle As String = ""
        Dim title As Boolean = True
        ' The local named title is set from WindowExeName and passed below as GetExecutableNames,
        ' so process names are looked up only when a name filter exists.
        If WindowExeName = "" Then title = False

        If WindowTitle = "*" Or WindowTitle = "[Active window]" Then
            If WindowExeName = "" Then
                Return NativeMethods.GetForegroundWindow
            Else
                Try
                    Dim hwnd As IntPtr = NativeMethods.GetForegroundWindow
                    If WindowExeName.ToUpper = GetProcessName(hwnd).ToUpper Then
                        Return hwnd
                    End If
                Catch ex As Exception
                End Try
                Return Nothing
            End If
        Else
            ' Returns the handle of the first visible window, untitled ones included, whose title
            ' matches the wildcard pattern and whose executable matches any given name;
            ' IntPtr.Zero when none does.
            Dim windowList As List(Of OpenWins) = getAllVisibleWindows(False, title)
            For Each win As OpenWins In windowList
                testtitle = win.Title
                iswinf = CheckWildCard(testtitle, WindowTitle)
                Try
                    If WindowExeName <> "" Then
                        If win.Name.ToUpper <> WindowExeName.ToUpper Then iswinf = False
                    End If
                Catch ex As Exception
                    ' As in ResizeMoveWindow, a window with an unreadable process name only
                    ' matches the filter "(AccessDenied)".
                    If WindowExeName = "(AccessDenied)" Then iswinf = True
                End Try
                If iswinf Then Return win.hwnd
            Next
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Lists visible windows except "Program Manager" and any titled "?". HideEmpty drops untitled
    ''' windows; GetExecutableNames fills Name and then drops windows whose process name cannot be
    ''' read. Any exception makes the result Nothing rather than a partial list.
    ''' </summary>
    Public Function getAllVisibleWindows(Optional HideEmpty As Boolean = False, Optional GetExecutableNames As Boolean = True) As List(Of OpenWins)
        Try
            ' The list must exist before EnumWindows runs, because Enumerator only appends to it;
            ' a fresh list per call keeps earlier results out.
            _openwins = New List(Of OpenWins)
            ' The lParam passes HideEmpty to Enumerator as -1 or 0, so untitled windows are
            ' dropped during enumeration already.
            NativeMethods.EnumWindows(AddressOf Enumerator, If(HideEmpty, -1, 0))
            Dim windowList As New List(Of OpenWins)
            For Each foundWin As Modules.OpenWins In _openwins
                Dim ex As Boolean = False
                If HideEmpty And foundWin.Title = "" Then Continue For
                Dim openwin As New OpenWins
                openwin.hwnd = foundWin.hwnd
                openwin.Name = Nothing
                If GetExecutableNames Then
                    openwin.Name = GetProcessName(foundWin.hwnd)
                    If openwin.Name = Nothing Then ex = True
                End If
                openwin.Title = foundWin.Title
                If openwin.Title <> "?" And Not ex Then windowList.Add(openwin)
            Next
            Return windowList
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Per-thread collection target for Enumerator. ThreadStatic gives each thread its own list, so
    ''' enumerations on different threads do not mix, but the field stays Nothing on a thread until
    ''' getAllVisibleWindows sets it there.
    ''' </summary>
    <ThreadStatic> Private _openwins As List(Of OpenWins)
    ''' <summary>
    ''' EnumWindows callback: appends each visible window with its title, read into a 256-character
    ''' buffer, and always returns True so enumeration covers all top-level windows.
    ''' </summary>
    Private Function Enumerator(hwnd As IntPtr, HideEmpty As Integer) As Boolean
        Dim sb As New StringBuilder(256)
        If NativeMethods.IsWindowVisible(hwnd) Then
            NativeMethods.GetWindowText(hwnd, sb, sb.Capacity)
            Dim strTitle As String = sb.ToString
            ' StrComp defaults to a binary comparison, so only the exact title "Program Manager"
            ' is skipped.
            If StrComp(strTitle, "Program Manager") <> 0 Then
                If HideEmpty = -1 Then
                    If StrComp(strTitle, "") = 0 Then Return True
                End If
                Dim openwin As New OpenWins
                Try
                    openwin.Title = sb.ToString
                    openwin.hwnd = hwnd
                    openwin.Name = Nothing
                Catch ex As Exception
                    openwin.Name = "(AccessDenied)"
                End Try
                _openwins.Add(openwin)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Access rights requested by GetProcessName when opening a process to read its image path.
    ''' </summary>
    Private PROCESS_QUERY_INFORMATION As UInt32 = &H400
    Private PROCESS_VM_READ As UInt32 = &H10

    ''' <summary>
    ''' Returns the executable file name of the process owning hWnd, for example "notepad.exe" from
    ''' its full image path, or Nothing for a zero handle or a process that cannot be opened.
    ''' Windows hosted by ApplicationFrameHost.exe are traced to the process of the hosted app,
    ''' whose name comes from Process.ProcessName and so has no ".exe" extension.
    ''' </summary>
    Friend Function GetProcessName(ByVal hWnd As IntPtr) As String
        Dim ProcessId As UInt32
        Dim ProcessName As String = Nothing
        If (hWnd = IntPtr.Zero) Then
            Return Nothing
        End If
        NativeMethods.GetWindowThreadProcessId(hWnd, ProcessId)
        Dim hProcess As IntPtr = NativeMethods.OpenProcess(PROCESS_QUERY_INFORMATION Or PROCESS_VM_READ, False, ProcessId)
        If (hProcess = IntPtr.Zero) Then
            NativeMethods.CloseHandle(hProcess)
            Return Nothing
        End If
        Dim size As Integer = 2000
        Dim sb As New System.Text.StringBuilder(size)
        Try
            ' size goes in as the buffer capacity and comes back as the number of characters
            ' written, which is why the string is cut to size afterwards.
            NativeMethods.QueryFullProcessImageName(hProcess, 0, sb, size)
        Catch ex As Exception
            NativeMethods.CloseHandle(hProcess)
            ' If the native call throws, the name comes from the managed Process API instead.
            Return IO.Path.GetFileName(Process.GetProcessById(CInt(ProcessId)).MainModule.FileName)
        End Try
        NativeMethods.CloseHandle(hProcess)
        ProcessName = sb.ToString(0, size)
        If IO.Path.GetFileName(ProcessName).Equals("ApplicationFrameHost.exe") Then
            ' The field is cleared first because ChildWindowCallback only writes it on a hit; a
            ' stale value from an earlier lookup would otherwise be reported for an unrelated
            ' window.
            _realProcess = Nothing
            ProcessName = Nothing
            Dim result As Process = Nothing
            ' The search runs over the child windows of the host process's main window, not of
            ' hWnd itself.
            result = GetRealProcess(Process.GetProcessById(CInt(ProcessId)))
            If result IsNot Nothing Then
                ProcessName = result.ProcessName
            End If
        End If
        If ProcessName Is Nothing Then
            Return Nothing
        End If
        Return IO.Path.GetFileName(ProcessName)
    End Function

    ''' <summary>
    ''' Result slot shared between GetRealProcess and ChildWindowCallback; unlike _openwins it is
    ''' not per-thread.
    ''' </summary>
    Private _realProcess As Process

    Private Function GetRealProcess(foregroundProcess As Process) As Process
        NativeMethods.EnumChildWindows(foregroundProcess.MainWindowHandle, AddressOf ChildWindowCallback, IntPtr.Zero)
        Return _realProcess
    End Function

    ''' <summary>
    ''' EnumChildWindows callback: records the first child window whose process is not
    ''' ApplicationFrameHost and returns False to stop the enumeration there.
    ''' </summary>
    Private Function ChildWindowCallback(hwnd As IntPtr, lparam As IntPtr) As Boolean
        Dim childProcess As Process = Process.GetProcessById(NativeMethods.GetWindowProcessId(hwnd))
        If childProcess.ProcessName <> "ApplicationFrameHost" Then
            _realProcess = childProcess
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Strips the "\\.\" prefix and everything from the first NUL character, so "\\.\NAME" followed
    ''' by NUL padding becomes "NAME".
    ''' </summary>
    Public Function FormatM(MonitorName As String) As String
        MonitorName = MonitorName.Replace("\\.\", "")
        Dim indexOf As Integer = MonitorName.IndexOf(ChrW(0))
        If indexOf > -1 Then
            MonitorName = MonitorName.Substring(0, MonitorName.IndexOf(ChrW(0)))
        End If
        Return MonitorName
    End Function

    ''' <summary>
    ''' Escapes text for an XML attribute value. Line breaks become character references because an
    ''' XML parser turns literal newlines in attributes into spaces. Nothing comes back as Nothing.
    ''' </summary>
    Public Function encodeEntry(entry As String) As String
        Dim tmp As String = entry
        If tmp IsNot Nothing Then
            ' "&" must be replaced first. Done later, it would turn the "&" of every entity
            ' already added into "&amp;".
            tmp = tmp.Replace("&", "&amp;")
            tmp = tmp.Replace("""", "&quot;")
            tmp = tmp.Replace("'", "&apos;")
            tmp = tmp.Replace("<", "&lt;")
            tmp = tmp.Replace(">", "&gt;")
            tmp = tmp.Replace(vbCrLf, "&#13;&#10;")
            tmp = tmp.Replace(vbLf, "&#10;")
            tmp = tmp.Replace(vbCr, "&#13;")
        End If
        Return tmp
    End Function

    Public Function GetRandom(minimum As Integer, maximum As Integer) As Integer
        Dim randomizer As New CryptoRandom
        Return randomizer.Next(minimum, maximum)
    End Function

    ''' <summary>
    ''' Splits value on delimiter without splitting inside double-quoted sections. Each regex match
    ''' is a run of quoted sections or characters other than the delimiter; leading spaces are
    ''' trimmed and empty pieces dropped. a, "b,c", d split on "," gives a, "b,c" and d, and with
    ''' DeleteQuotes the middle piece becomes b,c.
    ''' </summary>
    Public Function SplitWhilePreservingQuotedValues(value As String, delimiter As Char, Optional DeleteQuotes As Boolean = False) As IEnumerable(Of String)
        Dim r As New Regex(String.Format("(""[^""]*""|[^{0}])+", delimiter))
        Dim values As IEnumerable(Of String) = (From m As Match In r.Matches(value) Select m.Value.TrimStart(" "c)).Where(Function(v) Not String.IsNullOrEmpty(v)).ToArray()
        If DeleteQuotes Then
            Dim srings As String() = values.ToArray()
            For count = 0 To srings.Length - 1
                ' A piece that is a lone quote both starts and ends with a quote; skipping it
                ' avoids Substring(1, -1), which would throw.
                If srings(count) <> """" Then
                    If srings(count).StartsWith("""") And srings(count).EndsWith("""") Then
                        srings(count) = srings(count).Substring(1, srings(count).Length - 2)
                    End If
                End If
            Next
            Return srings
        Else
            Return values
        End If
    End Function

    ''' <summary>
    ''' Returns the first spoken variant of a command text, trimmed and cut to 100 characters. Text
    ''' with "[" or ";" is expanded by GetVariableCommands first, so "open [file;folder]" gives
    ''' "open file", with "..." appended when addetc is set; other text never gets the suffix. Any
    ''' exception returns strings as it stands at that point.
    ''' </summary>
    Public Function GetFirstString(strings As String, Optional addetc As Boolean = False) As String
        If strings Is Nothing Then Return strings
        Dim t As String = ""
        If addetc Then t = "..."
        Dim length As Integer = 100 'return length up to 100 chars / get only first command
        Try
            If strings.Contains("[") Or strings.Contains(";") Then
                strings = GetVariableCommands(strings)(0)
                If strings.Length < length Then length = strings.Length
                Return strings.Substring(0, length).Trim & t
            Else
                If strings.Length < length Then length = strings.Length
                Return strings.Substring(0, length).Trim
            End If
        Catch ex As Exception
            Return strings
        End Try
    End Function

    ''' <summary>
    ''' Handles a context-menu click for a TextBox by its tag. Edit commands are sent as keystrokes
    ''' to the focused control; "", "Internal" and "InternalEditable" paste the clicked item's text;
    ''' the search entries show the variable search dialog. Tags that are not strings are ignored.
    ''' </summary>
    Public Sub HandleTextBoxCTM(ByRef TextBox As TextBox, tag As Object, text As String)
        If tag IsNot Nothing Then
            If Not tag.GetType.Equals(GetType(String)) Then Exit Sub
        End If

        'Handle ctextbox ctmenu
        If text.Contains("&&") Then text = text.Replace("&&", "&")
        ' Menu texts double "&" so it displays instead of marking an access key; collapsing it
        ' here makes the item "{&&TAB}" paste "{&TAB}".
        Select Case tag
            Case "Undo"
                SendKeys.Send("^z")
            Case "Cut"
                SendKeys.Send("^x")
            Case "Copy"
                SendKeys.Send("^c")
            Case "Paste"
                SendKeys.Send("^v")
            Case "Delete"
                SendKeys.Send("{BS}")
            Case "Select"
                SendKeys.Send("^a")
            Case "", "Internal", "InternalEditable"
                TextBox.Paste(text)
            Case "SearchVariables", "{SearchVariables}"
                SearchVariables.ShowDialog(TextBox.FindForm)
                If SearchVariables.SelectedVariable <> "" Then
                    ' FillToolStrip tags the search entry "{SearchVariables}" or "SearchVariables"
                    ' depending on nobrackets, so the chosen name is wrapped in braces only in the
                    ' first case.
                    If tag = "{SearchVariables}" Then
                        text = "{" + SearchVariables.SelectedVariable + "}"
                    Else
                        text = SearchVariables.SelectedVariable
                    End If
                    TextBox.Paste(text)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' ComboBox counterpart of HandleTextBoxCTM. A ComboBox has no Paste(text), so inserted text is
    ''' spliced into Text by hand: a selection is removed first, the text goes in at the caret and
    ''' the caret moves past it. Text "abcdef" with characters 2-3 selected and "XY" inserted
    ''' becomes "abXYef" with the caret at 4.
    ''' </summary>
    Public Sub HandleComboBoxCTM(ByRef ComboBox As ComboBox, tag As Object, text As String)
        If tag IsNot Nothing Then
            If Not tag.GetType.Equals(GetType(String)) Then Exit Sub
        End If

        'Handle comboboxes ctmenu
        If text.Contains("&&") Then text = text.Replace("&&", "&")
        Select Case tag
            Case "Undo"
                SendKeys.Send("^z")
            Case "Cut"
                SendKeys.Send("^x")
            Case "Copy"
                SendKeys.Send("^c")
            Case "Paste"
                SendKeys.Send("^v")
            Case "Delete"
                SendKeys.Send("{BS}")
            Case "Select"
                SendKeys.Send("^a")
            Case "", "Internal", "InternalEditable", "SearchVariables", "{SearchVariables}"
                ' A search dialog closed without a choice leaves the combo text untouched.
                If tag = "SearchVariables" Or tag = "{SearchVariables}" Then
                    SearchVariables.ShowDialog(ComboBox.FindForm)
                    If SearchVariables.SelectedVariable <> "" Then
                        If tag = "{SearchVariables}" Then
                            text = "{" + SearchVariables.SelectedVariable + "}"
                        Else
                            text = SearchVariables.SelectedVariable
                        End If
                    Else
                        Exit Sub
                    End If
                End If

                If ComboBox.SelectionLength > 0 Then
                    Dim olds As Integer = ComboBox.SelectionStart
                    ' Assigning Text resets the selection, so the old start is saved first and
                    ' restored afterwards.
                    ComboBox.Text = ComboBox.Text.Substring(0, ComboBox.SelectionStart) + ComboBox.Text.Substring(ComboBox.SelectionStart + ComboBox.SelectionLength)
                    ComboBox.SelectionLength = 0
                    If ComboBox.SelectionStart <= olds Then ComboBox.SelectionStart = olds
                End If
                Dim insertAt As Integer = ComboBox.SelectionStart
                ComboBox.Text = ComboBox.Text.Substring(0, insertAt) + text + ComboBox.Text.Substring(insertAt)
                ComboBox.SelectionStart = insertAt + text.Length
        End Select

    End Sub

    ''' <summary>
    ''' True when profilename matches targets, which is a wildcard pattern or a ";"-separated list
    ''' of them with spaces trimmed; "Game*; Office" matches "Game 2". Empty targets never match.
    ''' </summary>
    Public Function CheckLinkedProfiles(ByRef profilename As String, ByRef targets As String) As Boolean
        If targets = "" Then Return False
        If targets.Contains(";"c) Then
            Dim tprofs() As String = targets.Split(";"c)
            For i = 0 To tprofs.Count - 1
                If CheckWildCard(profilename, tprofs(i).Trim) Then Return True
            Next
        Else
            If CheckWildCard(profilename, targets) Then Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Seconds since the last keyboard or mouse input, using the tick count recorded by
    ''' GetLastInputInfo. CInt rounds halves to even, so 1,500 ms gives 2 and 2,500 ms also gives 2.
    ''' A zero or negative difference gives 0, and an exception gives 10.
    ''' </summary>
    Public Function GetLastInputTime() As Integer
        Try
            Dim lii As New NativeMethods.LASTINPUTINFO
            lii.cbSize = Marshal.SizeOf(lii)
            lii.dwTime = 0
            NativeMethods.GetLastInputInfo(lii)
            Dim ticks As Integer = Environment.TickCount - lii.dwTime
            If ticks > 0 Then
                Return CInt(ticks / 1000)
            Else
                Return 0
            End If
        Catch ex As Exception
        End Try
        Return 10
    End Function

    ''' <summary>
    ''' Fills a context menu for variable insertion: edit commands, submenus of built-in variables,
    ''' an executable names submenu built when opened, a search entry, and four submenus of variable
    ''' names gathered from SetVariable actions. Names are wrapped in braces unless nobrackets is
    ''' set. Tooltips such as the date, microphone level and idle time are captured once when the
    ''' menu is built, not when it opens.
    ''' </summary>
    Public Sub FillToolStrip(ByRef ctmplaceholder As System.Windows.Forms.ContextMenuStrip, ByRef handler As System.EventHandler, Optional nobrackets As Boolean = False)
        Dim varstart As String = "{"
        Dim varend As String = "}"
        If nobrackets Then
            varstart = ""
            varend = ""
        End If

        ' The edit items carry only tags; HandleTextBoxCTM and HandleComboBoxCTM map those tags to
        ' keystrokes.
        Dim newtmpmenu As New ToolStripMenuItem
        newtmpmenu.ShortcutKeyDisplayString = "Strg+Z"
        newtmpmenu.Text = "Undo"
        newtmpmenu.Tag = "Undo"
        ctmplaceholder.Items.Add(newtmpmenu)
        ctmplaceholder.Items.Add(New ToolStripSeparator)

        newtmpmenu = New ToolStripMenuItem
        newtmpmenu.ShortcutKeyDisplayString = "Strg+X"
        newtmpmenu.Text = "Cut"
        newtmpmenu.Tag = "Cut"
        ctmplaceholder.Items.Add(newtmpmenu)

        newtmpmenu = New ToolStripMenuItem
        newtmpmenu.ShortcutKeyDisplayString = "Strg+C"
        newtmpmenu.Text = "Copy"
        newtmpmenu.Tag = "Copy"
        ctmplaceholder.Items.Add(newtmpmenu)

        newtmpmenu = New ToolStripMenuItem
        newtmpmenu.ShortcutKeyDisplayString = "Strg+V"
        newtmpmenu.Text = "Paste"
        newtmpmenu.Tag = "Paste"
        ctmplaceholder.Items.Add(newtmpmenu)

        ctmplaceholder.Items.Add(New ToolStripSeparator)
        ctmplaceholder.Items.Add("Delete").Tag = "Delete"

        newtmpmenu = New ToolStripMenuItem
        newtmpmenu.ShortcutKeyDisplayString = "Strg+A"
        newtmpmenu.Text = "Select all"
        newtmpmenu.Tag = "Select"
        ctmplaceholder.Items.Add(newtmpmenu)

        ctmplaceholder.Items.Add(New ToolStripSeparator)

        Dim tmp As New ToolStripMenuItem
        tmp.Name = "Misc"
        tmp.Text = "Misc..."
        tmp.Tag = "Menu"
        ' These tooltips read the current profile and the command being edited, so both must be
        ' set before the menu is built.
        tmp.DropDownItems.Add(varstart + "ProfileName" + varend, Nothing, handler).ToolTipText = ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).ProfileName
        tmp.DropDownItems.Add(varstart + "MacroName" + varend, Nothing, handler).ToolTipText = GetFirstString(AddMacro.CurrentCommand.RecocnitionText)
        tmp.DropDownItems.Add(varstart + "ProfileMacroGUID" + varend, Nothing, handler).ToolTipText = "Current profile/macro GUID: " & ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).GUID & "/" & AddMacro.CurrentCommand.GUID
        tmp.DropDownItems.Add(varstart + "RotateNumber" + varend, Nothing, handler).ToolTipText = "1 - " & Integer.MaxValue.ToString("N0")
        tmp.DropDownItems.Add(varstart + "ToggleState" + varend, Nothing, handler).ToolTipText = "0 = off, 1 = on"

        tmp.DropDownItems.Add(varstart + "ErrorLevel" + varend, Nothing, handler).ToolTipText = "Exit code from last FileOpen action"
        tmp.DropDownItems.Add(varstart + "CurrentWinTitle" + varend, Nothing, handler).ToolTipText = "The current window title"
        tmp.DropDownItems.Add(varstart + "CurrentWinProc" + varend, Nothing, handler).ToolTipText = "The current process name, e.g. ""notepad.exe"""
        tmp.DropDownItems.Add(varstart + "CurrentExePath" + varend, Nothing, handler).ToolTipText = "The current process path, e.g. ""C:\program files\VoiceMacro"""
        tmp.DropDownItems.Add(varstart + "DialogResult" + varend, Nothing, handler).ToolTipText = "0 = Dialog was closed (ESC or click on ""x"")" & vbNewLine & "1-3 = Button number that was clicked" & vbNewLine & "7 = Timeout"
        tmp.DropDownItems.Add(varstart + "ActivatedBy" + varend, Nothing, handler).ToolTipText = "0 = Voice" & vbNewLine & "1 = Key/Mouse button" & vbNewLine & "2 = Other macro" & vbNewLine & "3 = Testing" & vbNewLine & "4 = Auto (profile switch)" & vbNewLine & "5 = Command line" & vbNewLine & "6 = Scheduler" & vbNewLine & "7 = AutoEx" & vbNewLine & "8 = Plugin" & vbNewLine & "9 = Controller (Joystick/Gamepad)" & vbNewLine & "10 = Remote"
        tmp.DropDownItems.Add(varstart + "RecCommand" + varend, Nothing, handler).ToolTipText = "The recognized command with affixes (useful if you have multiple commands assigned to the same macro)"
        tmp.DropDownItems.Add(varstart + "OnlyCommand" + varend, Nothing, handler).ToolTipText = "The recognized command without affixes"
        tmp.DropDownItems.Add(varstart + "CommandPrefix" + varend, Nothing, handler).ToolTipText = "The recognized prefix"
        tmp.DropDownItems.Add(varstart + "CommandSuffix" + varend, Nothing, handler).ToolTipText = "The recognized suffix"
        tmp.DropDownItems.Add(varstart + "MicLevel" + varend, Nothing, handler).ToolTipText = "The current Audio level of the Microphone Input (0-100): " & Main.GetVariable("MicLevel", "")
        tmp.DropDownItems.Add(varstart + "VMWindowState" + varend, Nothing, handler).ToolTipText = "The current Window state of VoiceMacro Main Window(Minimized, Tray, Normal, Maximized)"
        tmp.DropDownItems.Add(varstart + "LastRecognized" + varend, Nothing, handler).ToolTipText = "The last recognized text (any recognized text, not just commands): " & Main.GetVariable("LastRecognized", "")
        tmp.DropDownItems.Add(varstart + "AudioDeviceName#" + varend, Nothing, handler).ToolTipText = "The name of the Audio Device with Device ID # (starting with 1)" & vbNewLine & "Example: {AudioDeviceName1}"
        tmp.DropDownItems.Add(varstart + "UserIdleTime" + varend, Nothing, handler).ToolTipText = "The time since last user interaction (in seconds): " & GetLastInputTime()
        tmp.DropDownItems.Add(varstart + "File://" + varend, Nothing, handler).ToolTipText = "The content of a file"
        tmp.DropDownItems.Add(varstart + "http://" + varend, Nothing, handler).ToolTipText = "The content of a web page"
        ' Tagging happens before the separator is added because tagInternal iterates the items as
        ' ToolStripMenuItem and a separator would fail that cast; the editable items added
        ' afterwards keep their own tag.
        tagInternal(tmp)

        tmp.DropDownItems.Add(New ToolStripSeparator)

        tmp.DropDownItems.Add(varstart + "RepeatCounter" + varend, Nothing, handler).ToolTipText = "Repeat count 1 - " & Integer.MaxValue.ToString("N0") & vbNewLine & "This variable is read- and writeable"
        ' The tag goes on the item just added, the last one in the collection, which makes the
        ' text handlers paste it like the other internal variables.
        tmp.DropDownItems(tmp.DropDownItems.Count - 1).Tag = "InternalEditable"
        tmp.DropDownItems.Add(varstart + "LoopCounter" + varend, Nothing, handler).ToolTipText = "Loop count (current loop block) 1 - " & Integer.MaxValue.ToString("N0") & vbNewLine & "This variable is read- and writeable"
        tmp.DropDownItems(tmp.DropDownItems.Count - 1).Tag = "InternalEditable"
        tmp.DropDownItems.Add(varstart + "LoopIndex" + varend, Nothing, handler).ToolTipText = "Loop index (current loop block) " + Integer.MaxValue.ToString("N0") + " - 0" & vbNewLine & "This variable is read- and writeable"
        tmp.DropDownItems(tmp.DropDownItems.Count - 1).Tag = "InternalEditable"
        tmp.DropDownItems.Add(varstart + "Clipboard" + varend, Nothing, handler).ToolTipText = "Get or Set content of the Clipboard (only text)" & vbNewLine & "This variable is read- and writeable"
        tmp.DropDownItems(tmp.DropDownItems.Count - 1).Tag = "InternalEditable"
        tmp.DropDownItems.Add(varstart + "IgnoreExceptions" + varend, Nothing, handler).ToolTipText = "Set this variable value with strings of commands to ignore while ""Ignore commands""" & vbNewLine & "is active (use "";"" to separate multiple commands)" & vbNewLine & "This variable is read- and writeable"
        tmp.DropDownItems(tmp.DropDownItems.Count - 1).Tag = "InternalEditable"
        tmp.DropDownItems.Add(varstart + "DisabledGroups" + varend, Nothing, handler).ToolTipText = "Set this variable value with a group name to temporarily disable it (use "";"" to separate multiple groups)" & vbNewLine & "This variable is read- and writeable"
        tmp.DropDownItems(tmp.DropDownItems.Count - 1).Tag = "InternalEditable"
        tmp.DropDownItems.Add(varstart + "SetWinExeName" + varend, Nothing, handler).ToolTipText = "Set this variable to specify a process (executable) name for any action with a target window." & vbNewLine & "Only target windows with that process name will get processed e.g.: notepad.exe" & vbNewLine & "This variable is read- and writeable"
        tmp.DropDownItems(tmp.DropDownItems.Count - 1).Tag = "InternalEditable"
        ctmplaceholder.Items.AddRange(New ToolStripItem() {tmp})

        tmp = New ToolStripMenuItem
        tmp.Name = "FileDialogsMenu"
        tmp.Text = "File + Folder..."
        tmp.Tag = "Menu"
        tmp.DropDownItems.Add(varstart + "DialogGetFile" + varend, Nothing, handler).ToolTipText = "Show a open file dialog and stores result in variable"
        tmp.DropDownItems.Add(varstart + "DialogSaveFile" + varend, Nothing, handler).ToolTipText = "Show a save file dialog and stores result in variable"
        tmp.DropDownItems.Add(varstart + "DialogGetFolder" + varend, Nothing, handler).ToolTipText = "Show a open foler dialog and stores result in variable"
        tagInternal(tmp)
        ctmplaceholder.Items.AddRange(New ToolStripItem() {tmp})

        tmp = New ToolStripMenuItem
        tmp.Name = "DateTimeMenu"
        tmp.Text = "Date + Time..."
        tmp.Tag = "Menu"
        tmp.DropDownItems.Add(varstart + "Time" + varend, Nothing, handler).ToolTipText = Now.ToShortTimeString
        tmp.DropDownItems.Add(varstart + "Date" + varend, Nothing, handler).ToolTipText = Now.ToShortDateString
        tmp.DropDownItems.Add(varstart + "FullTime" + varend, Nothing, handler).ToolTipText = Now.ToLongTimeString
        tmp.DropDownItems.Add(varstart + "FullDate" + varend, Nothing, handler).ToolTipText = Now.ToLongDateString
        tmp.DropDownItems.Add(varstart + "DateTime" + varend, Nothing, handler).ToolTipText = Now.ToString
        tmp.DropDownItems.Add(varstart + "DayNumeric" + varend, Nothing, handler).ToolTipText = Now.Day.ToString
        tmp.DropDownItems.Add(varstart + "DayNumeric00" + varend, Nothing, handler).ToolTipText = Format(Now, "dd")
        tmp.DropDownItems.Add(varstart + "DayOfWeek" + varend, Nothing, handler).ToolTipText = CInt(Now.DayOfWeek)
        tmp.DropDownItems.Add(varstart + "FullDay" + varend, Nothing, handler).ToolTipText = Format(Now, "dddd")
        tmp.DropDownItems.Add(varstart + "ShortDay" + varend, Nothing, handler).ToolTipText = Format(Now, "ddd")
        tmp.DropDownItems.Add(varstart + "MonthNumeric" + varend, Nothing, handler).ToolTipText = Now.Month.ToString
        tmp.DropDownItems.Add(varstart + "MonthNumeric00" + varend, Nothing, handler).ToolTipText = Format(Now, "MM")
        tmp.DropDownItems.Add(varstart + "FullMonth" + varend, Nothing, handler).ToolTipText = Format(Now, "MMMM")
        tmp.DropDownItems.Add(varstart + "ShortMonth" + varend, Nothing, handler).ToolTipText = Format(Now, "MMM")
        tmp.DropDownItems.Add(varstart + "Year" + varend, Nothing, handler).ToolTipText = Format(Now, "yy")
        tmp.DropDownItems.Add(varstart + "FullYear" + varend, Nothing, handler).ToolTipText = Now.Year.ToString
        tmp.DropDownItems.Add(varstart + "Hours" + varend, Nothing, handler).ToolTipText = Now.Hour.ToString
        tmp.DropDownItems.Add(varstart + "Hours00" + varend, Nothing, handler).ToolTipText = Format(Now, "HH")
        tmp.DropDownItems.Add(varstart + "Minutes" + varend, Nothing, handler).ToolTipText = Now.Minute.ToString
        tmp.DropDownItems.Add(varstart + "Minutes00" + varend, Nothing, handler).ToolTipText = Format(Now, "mm")
        tmp.DropDownItems.Add(varstart + "Seconds" + varend, Nothing, handler).ToolTipText = Now.Second.ToString
        tmp.DropDownItems.Add(varstart + "Seconds00" + varend, Nothing, handler).ToolTipText = Format(Now, "ss")
        tmp.DropDownItems.Add(varstart + "Milliseconds" + varend, Nothing, handler).ToolTipText = Now.Millisecond.ToString
        tmp.DropDownItems.Add(varstart + "ElapsedMilliseconds" + varend, Nothing, handler).ToolTipText = (Now.Ticks / TimeSpan.TicksPerMillisecond).ToString & " (used for a stopwatch)"
        tagInternal(tmp)
        ctmplaceholder.Items.AddRange(New ToolStripItem() {tmp})

        tmp = New ToolStripMenuItem
        tmp.Name = "MouseCoordinates"
        tmp.Text = "Mouse coordinates..."
        tmp.Tag = "Menu"
        tmp.DropDownItems.Add(varstart + "MouseX" + varend, Nothing, handler)
        tmp.DropDownItems.Add(varstart + "MouseY" + varend, Nothing, handler)
        tagInternal(tmp)
        ctmplaceholder.Items.AddRange(New ToolStripItem() {tmp})

        tmp = New ToolStripMenuItem
        tmp.Name = "CurrentWindow"
        tmp.Text = "Current Window..."
        tmp.Tag = "Menu"
        tmp.DropDownItems.Add(varstart + "WinPosX" + varend, Nothing, handler).ToolTipText = "Current window position X"
        tmp.DropDownItems.Add(varstart + "WinPosY" + varend, Nothing, handler).ToolTipText = "Current window position Y"
        tmp.DropDownItems.Add(varstart + "WinWidth" + varend, Nothing, handler).ToolTipText = "Current window width"
        tmp.DropDownItems.Add(varstart + "WinHeight" + varend, Nothing, handler).ToolTipText = "Current window height"
        tmp.DropDownItems.Add(varstart + "WinTransparency" + varend, Nothing, handler).ToolTipText = "Current window transparency" & vbNewLine & "Range is 0-255 (255 = Invisible)" & vbNewLine & "Note: If the window's transparency was not" & vbNewLine & "previously changed by VoiceMacro, the value returned is always 0"
        tagInternal(tmp)
        ctmplaceholder.Items.AddRange(New ToolStripItem() {tmp})


        tmp = New ToolStripMenuItem
        tmp.Name = "Special Characters"
        tmp.Text = "Special Characters..."
        tmp.Tag = "Menu"
        tmp.DropDownItems.Add(varstart + "&&TAB" + varend, Nothing, handler).ToolTipText = "Tabulator"
        tmp.DropDownItems.Add(varstart + "&&CR" + varend, Nothing, handler).ToolTipText = "Carriage return (Enter)"
        tmp.DropDownItems.Add(varstart + "&&LF" + varend, Nothing, handler).ToolTipText = "Linefeed"
        tmp.DropDownItems.Add(varstart + "&&CRLF" + varend, Nothing, handler).ToolTipText = "Carriage return + Linefeed"
        tmp.DropDownItems.Add(varstart + "&&QUOTE" + varend, Nothing, handler).ToolTipText = "Quote character ("")"
        tagInternal(tmp)
        ctmplaceholder.Items.AddRange(New ToolStripItem() {tmp})

        tmp = New ToolStripMenuItem
        tmp.Name = "Executable names"
        tmp.Text = "Executable names..."
        ' The click handler is stored in the tag so handlemenuprocs can attach it to the items it
        ' creates when the submenu opens.
        tmp.Tag = handler
        ' The disabled placeholder gives the submenu an item, so it can be opened and raise
        ' DropDownOpened, where the real list is built.
        tmp.DropDownItems.Add("Please wait...", Nothing, handler).ToolTipText = "Please wait..."
        AddHandler tmp.DropDownOpened, New System.EventHandler(AddressOf handlemenuprocs)
        tmp.DropDownItems(tmp.DropDownItems.Count - 1).Enabled = False
        ctmplaceholder.Items.AddRange(New ToolStripItem() {tmp})

        ctmplaceholder.Items.Add(New ToolStripSeparator)

        tmp = New ToolStripMenuItem
        tmp.Name = "Search variables..."
        tmp.Text = "Search variables..."
        tmp.Tag = varstart + "SearchVariables" + varend
        ctmplaceholder.Items.Add(tmp)

        'Variable names
        Dim GlobalVariables As New ToolStripMenuItem
        ' Submenus keyed by name suffix: "_g" global, "_p" profile, "_s" saved, any other name
        ' local.
        GlobalVariables.Name = "GlobalVariables"
        GlobalVariables.Text = "Global variables..."
        GlobalVariables.Tag = "Menu"
        Dim ProfileVariables As New ToolStripMenuItem
        ProfileVariables.Name = "ProfileVariables"
        ProfileVariables.Text = "Profile variables..."
        ProfileVariables.Tag = "Menu"
        Dim LocalVariables As New ToolStripMenuItem
        LocalVariables.Name = "LocalVariables"
        LocalVariables.Text = "Local variables..."
        LocalVariables.Tag = "Menu"
        Dim SavedVariables As New ToolStripMenuItem
        SavedVariables.Name = "SavedVariables"
        SavedVariables.Text = "Saved variables..."
        SavedVariables.Tag = "Menu"
        'Get SetVariable items
        If ProfilesMacros.CurrentProfiles IsNot Nothing Then
            ' Every loaded profile is scanned: "_g" and "_s" names are taken from any profile, all
            ' other names only from the current one; names without a suffix are not added in this
            ' loop.
            For i1 = 0 To ProfilesMacros.CurrentProfiles.Length - 1
                If ProfilesMacros.CurrentProfiles(i1).Commands IsNot Nothing Then
                    For i2 = 0 To ProfilesMacros.CurrentProfiles(i1).Commands.Length - 1
                        If ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions IsNot Nothing Then
                            For i3 = 0 To ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions.Length - 1
                                If ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).MacroType = 200 Then 'setvariable
                                    If ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name.EndsWith("_g") Or ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name.EndsWith("_s") Or i1 = ProfilesMacros.CurrentProfileIndex Then
                                        If ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name <> "" Then
                                            If ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name.EndsWith("_g") Then
                                                'check if current item name is included in tmp
                                                If GlobalVariables.DropDownItems.Find(ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name, True).Length = 0 Then
                                                    ' Find searches the item Name, which holds the bare
                                                    ' variable name without braces, so each name appears
                                                    ' once per submenu.
                                                    GlobalVariables.DropDownItems.Add(varstart + ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name + varend, Nothing, handler).Name = ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name
                                                End If
                                            ElseIf ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name.EndsWith("_p") Then
                                                If ProfileVariables.DropDownItems.Find(ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name, True).Length = 0 Then
                                                    ProfileVariables.DropDownItems.Add(varstart + ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name + varend, Nothing, handler).Name = ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name
                                                End If
                                            ElseIf ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name.EndsWith("_s") Then
                                                If SavedVariables.DropDownItems.Find(ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name, True).Length = 0 Then
                                                    SavedVariables.DropDownItems.Add(varstart + ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name + varend, Nothing, handler).Name = ProfilesMacros.CurrentProfiles(i1).Commands(i2).MacroActions(i3).SetVariable.Name
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        End If

        'Local variables
        If AddMacro.CurrentCommand.MacroActions IsNot Nothing Then
            ' The command being edited is scanned as well, so variables set there show up before
            ' the command is saved; this is the only source of the local variables submenu.
            If AddMacro.CurrentCommand.MacroActions.Length > 0 Then
                For i3 = 0 To AddMacro.CurrentCommand.MacroActions.Length - 1
                    If AddMacro.CurrentCommand.MacroActions(i3).MacroType = 200 Then
                        If AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name = "" Then
                            Continue For
                        End If
                        If AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name.EndsWith("_g") Then
                            If GlobalVariables.DropDownItems.Find(AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name, True).Length = 0 Then
                                GlobalVariables.DropDownItems.Add(varstart + AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name + varend, Nothing, handler).Name = AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name
                            End If
                        ElseIf AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name.EndsWith("_p") Then
                            If ProfileVariables.DropDownItems.Find(AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name, True).Length = 0 Then
                                ProfileVariables.DropDownItems.Add(varstart + AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name + varend, Nothing, handler).Name = AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name
                            End If
                        ElseIf AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name.EndsWith("_s") Then
                            If SavedVariables.DropDownItems.Find(AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name, True).Length = 0 Then
                                SavedVariables.DropDownItems.Add(varstart + AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name + varend, Nothing, handler).Name = AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name
                            End If
                        Else
                            If LocalVariables.DropDownItems.Find(AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name, True).Length = 0 Then
                                LocalVariables.DropDownItems.Add(varstart + AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name + varend, Nothing, handler).Name = AddMacro.CurrentCommand.MacroActions(i3).SetVariable.Name
                            End If
                        End If
                    End If
                Next
            End If
        End If
        ' Empty submenus are still added but disabled, so the menu layout stays the same whatever
        ' variables exist.
        ctmplaceholder.Items.AddRange(New ToolStripItem() {GlobalVariables})
        If GlobalVariables.DropDownItems.Count = 0 Then
            ctmplaceholder.Items(ctmplaceholder.Items.Count - 1).Enabled = False
        End If
        ctmplaceholder.Items.AddRange(New ToolStripItem() {ProfileVariables})
        If ProfileVariables.DropDownItems.Count = 0 Then
            ctmplaceholder.Items(ctmplaceholder.Items.Count - 1).Enabled = False
        End If
        ctmplaceholder.Items.AddRange(New ToolStripItem() {LocalVariables})
        If LocalVariables.DropDownItems.Count = 0 Then
            ctmplaceholder.Items(ctmplaceholder.Items.Count - 1).Enabled = False
        End If
        ctmplaceholder.Items.AddRange(New ToolStripItem() {SavedVariables})
        If SavedVariables.DropDownItems.Count = 0 Then
            ctmplaceholder.Items(ctmplaceholder.Items.Count - 1).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the executable names submenu on every opening: earlier entries are removed, the
    ''' placeholder is shown and painted while windows are enumerated, then one entry per distinct
    ''' process name is added, compared without regard to case.
    ''' </summary>
    Private Sub handlemenuprocs(sender As ToolStripMenuItem, e As EventArgs)
        Dim handler As System.EventHandler = DirectCast(sender.Tag, EventHandler)
        If sender.DropDownItems.Count > 1 Then
            sender.DropDown.SuspendLayout()
            sender.DropDownItems(0).Text = "Please wait..."
            sender.DropDownItems(0).Enabled = False
            ' Removal runs from the end so the indexes of the remaining items stay valid as items
            ' leave the collection.
            For count = sender.DropDownItems.Count - 1 To 1 Step -1
                sender.DropDownItems(count).Dispose()
            Next
            sender.DropDown.ResumeLayout()
        End If
        ' Update paints the "Please wait..." state before the enumeration blocks the UI thread.
        sender.DropDown.Update()
        Dim windowList As List(Of OpenWins) = getAllVisibleWindows(False, True)
        sender.DropDown.SuspendLayout()
        sender.DropDownItems.Clear()
        For Each win As OpenWins In windowList
            Try
                Dim contains As Boolean = False
                For i = 0 To sender.DropDownItems.Count - 1
                    If win.Name.ToUpper = sender.DropDownItems(i).Text.ToUpper Then
                        contains = True
                        Exit For
                    End If
                Next
                If Not contains Then
                    sender.DropDownItems.Add(win.Name, Nothing, handler).ToolTipText = "Note: process names are matched case-insensitive"
                End If
            Catch ex As Exception
                ' An exception while checking a window, such as a Name of Nothing, adds an
                ' "(AccessDenied)" entry, matching the placeholder that the window filters accept.
                sender.DropDownItems.Add("(AccessDenied)", Nothing, handler).ToolTipText = "Note: names from processes that deny access are returned as ""(AccessDenied)"""
            End Try
        Next
        sender.DropDown.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Marks every untagged item as "Internal", so a click pastes its text; VB compares a Nothing
    ''' tag as equal to "". Items that already carry a tag keep it.
    ''' </summary>
    Private Sub tagInternal(ByRef tmp As ToolStripMenuItem)
        For Each tsi As ToolStripMenuItem In tmp.DropDownItems
            If tsi.Tag = "" Then tsi.Tag = "Internal"
        Next
    End Sub

    ''' <summary>
    ''' Interop layouts for GetCursorInfo and GetIconInfo, used by CaptureCursor.
    ''' </summary>
    Public Class Win32Stuff
        Public Const SM_CXSCREEN As Integer = 0
        Public Const SM_CYSCREEN As Integer = 1
        Public Const CURSOR_SHOWING As Integer = &H1

        <StructLayout(LayoutKind.Sequential)>
        Public Structure CURSORINFO

            Public cbSize As Int32

            Public flags As Int32

            Public hCursor As IntPtr

            Public ptScreenPos As POINT
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Public Structure ICONINFO

            ''' <summary>
            ''' A Boolean field marshals as a 4-byte Win32 BOOL by default, which keeps the
            ''' following fields at the offsets the API writes.
            ''' </summary>
            Public fIcon As Boolean

            Public xHotspot As Int32

            Public yHotspot As Int32

            Public hbmMask As IntPtr

            Public hbmColor As IntPtr
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Public Structure POINT

            Public x As Int32

            Public y As Int32
        End Structure
    End Class

    ''' <summary>
    ''' Names a controller button. Numbers below 130 are plain buttons ("Button 5", or "B5" in short
    ''' form). 130-137, 140-147, 150-157 and 160-167 are POV hats 1-4, the units digit giving the
    ''' direction clockwise from up, so 152 reads "POV3  RIGHT". The short form does not apply to
    ''' POV values.
    ''' </summary>
    Public Function GetButtonDesc(button As Short, Optional ShortFormat As Boolean = False) As String
        If button < 130 Then
            If Not ShortFormat Then
                Return "Button " & CStr(button)
            Else
                Return "B" & CStr(button)
            End If
        End If

        Dim result As String = "POV"
        Dim Direction As Integer = 0
        Select Case button
            Case 130 To 137
                result += "1 "
                Direction = button - 130
            Case 140 To 147
                result += "2 "
                Direction = button - 140
            Case 150 To 157
                result += "3 "
                Direction = button - 150
            Case 160 To 167
                result += "4 "
                Direction = button - 160
        End Select
        ' Values from 130 up that fall outside the four ranges leave Direction at 0 and read "POV
        ' UP".
        Select Case Direction
            Case 0
                result += " UP"
            Case 1
                result += " UPRIGHT"
            Case 2
                result += " RIGHT"
            Case 3
                result += " DOWNRIGHT"
            Case 4
                result += " DOWN"
            Case 5
                result += " DOWNLEFT"
            Case 6
                result += " LEFT"
            Case 7
                result += " UPLEFT"
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Expands command text into the list of phrases to recognize. Without both "[" and "]" it is
    ''' just split on ";". Otherwise it is split into blocks at ";" outside brackets, number ranges
    ''' in parentheses are expanded, and each bracketed block is multiplied out: "move [(1-3)]
    ''' steps" gives "move 1 steps", "move 2 steps" and "move 3 steps".
    ''' </summary>
    Public Function GetVariableCommands(command As String) As String()
        If command.Contains("[") And command.Contains("]") Then
            Dim lst As New List(Of String)
            Dim cmds() As String = GetSingleCommandBlocks(command)
            For Each cmd In cmds
                If cmd.Contains("[") And cmd.Contains("]") Then
                    cmd = ParseNumberRange(cmd)
                    Dim extr As New Extraction
                    Dim type As Extraction.CheckResult = extr.Check(cmd)
                    Select Case type
                        Case Extraction.CheckResult.Processed
                            If extr.Commands IsNot Nothing Then lst.AddRange(extr.Commands.ToList)
                        ' NoBrackets adds nothing, and other failures only log, so a faulty block
                        ' drops out of the list while the other blocks are kept.
                        Case Extraction.CheckResult.NoBrackets
                        Case Extraction.CheckResult.ContainsEmpty
                            Main.WriteToLog("Empty command found in command: " & command, Color.Red, "-1", "!", "VoiceMacro Error!")
                        Case Else
                            Main.WriteToLog("Error generating voice commands list!", Color.Red, "-1", "!", "VoiceMacro Error!")
                    End Select
                Else
                    lst.Add(cmd)
                End If
            Next
            Return lst.ToArray
        End If
        Return command.Split(";"c)
    End Function

    ''' <summary>
    ''' Splits command at ";" characters that are not inside square brackets: "a;b [c;d];e" gives
    ''' "a", "b [c;d]" and "e". Brackets are tracked with one flag, so nesting is not recognized.
    ''' Trailing ";" characters are trimmed after each split, and the remainder is restarted from
    ''' index 0.
    ''' </summary>
    Public Function GetSingleCommandBlocks(command As String) As String()
        Dim result As New List(Of String)
        Dim check As Boolean = False
        Dim count As Integer = 0
        ' The loop stops before the last character, so a ";" in that position is never a split
        ' point; the TrimEnd after each split removes trailing separators.
        Do While count < command.Length - 1
            If command(count) = ";"c Then
                If check Then
                    count += 1
                    Continue Do
                End If
                result.Add(command.Substring(0, count).Trim)
                command = command.Substring(count + 1)
                command = command.TrimEnd(";"c)
                If command = "" Then Exit Do
                count = 0
            End If
            If command(count) = "["c Then check = True
            If command(count) = "]"c Then check = False
            count += 1
        Loop
        If command <> "" Then result.Add(command.Trim)
        Return result.ToArray
    End Function

    ''' <summary>
    ''' Replaces each parenthesized number range with its ";"-separated expansion, working from the
    ''' last "(" so inner ranges go first: "(1-3)" becomes "1;2;3". Every occurrence of the same
    ''' range text is replaced at once. An empty expansion becomes "0"; errors leave "ERR!" in the
    ''' text.
    ''' </summary>
    Public Function ParseNumberRange(command As String) As String
        Dim startbracket As Integer = 0
        Dim endbracket As Integer = 0
        Do While command.Contains("(") And command.Contains(")")
            startbracket = command.LastIndexOf("(", command.Length - 1)
            If startbracket = -1 Then Exit Do
            ' No ")" after the last "(" ends the loop and leaves the rest unchanged.
            endbracket = command.IndexOf(")", startbracket)
            If endbracket = -1 Then Exit Do
            Dim numrange As String = command.Substring(startbracket + 1, endbracket - startbracket - 1)
            Dim res As String = ExtractNumberRange(numrange)
            If res <> "" Then command = command.Replace("(" & numrange & ")", res) Else command = command.Replace("(" & numrange & ")", "0") 'if empty replace with "0"
        Loop
        Return command
    End Function

    ''' <summary>
    ''' Expands "start-end" or "start-end,step" into a ";"-separated list after removing spaces.
    ''' "1-10,3" gives "1;4;7;10" and "5-1,-1" gives "5;4;3;2;1". A step of 0 becomes 1. The start
    ''' cannot be negative, since the first "-" is taken as the separator. Failures are logged and
    ''' return "ERR!".
    ''' </summary>
    Public Function ExtractNumberRange([var] As String) As String
        'Get and build back Ranges to string
        Dim varorig As String = [var]
        Try
            [var] = [var].Replace(" ", "")
            Dim mul As Double = 1
            If [var].Contains(",") Then
                If Not IsNumeric([var].Substring([var].IndexOf(",") + 1)) Then
                    Main.AddLogEntry("Error: Numeric value expected after "","", but variable contains non-numeric values: """ & varorig & """", Color.Red, -1, "!", "Error: Numeric value expected")
                    Return "ERR!"
                End If
                ' The step is everything after the first comma and the range everything before it,
                ' so the "-" of a negative step never reaches the range parsing.
                mul = CDbl([var].Substring([var].IndexOf(",") + 1))
                [var] = [var].Substring(0, [var].IndexOf(","))
            End If
            Dim dash As Integer = [var].IndexOf("-")
            ' Both sides of the first "-" must be numeric; a missing dash also fails here, since
            ' AndAlso keeps Substring from running with dash -1.
            If Not (dash <> -1 AndAlso IsNumeric([var].Substring(0, dash))) OrElse Not IsNumeric([var].Substring(dash + 1)) Then
                Main.AddLogEntry("Error: Number range format is not valid: " & varorig, Color.Red, -1, "!", "Error: Invalid number range syntax")
                Return "ERR!"
            End If
            Dim numstart As Double = CDbl([var].Substring(0, dash))
            Dim numend As Double = CDbl([var].Substring(dash + 1))
            [var] = ""
            If mul = 0 Then mul = 1
            ' A range that runs against the step, such as "5-1" with step 1, adds nothing; the
            ' Substring below then throws on the empty text and the catch reports an invalid
            ' range.
            For a = numstart To numend Step mul
                [var] += a & ";"
            Next
            Return [var].Substring(0, [var].Length - 1)
        Catch ex As Exception
            Main.AddLogEntry("Error: Number range format is not valid: " & varorig, Color.Red, -1, "!", "Error: Invalid number range syntax")
            Return "ERR!"
        End Try
    End Function

    ''' <summary>
    ''' Multiplies one command with bracketed alternatives into all its variants. Analyser stores
    ''' the text as rows of a grid, one row for each literal part (one cell) or bracket group (one
    ''' cell per option); Process folds the rows together with Construct. Check resets all state, so
    ''' one instance can be reused.
    ''' </summary>
    Public Class Extraction

        ''' <summary>
        ''' Upper bound on the number of generated variants (10,201); three groups of 30 options
        ''' (27,000) exceed it.
        ''' </summary>
        Private CommandLimit As Integer = 101 * 101
        ''' <summary>
        ''' Bounds 101 in VB give 102 rows by 102 columns; an empty cell (Nothing) marks the end of
        ''' a row, and an empty first cell marks the end of the rows.
        ''' </summary>
        Private Constructor(101, 101) As String
        ''' <summary>
        ''' Sentinel for "nothing built yet": Construct sees it and returns the first row unchanged
        ''' instead of joining.
        ''' </summary>
        Public Commands() As String = {"***BaseConstructorArray***"}
        ''' <summary>
        ''' Set only when the limit is exceeded, to the number of variants that would have been
        ''' produced.
        ''' </summary>
        Public CMDTotalReported As Integer = 0

        Public Enum CheckResult
            [Default] = 0
            Processed = 1 'Good
            NoBrackets = 2
            InvalidNumber = 3
            InvalidOpenClose = 4
            ExceedsUpperLimit = 5
            ExceedsBlockLimit = 6
            ContainsEmpty = 7
            [Error] = 8 'Bad
        End Enum

        ''' <summary>
        ''' Validates and expands Text, leaving the variants in Commands only when the result is
        ''' Processed. Unequal bracket counts give InvalidNumber, a "]" ahead of its "[" gives
        ''' InvalidOpenClose, too many variants give ExceedsUpperLimit, and an empty variant gives
        ''' ContainsEmpty. Text without brackets returns NoBrackets and builds nothing.
        ''' </summary>
        Public Function Check(Text As String) As CheckResult
            Constructor = New String(101, 101) {}
            Commands = {"***BaseConstructorArray***"}
            CMDTotalReported = 0
            Try
                If Text.Contains("[") OrElse Text.Contains("]") Then

                    'Checking for obvious errors

                    Dim OpenCount As Integer = Text.Length - Text.Replace("[", "").Length
                    ' Brackets are counted by the length lost when removing them: "a [b] [c" has 2
                    ' "[" and 1 "]" and is rejected.
                    Dim CloseCount As Integer = Text.Length - Text.Replace("]", "").Length
                    If OpenCount <> CloseCount Then
                        Return CheckResult.InvalidNumber
                    Else
                        Dim StringPos As Integer = 0
                        Dim OpenPos As Integer
                        Dim ClosePos As Integer
                        ' Each pass needs the next "[" before the next "]" from the current
                        ' position; in "a ] b [" the first "[" sits after the first "]", so the
                        ' order is rejected.
                        For Instance As Integer = OpenCount To 1 Step -1
                            OpenPos = Text.IndexOf("[", StringPos)
                            ClosePos = Text.IndexOf("]", StringPos)
                            If OpenPos > ClosePos Then
                                Return CheckResult.InvalidOpenClose
                            Else
                                StringPos = ClosePos + 1
                            End If
                        Next
                    End If

                    'Analysing Text

                    Select Case Analyser(Text)

                        Case CheckResult.Default

                            'Check if Command limit isn't exceeded

                            Dim RowCount As Integer = 0
                            ' Rows are counted to the first empty row, then cells per row; the
                            ' product of the row sizes is the number of variants, checked before
                            ' anything is built.
                            Do Until Constructor(RowCount, 0) Is Nothing
                                RowCount += 1
                            Loop
                            Dim RowLength As New List(Of Integer)
                            For Row = 0 To RowCount - 1
                                Dim RowColCount As Integer = 0
                                Dim RowNum As Integer = 0
                                Do Until Constructor(Row, RowColCount) Is Nothing
                                    RowNum += 1
                                    RowColCount += 1
                                    ' The check runs after the increment, so counting stops before
                                    ' reading past the last column.
                                    If Row >= Constructor.GetLength(0) OrElse RowColCount >= Constructor.GetLength(1) Then
                                        Return CheckResult.ExceedsBlockLimit
                                    End If
                                Loop
                                RowLength.Add(RowNum)
                            Next
                            Dim ExpCount As Integer = 1
                            For Each Row As Integer In RowLength
                                ExpCount *= Row
                            Next
                            If ExpCount > CommandLimit Then
                                CMDTotalReported = ExpCount
                                Return CheckResult.ExceedsUpperLimit
                            End If

                        Case CheckResult.Error
                            Return CheckResult.Error

                        Case Else
                            Return CheckResult.Error

                    End Select
                    ' Process reports success as Default, which Check turns into Processed for
                    ' callers.
                    Select Case Process()

                        Case CheckResult.Default
                            Return CheckResult.Processed
                        Case CheckResult.Error
                            Return CheckResult.Error
                        Case CheckResult.ContainsEmpty
                            Return CheckResult.ContainsEmpty
                        Case Else
                            Return CheckResult.Error

                    End Select

                Else
                    Return CheckResult.NoBrackets
                End If
            Catch ex As Exception
                Return CheckResult.Error
            End Try
        End Function

        ''' <summary>
        ''' Fills the grid from left to right: text before each "[" becomes a one-cell row (trimmed,
        ''' skipped when blank), the bracket content split at ";" becomes a row of options, and text
        ''' after the last "]" becomes a final one-cell row. An empty "[]" adds no row, while an
        ''' empty option such as in "[a;]" is stored as "".
        ''' </summary>
        Public Function Analyser(Text As String) As CheckResult
            Text = Text.Trim
            Dim TextLength As Integer = Text.Length
            Dim TextArrayPos As Integer = 0
            Dim CharPos As Integer = 0

            Try
                Do Until CharPos >= TextLength
                    Dim ReadText As String = ""
                    Dim ReadVar As String = ""

                    ' The next "[" and the next "]" are paired by position, so the content between
                    ' them is taken literally, ";" separators included.
                    If Text.IndexOf("[", CharPos) <> -1 AndAlso Text.IndexOf("]", CharPos) <> -1 Then

                        Dim OpenPos As Integer = Text.IndexOf("[", CharPos)
                        Dim ClosePos As Integer = Text.IndexOf("]", CharPos)
                        ReadText = Text.Substring(CharPos, OpenPos - CharPos)
                        ReadVar = Text.Substring(OpenPos + 1, ClosePos - OpenPos - 1)

                        If Not String.IsNullOrWhiteSpace(ReadText) Then
                            Constructor(TextArrayPos, 0) = ReadText.Trim
                            TextArrayPos += 1
                        End If

                        If Not String.IsNullOrWhiteSpace(ReadVar) Then
                            Dim ReadVarArray As String() = ReadVar.Split(";"c)
                            Dim ReadVarPos As Integer = 0

                            For Each Command As String In ReadVarArray
                                Constructor(TextArrayPos, ReadVarPos) = Command.Trim
                                ReadVarPos += 1
                            Next

                            TextArrayPos += 1
                        End If

                        CharPos = ClosePos + 1

                    Else

                        If CharPos < TextLength Then
                            If TextLength - CharPos > 0 Then
                                ReadText = Text.Substring(CharPos, TextLength - CharPos)
                                Constructor(TextArrayPos, 0) = ReadText.Trim
                                CharPos = TextLength
                            Else
                                CharPos = TextLength
                            End If
                        Else
                            CharPos = TextLength
                        End If

                    End If

                Loop
            Catch ex As Exception
                Return CheckResult.Error
            End Try

            Return CheckResult.Default

        End Function

        ''' <summary>
        ''' Recounts rows and cells, enforces the variant limit again, then folds each row into
        ''' Commands with Construct. Rows "open", "file;folder" and "now" give "open file now" and
        ''' "open folder now". A variant that is "" or " " makes the result ContainsEmpty, as "[a;]"
        ''' alone does through its empty option.
        ''' </summary>
        Public Function Process() As CheckResult
            Try
                Dim RowCount As Integer = 0
                Do Until Constructor(RowCount, 0) Is Nothing
                    RowCount += 1
                Loop

                Dim RowLength As New List(Of Integer)

                For Row = 0 To RowCount - 1
                    Dim RowColCount As Integer = 0
                    Dim RowNum As Integer = 0
                    Do Until Constructor(Row, RowColCount) Is Nothing
                        RowNum += 1
                        RowColCount += 1
                    Loop
                    RowLength.Add(RowNum)
                Next
                Dim ExpCount As Integer = 1
                For Each Row As Integer In RowLength
                    ExpCount *= Row
                Next
                If ExpCount > CommandLimit Then
                    Return CheckResult.Error
                End If

                For Row = 0 To RowCount - 1
                    Dim TValues As New List(Of String)
                    Dim RowColCount As Integer = 0
                    Do Until Constructor(Row, RowColCount) Is Nothing
                        TValues.Add(Constructor(Row, RowColCount))
                        RowColCount += 1
                    Loop
                    Commands = Construct(Commands, TValues.ToArray)
                Next

                If Commands IsNot Nothing AndAlso Commands.Count > 0 Then
                    For i = 0 To Commands.Count - 1
                        If Commands(i) = "" Or Commands(i) = " " Then
                            Return CheckResult.ContainsEmpty
                        End If
                    Next
                End If

            Catch ex As Exception
                Return CheckResult.Error
            End Try
            Return CheckResult.Default
        End Function

        ''' <summary>
        ''' Joins every entry of A with every entry of B by a space and trims the result, in A-major
        ''' order, so 2 by 3 entries give 6. When A still holds the sentinel, B is returned as the
        ''' first row.
        ''' </summary>
        Public Function Construct(A As String(), B As String()) As String()
            Dim output As New List(Of String)
            If A(0) = "***BaseConstructorArray***" Then
                Return B
            Else
                For Each v1 In A
                    For Each v2 In B
                        Dim v3 As String = v1 & " " & v2
                        output.Add(v3.Trim)
                    Next
                Next
                Return output.ToArray
            End If
        End Function

    End Class

    ''' <summary>
    ''' Label that draws its text as a path: the outline is stroked with a pen and the fill painted
    ''' on top, so the fill covers the inner half of the stroke and only the outer half shows as
    ''' outline.
    ''' </summary>
    Public Class OutlineLabel
        Inherits System.Windows.Forms.Label

        ''' <summary>
        ''' Defaults: automatic width and contrast color, so a plain label gets an outline sized to
        ''' its font and opposite to its text color.
        ''' </summary>
        Public Sub New()

            OutlineForeColor = Drawing.Color.Black
            OutlineWidth = 2.0F
            OutlineAutoWidth = True
            OutlineDrawing = True
            OutlineAutoColor = True

        End Sub

        Public Property OutlineDrawing As Boolean

        Public Property OutlineForeColor As Drawing.Color

        Public Property OutlineWidth As Single

        Public Property OutlineAutoWidth As Boolean

        Public Property OutlineAutoColor As Boolean

        Protected Overrides Sub OnPaint(e As PaintEventArgs)

            ' Automatic width grows slower than the font: (0.5 × size)^0.6, so a 12-point font
            ' gives 6^0.6, about 2.93.
            If OutlineAutoWidth Then OutlineWidth = Math.Pow(0.5 * Font.Size, 0.6)
            If OutlineAutoColor Then OutlineForeColor = ContrastColor(ForeColor)

            Using gp As New Drawing2D.GraphicsPath()

                Using p As New Pen(OutlineForeColor, OutlineWidth) With {.LineJoin = Drawing2D.LineJoin.Round},
            sf As New StringFormat(), sb As Brush = New SolidBrush(ForeColor)

                    ' Only the horizontal part of TextAlign is mapped; the vertical part is not
                    ' applied to the StringFormat.
                    Select Case Me.TextAlign
                        Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                            sf.Alignment = StringAlignment.Near
                        Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                            sf.Alignment = StringAlignment.Center
                        Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                            sf.Alignment = StringAlignment.Far
                    End Select

                    ' AddString uses the label font family and style at the scaled size, laid out
                    ' within the client rectangle.
                    gp.AddString(Text, Font.FontFamily, Font.Style, CSng(Font.Size * 1.282051282), ClientRectangle, sf)

                    If OutlineDrawing Then
                        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                        e.Graphics.DrawPath(p, gp)
                    End If
                    e.Graphics.FillPath(sb, gp)
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Stops the control from painting through WM_SETREDRAW; it stays frozen until ResumeControl or
    ''' RedrawControl sends the message again.
    ''' </summary>
    Public Sub SuspendControl(this As Control)
        NativeMethods.SendMessage(this.Handle, WM_SETREDRAW, 0, 0)
    End Sub

    Public Sub ResumeControl(this As Control)
        RedrawControl(this, True)
    End Sub

    Private Const WM_SETREDRAW As Int32 = &HB

    ''' <summary>
    ''' Turns painting back on; with refresh set the control repaints at once, since changes made
    ''' while frozen were not drawn.
    ''' </summary>
    Public Sub RedrawControl(this As Control, refresh As Boolean)
        NativeMethods.SendMessage(this.Handle, WM_SETREDRAW, 1, 0)
        If refresh Then this.Refresh()
    End Sub

    ''' <summary>
    ''' Returns absPath relative to relPath when relPath is an ancestor of it, comparing path
    ''' segments without regard to case; otherwise absPath is returned unchanged.
    ''' "C:\VM\Sounds\a.wav" against "C:\VM" gives "Sounds\a.wav". A trailing separator on relPath
    ''' adds an empty segment that fails the comparison, so absPath then comes back unchanged.
    ''' </summary>
    Public Function GetRelativePath(absPath As String, relPath As String) As String
        Dim absParts As String() = absPath.Split(IO.Path.DirectorySeparatorChar)
        Dim relParts As String() = relPath.Split(IO.Path.DirectorySeparatorChar)
        Dim len As Integer = If(absParts.Length < relParts.Length, absParts.Length, relParts.Length)
        Dim lastCommonIndex As Integer = -1
        For i As Integer = 0 To len - 1
            If absParts(i).Equals(relParts(i), StringComparison.OrdinalIgnoreCase) Then
                lastCommonIndex = i
            Else : Exit For
            End If
        Next
        ' Every segment of relPath has to match, so a path outside relPath is never rewritten with
        ' ".." segments.
        If lastCommonIndex = -1 Or lastCommonIndex < relParts.Length - 1 Then
            Return absPath
        Else
            Dim relativePath As New Text.StringBuilder()
            For x As Integer = lastCommonIndex + 1 To relParts.Length - 1
                relativePath.Append("..")
                relativePath.Append(IO.Path.DirectorySeparatorChar)
            Next
            For x As Integer = lastCommonIndex + 1 To absParts.Length - 2
                relativePath.Append(absParts(x))
                relativePath.Append(IO.Path.DirectorySeparatorChar)
            Next
            relativePath.Append(absParts(absParts.Length - 1))
            Return relativePath.ToString()
        End If
    End Function

    ''' <summary>
    ''' Matches with the VB Like operator, where "*" and "?" are wildcards, while "[" and "#" in the
    ''' pattern are made literal. "[" is escaped before "#" because the "[#]" produced for "#" would
    ''' otherwise get its own "[" escaped again. A pattern that Like rejects gives False.
    ''' </summary>
    Friend Function CheckWildCard(ByVal _string As String, ByVal _pattern As String) As Boolean
        _pattern = _pattern.Replace("[", "[[]")
        _pattern = _pattern.Replace("#", "[#]")
        Try
            Return _string Like _pattern
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
