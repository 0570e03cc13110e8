' Part of the GlobalHook.dll stand-in: where the Windows low-level hook gets its input, this reads
' every key, button and pointer event of the X display through the RECORD extension (libXtst) and
' raises it as AddHook's events, with X keysyms mapped to Keys.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms

Namespace GlobalHookMonitor

    Friend NotInheritable Class XRecordListener
        Private Const KeyPressEvent As Byte = 2, KeyReleaseEvent As Byte = 3, ButtonPressEvent As Byte = 4, ButtonReleaseEvent As Byte = 5, MotionNotifyEvent As Byte = 6
        Private Const ShiftMask As Integer = 1, LockMask As Integer = 2, ControlMask As Integer = 4, Mod1Mask As Integer = 8, Mod2Mask As Integer = 16
        Private Const XRecordAllClients As Integer = 3, XRecordFromServer As Integer = 0

        <UnmanagedFunctionPointer(CallingConvention.Cdecl)>
        Private Delegate Sub InterceptProc(closure As IntPtr, data As IntPtr)

        <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(display As IntPtr) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XSync(display As IntPtr, discard As Boolean) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XFree(data As IntPtr) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XKeycodeToKeysym(display As IntPtr, keycode As Byte, index As Integer) As IntPtr
        End Function
        <DllImport("libXtst.so.6")> Private Shared Function XRecordQueryVersion(display As IntPtr, ByRef major As Integer, ByRef minor As Integer) As Integer
        End Function
        <DllImport("libXtst.so.6")> Private Shared Function XRecordAllocRange() As IntPtr
        End Function
        <DllImport("libXtst.so.6")> Private Shared Function XRecordCreateContext(display As IntPtr, datumFlags As Integer, ByRef clients As IntPtr, clientCount As Integer, ByRef ranges As IntPtr, rangeCount As Integer) As IntPtr
        End Function
        <DllImport("libXtst.so.6")> Private Shared Function XRecordEnableContextAsync(display As IntPtr, context As IntPtr, callback As InterceptProc, closure As IntPtr) As Integer
        End Function
        <DllImport("libXtst.so.6")> Private Shared Sub XRecordProcessReplies(display As IntPtr)
        End Sub
        <DllImport("libXtst.so.6")> Private Shared Sub XRecordFreeData(data As IntPtr)
        End Sub

        Private Shared Started As Boolean
        ' Control connection: creates the context and looks up keysyms, only ever on the hook thread.
        Private Shared ControlDisplay As IntPtr
        ' Kept referenced for as long as the native side may call it.
        Private Shared Callback As InterceptProc = AddressOf Intercept
        ' Keypad operators in Keys order (Multiply, Add, Separator, Subtract, Decimal, Divide) match
        ' XK_KP_Multiply..XK_KP_Divide; these are XK_Home..XK_End (and XK_KP_Home..XK_KP_End).
        Private Shared ReadOnly NavigationKeys As Keys() = {Keys.Home, Keys.Left, Keys.Up, Keys.Right, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.End}

        ''' <summary>Starts the hook thread once; without an X display or RECORD nothing is raised.</summary>
        Friend Shared Sub Start()
            SyncLock Callback
                If Started Then Exit Sub
                Started = True
            End SyncLock
            Dim t As New Thread(AddressOf Run) With {.IsBackground = True, .Name = "GlobalHook X RECORD"}
            t.Start()
        End Sub

        Private Shared Sub Run()
            Dim control = XOpenDisplay(IntPtr.Zero)
            If control = IntPtr.Zero Then Exit Sub
            ' RECORD delivers its data on a connection of its own.
            Dim data = XOpenDisplay(IntPtr.Zero)
            Dim major, minor As Integer
            If data = IntPtr.Zero OrElse XRecordQueryVersion(control, major, minor) = 0 Then
                XCloseDisplay(control)
                If data <> IntPtr.Zero Then XCloseDisplay(data)
                Exit Sub
            End If
            ControlDisplay = control
            ' device_events (bytes 18 and 19 of XRecordRange) from KeyPress to MotionNotify.
            Dim range = XRecordAllocRange()
            Marshal.WriteByte(range, 18, KeyPressEvent)
            Marshal.WriteByte(range, 19, MotionNotifyEvent)
            Dim context = XRecordCreateContext(control, 0, New IntPtr(XRecordAllClients), 1, range, 1)
            XFree(range)
            XSync(control, False)
            If context = IntPtr.Zero OrElse XRecordEnableContextAsync(data, context, Callback, IntPtr.Zero) = 0 Then Exit Sub
            ' Polled rather than blocked in native code, so the runtime can end this thread at exit.
            Do
                XRecordProcessReplies(data)
                Thread.Sleep(5)
            Loop
        End Sub

        Private Shared Sub Intercept(closure As IntPtr, data As IntPtr)
            Try
                ' XRecordInterceptData: category at 24, data at 32; the data is the wire event:
                ' type, detail (keycode/button), root x/y at 20/22, modifier state at 28.
                If Marshal.ReadInt32(data, 24) = XRecordFromServer Then
                    Dim ev = Marshal.ReadIntPtr(data, 32)
                    Dispatch(Marshal.ReadByte(ev, 0) And &H7F, Marshal.ReadByte(ev, 1), Marshal.ReadInt16(ev, 20), Marshal.ReadInt16(ev, 22), Marshal.ReadInt16(ev, 28) And &HFFFF)
                End If
            Catch ex As Exception
            Finally
                XRecordFreeData(data)
            End Try
        End Sub

        Private Shared Sub Dispatch(type As Integer, detail As Integer, x As Integer, y As Integer, state As Integer)
            Select Case type
                Case KeyPressEvent, KeyReleaseEvent
                    Dim key = KeyOf(detail, state)
                    If key = Keys.None Then Exit Sub
                    If (state And ShiftMask) <> 0 Then key = key Or Keys.Shift
                    If (state And ControlMask) <> 0 Then key = key Or Keys.Control
                    If (state And Mod1Mask) <> 0 Then key = key Or Keys.Alt
                    AddHook.Raise(If(type = KeyPressEvent, "KeyDown", "KeyUp"), Nothing, New KeyEventArgs(key))
                    If type = KeyPressEvent Then
                        Dim ch = CharOf(detail, state)
                        If ch <> ChrW(0) Then AddHook.Raise("KeyPress", Nothing, New KeyPressEventArgs(ch))
                    End If
                Case ButtonPressEvent, ButtonReleaseEvent
                    ' Buttons 4/5 are the wheel up/down, 6/7 the horizontal wheel; only presses count.
                    If detail >= 4 AndAlso detail <= 7 Then
                        If type = ButtonPressEvent Then AddHook.Raise("MouseWheel", Nothing, New MouseEventArgs(MouseButtons.None, 0, x, y, If(detail = 4, 120, If(detail = 5, -120, 0))), CShort(If(detail < 6, 0, detail - 5)))
                        Exit Sub
                    End If
                    Dim button = If(detail = 1, MouseButtons.Left, If(detail = 2, MouseButtons.Middle, If(detail = 3, MouseButtons.Right, If(detail = 8, MouseButtons.XButton1, If(detail = 9, MouseButtons.XButton2, MouseButtons.None)))))
                    If button = MouseButtons.None Then Exit Sub
                    Dim e As New MouseEventArgs(button, 1, x, y, 0)
                    If type = ButtonPressEvent Then
                        AddHook.Raise("MouseDown", Nothing, e)
                    Else
                        AddHook.Raise("MouseUp", Nothing, e)
                        AddHook.Raise("MouseClick", Nothing, e)
                    End If
                Case MotionNotifyEvent
                    AddHook.Raise("MouseMove", Nothing, New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
            End Select
        End Sub

        ''' <summary>The keysym of a key: its second column when shifted, else its first; with Num Lock on the keypad gives its digits.</summary>
        Private Shared Function SymOf(keycode As Integer, state As Integer, shifted As Boolean) As Long
            Dim sym = XKeycodeToKeysym(ControlDisplay, CByte(keycode), If(shifted, 1, 0)).ToInt64()
            If Not shifted AndAlso (state And Mod2Mask) <> 0 Then
                Dim keypad = XKeycodeToKeysym(ControlDisplay, CByte(keycode), 1).ToInt64()
                If keypad >= &HFFAA AndAlso keypad <= &HFFB9 Then sym = keypad
            End If
            If sym = 0 AndAlso shifted Then Return SymOf(keycode, state, False)
            Return sym
        End Function

        ''' <summary>The virtual key of an X keycode (US layout), left and right modifiers apart.</summary>
        Private Shared Function KeyOf(keycode As Integer, state As Integer) As Keys
            Dim sym = SymOf(keycode, state, False)
            Select Case sym
                Case &H61 To &H7A : Return CType(sym - 32, Keys)
                Case &H41 To &H5A, &H30 To &H39 : Return CType(sym, Keys)
                Case &H20 : Return Keys.Space
                Case &H3B : Return Keys.OemSemicolon
                Case &H3D : Return Keys.Oemplus
                Case &H2C : Return Keys.Oemcomma
                Case &H2D : Return Keys.OemMinus
                Case &H2E : Return Keys.OemPeriod
                Case &H2F : Return Keys.OemQuestion
                Case &H60 : Return Keys.Oemtilde
                Case &H5B : Return Keys.OemOpenBrackets
                Case &H5C : Return Keys.OemPipe
                Case &H5D : Return Keys.OemCloseBrackets
                Case &H27 : Return Keys.OemQuotes
                Case &H3C : Return Keys.OemBackslash
                Case &HFFBE To &HFFD5 : Return CType(Keys.F1 + (sym - &HFFBE), Keys)
                Case &HFFB0 To &HFFB9 : Return CType(Keys.NumPad0 + (sym - &HFFB0), Keys)
                Case &HFFAA To &HFFAF : Return CType(Keys.Multiply + (sym - &HFFAA), Keys)
                Case &HFF50 To &HFF57 : Return NavigationKeys(CInt(sym - &HFF50))
                Case &HFF95 To &HFF9C : Return NavigationKeys(CInt(sym - &HFF95))
                Case &HFF08 : Return Keys.Back
                Case &HFF09 : Return Keys.Tab
                Case &HFF0B, &HFF9D : Return Keys.Clear
                Case &HFF0D, &HFF8D : Return Keys.Return
                Case &HFF13 : Return Keys.Pause
                Case &HFF14 : Return Keys.Scroll
                Case &HFF1B : Return Keys.Escape
                Case &HFF61 : Return Keys.PrintScreen
                Case &HFF63, &HFF9E : Return Keys.Insert
                Case &HFFFF, &HFF9F : Return Keys.Delete
                Case &HFF67 : Return Keys.Apps
                Case &HFF7F : Return Keys.NumLock
                Case &HFFE5 : Return Keys.CapsLock
                Case &HFFE1 : Return Keys.LShiftKey
                Case &HFFE2 : Return Keys.RShiftKey
                Case &HFFE3 : Return Keys.LControlKey
                Case &HFFE4 : Return Keys.RControlKey
                Case &HFFE9, &HFFE7 : Return Keys.LMenu
                Case &HFFEA, &HFFE8, &HFE03 : Return Keys.RMenu
                Case &HFFEB : Return Keys.LWin
                Case &HFFEC : Return Keys.RWin
            End Select
            Return Keys.None
        End Function

        ''' <summary>The character a key press types, or ChrW(0) for none.</summary>
        Private Shared Function CharOf(keycode As Integer, state As Integer) As Char
            Dim sym = SymOf(keycode, state, (state And ShiftMask) <> 0)
            Dim ch As Char
            Select Case sym
                Case &H20 To &H7E, &HA0 To &HFF : ch = ChrW(CInt(sym))
                Case &H1000100 To &H100FFFF : ch = ChrW(CInt(sym - &H1000000))
                Case &HFFB0 To &HFFB9 : ch = ChrW(CInt(AscW("0"c) + sym - &HFFB0))
                Case &HFFAA To &HFFAF : ch = "*+,-./".Chars(CInt(sym - &HFFAA))
                Case &HFF08, &HFF09, &HFF0D, &HFF1B : ch = ChrW(CInt(sym - &HFF00))
                Case &HFF8D : ch = ChrW(13)
                Case Else : Return ChrW(0)
            End Select
            If (state And LockMask) <> 0 AndAlso Char.IsLetter(ch) Then ch = If(Char.IsUpper(ch), Char.ToLower(ch), Char.ToUpper(ch))
            ' Control with a letter types its control character (Ctrl+A is 1).
            Dim upper = Char.ToUpper(ch)
            If (state And ControlMask) <> 0 AndAlso upper >= "A"c AndAlso upper <= "Z"c Then ch = ChrW(AscW(upper) - 64)
            Return ch
        End Function
    End Class

End Namespace
