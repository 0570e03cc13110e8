''' <summary>
''' Bit-flag modifier keys and the Windows WM_HOTKEY message number.
''' </summary>
Public Class Hotkey
    Public Enum KeyModifier
        None = 0
        Alt = &H1
        Control = &H2
        Shift = &H4
        Winkey = &H8
    End Enum
    Public Const WM_HOTKEY As Integer = &H312
End Class
