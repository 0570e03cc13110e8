' Declares the Windows API functions that the program calls through platform invoke, from user32,
' gdi32, kernel32 and dwmapi, grouped into window, input, screen/cursor and process calls. A few
' members are managed wrappers rather than raw imports. SetWindowLongPtr picks an entry point by
' process bitness, GetWindowRectAndBorder combines the window rectangle with the desktop window
' manager's visible frame, and GetWindowProcessId hides the thread id. Handles returned by
' GetWindowDC, CopyIcon, GetIconInfo and OpenProcess must be released by the caller with
' ReleaseDC, DestroyIcon, DeleteObject and CloseHandle respectively.
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' SetWindowPos flags. Used unqualified (AddChangeDisplayStyle), so it sits beside NativeMethods.
''' </summary>
<Flags>
Friend Enum SPF As Integer
    ''' <summary>
    ''' Each member is a separate bit, so callers combine them with Or; SWP_NOSIZE makes
    ''' SetWindowPos ignore cx/cy, and SWP_NOMOVE makes it ignore X/Y.
    ''' </summary>
    SWP_NOSIZE = &H1
    SWP_NOMOVE = &H2
    SWP_NOZORDER = &H4
    SWP_NOREDRAW = &H8
    SWP_NOACTIVATE = &H10
    ''' <summary>
    ''' Makes Windows recalculate the non-client area, which is needed for style changes written
    ''' with SetWindowLong to take visible effect.
    ''' </summary>
    SWP_FRAMECHANGED = &H20
    SWP_SHOWWINDOW = &H40
    SWP_HIDEWINDOW = &H80
End Enum

''' <summary>
''' Windows API declarations. Friend, because several signatures take the Friend structures of
''' Modules (INPUT, RECT, Win32Stuff.CURSORINFO/ICONINFO). Functions with an A/W pair name the W entry
''' point and use Unicode strings.
''' </summary>
Friend NotInheritable Class NativeMethods

    ''' <summary>
    ''' Attribute index for DwmGetWindowAttribute that returns the visible frame rectangle in screen
    ''' coordinates, as opposed to the larger rectangle that GetWindowRect reports.
    ''' </summary>
    Private Const DWMWA_EXTENDED_FRAME_BOUNDS As Integer = 9

    ''' <summary>
    ''' The callback returns True to continue enumeration and False to stop it; lParam is passed
    ''' through unchanged from EnumWindows.
    ''' </summary>
    Public Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Boolean
    Public Delegate Function EnumChildProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    <StructLayout(LayoutKind.Sequential)>
    Public Structure LASTINPUTINFO
        ''' <summary>
        ''' Must be set to Marshal.SizeOf of this structure before GetLastInputInfo is called,
        ''' otherwise the call fails.
        ''' </summary>
        Public cbSize As Integer
        ''' <summary>Tick count (ms since start-up) of the last input event.</summary>
        Public dwTime As Integer
    End Structure

#Region "Windows"
    <DllImport("user32.dll")>
    Public Shared Function GetForegroundWindow() As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As SPF) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function MoveWindow(ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' Returns only 32 bits, which is enough for style words; pointer-sized values go through
    ''' SetWindowLongPtr.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowLongW")>
    Public Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="SetWindowLongW")>
    Public Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="SetWindowLongPtrW")>
    Private Shared Function SetWindowLongPtr64(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' 32-bit user32 has no SetWindowLongPtrW, so a 32-bit process goes through SetWindowLongW.
    ''' </summary>
    Public Shared Function SetWindowLongPtr(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As IntPtr) As IntPtr
        ' An IntPtr of 8 bytes means a 64-bit process, where the Ptr entry point exists.
        If IntPtr.Size = 8 Then Return SetWindowLongPtr64(hWnd, nIndex, dwNewLong)
        ' In a 32-bit process a pointer fits in 32 bits, so ToInt32 loses nothing, and the
        ' previous value is widened back into an IntPtr.
        Return New IntPtr(SetWindowLong(hWnd, nIndex, dwNewLong.ToInt32))
    End Function

    ''' <summary>
    ''' bAlpha runs from 0 (fully transparent) to 255 (opaque), and dwFlags selects whether crKey,
    ''' bAlpha or both apply; this only affects windows with the layered extended style.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function SetLayeredWindowAttributes(ByVal hWnd As IntPtr, ByVal crKey As UInteger, ByVal bAlpha As Byte, ByVal dwFlags As UInteger) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="GetWindowRect")>
    Public Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function

    <DllImport("dwmapi.dll")>
    Private Shared Function DwmGetWindowAttribute(ByVal hWnd As IntPtr, ByVal dwAttribute As Integer, ByRef pvAttribute As RECT, ByVal cbAttribute As Integer) As Integer
    End Function

    ''' <summary>
    ''' pos is the window rectangle; border holds the invisible frame margins around the visible
    ''' frame (left, top, right, bottom), all 0 when the desktop window manager cannot tell them.
    ''' </summary>
    Public Shared Function GetWindowRectAndBorder(ByVal hWnd As IntPtr, ByRef pos As RECT, ByRef border As RECT) As Boolean
        ' Cleared first, so the border reads as all zeros whenever the DWM query fails or is
        ' unavailable.
        border = New RECT
        If Not GetWindowRect(hWnd, pos) Then Return False
        Dim frame As RECT
        ' If dwmapi.dll or its entry point is missing, the exception is swallowed and the zero
        ' border stands.
        Try
            ' A result of 0 is S_OK. Example: pos.Left 100 with frame.Left 107 gives border.Left
            ' 7, and pos.Right 900 with frame.Right 893 gives border.Right 7.
            If DwmGetWindowAttribute(hWnd, DWMWA_EXTENDED_FRAME_BOUNDS, frame, Marshal.SizeOf(frame)) = 0 Then
                border.Left = frame.Left - pos.Left
                border.Top = frame.Top - pos.Top
                border.Right = pos.Right - frame.Right
                border.Bottom = pos.Bottom - frame.Bottom
            End If
        Catch ex As DllNotFoundException
        Catch ex As EntryPointNotFoundException
        End Try
        ' Returns True even when only the window rectangle could be read; False comes solely from
        ' a failed GetWindowRect.
        Return True
    End Function

    ''' <summary>
    ''' The StringBuilder's capacity must be at least nMaxCount characters; longer titles are
    ''' truncated, and the return value is the number of characters copied, 0 for no text or
    ''' failure.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowTextW", CharSet:=CharSet.Unicode, ExactSpelling:=True)>
    Public Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="SetWindowTextW", CharSet:=CharSet.Unicode, ExactSpelling:=True)>
    Public Shared Function SetWindowText(ByVal hWnd As IntPtr, ByVal lpString As String) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="FindWindowW", CharSet:=CharSet.Unicode, ExactSpelling:=True)>
    Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    ''' <summary>
    ''' The callback runs synchronously on the calling thread for each top-level window before
    ''' EnumWindows returns.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function EnumWindows(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As Integer) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function EnumChildWindows(ByVal hWndParent As IntPtr, ByVal lpEnumFunc As EnumChildProc, ByVal lParam As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As UInteger) As UInteger
    End Function

    Public Shared Function GetWindowProcessId(ByVal hWnd As IntPtr) As Integer
        Dim pid As UInteger
        ' The returned thread id is discarded; pid starts at 0, so a call that writes nothing
        ' yields 0.
        GetWindowThreadProcessId(hWnd, pid)
        Return CInt(pid)
    End Function

    ''' <summary>
    ''' Blocks until the target window has processed the message, whereas PostMessage only queues it
    ''' and returns at once.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessageW")>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="PostMessageW")>
    Public Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The hotkey arrives as WM_HOTKEY in hWnd's message queue with id in wParam, and it stays
    ''' registered until UnregisterHotKey is called with the same hWnd and id.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As UInteger, ByVal vk As UInteger) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
    End Function
#End Region

#Region "Input"
    ''' <summary>
    ''' cbSize must be Marshal.SizeOf of one INPUT; the result is the number of events inserted, and
    ''' 0 means input was blocked.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function SendInput(ByVal nInputs As UInteger, ByVal pInputs As INPUT(), ByVal cbSize As Integer) As UInteger
    End Function

    <DllImport("user32.dll", EntryPoint:="MapVirtualKeyW")>
    Public Shared Function MapVirtualKey(ByVal uCode As UInteger, ByVal uMapType As UInteger) As UInteger
    End Function

    <DllImport("user32.dll")>
    Public Shared Function BlockInput(ByVal fBlockIt As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' A negative result (high bit set) means the key is down, and the low bit is the toggle state;
    ''' the state is read as of the caller's message queue, whereas GetAsyncKeyState reads the state
    ''' at the moment of the call.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function GetKeyState(ByVal nVirtKey As Integer) As Short
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetAsyncKeyState(ByVal vKey As Integer) As Short
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) As Boolean
    End Function

    ''' <summary>
    ''' The layout is named by its hexadecimal KLID string; IntPtr.Zero is returned on failure.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="LoadKeyboardLayoutW", CharSet:=CharSet.Unicode, ExactSpelling:=True)>
    Public Shared Function LoadKeyboardLayout(ByVal pwszKLID As String, ByVal Flags As UInteger) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Shared Function UnloadKeyboardLayout(ByVal hkl As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The low byte of the result is the virtual key and the high byte is the shift state; -1 means
    ''' no key in that layout produces the character.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="VkKeyScanExW", CharSet:=CharSet.Unicode, ExactSpelling:=True)>
    Public Shared Function VkKeyScanEx(ByVal ch As Char, ByVal dwhkl As IntPtr) As Short
    End Function
#End Region

#Region "Screen and cursor"
    ''' <summary>
    ''' The DC covers the whole window including its frame and must be returned with ReleaseDC using
    ''' the same hWnd.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Returns a COLORREF with red in the lowest byte, or CLR_INVALID for points outside the
    ''' clipping region.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Public Shared Function GetPixel(ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer) As UInteger
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetCursorInfo(ByRef pci As Win32Stuff.CURSORINFO) As Boolean
    End Function

    ''' <summary>
    ''' The copy belongs to the caller and is freed with DestroyIcon.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function CopyIcon(ByVal hIcon As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Fills ICONINFO with newly created mask and colour bitmaps, which the caller frees with
    ''' DeleteObject.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function GetIconInfo(ByVal hIcon As IntPtr, ByRef piconinfo As Win32Stuff.ICONINFO) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    <DllImport("gdi32.dll")>
    Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function
#End Region

#Region "Processes"
    ''' <summary>
    ''' Returns IntPtr.Zero when access is denied or the process is gone; a non-zero handle must be
    ''' closed with CloseHandle.
    ''' </summary>
    <DllImport("kernel32.dll")>
    Public Shared Function OpenProcess(ByVal dwDesiredAccess As UInteger, ByVal bInheritHandle As Boolean, ByVal dwProcessId As UInteger) As IntPtr
    End Function

    <DllImport("kernel32.dll")>
    Public Shared Function CloseHandle(ByVal hObject As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' On input, lpdwSize is the StringBuilder's capacity in characters; on output, it holds the
    ''' length written without the terminator. A dwFlags value of 0 asks for a normal Win32 path.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="QueryFullProcessImageNameW", CharSet:=CharSet.Unicode, ExactSpelling:=True)>
    Public Shared Function QueryFullProcessImageName(ByVal hProcess As IntPtr, ByVal dwFlags As Integer, ByVal lpExeName As StringBuilder, ByRef lpdwSize As Integer) As Boolean
    End Function
#End Region

End Class
