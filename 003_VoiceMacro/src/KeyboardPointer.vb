' Wraps a loaded keyboard layout so characters can be translated to Keys for that layout, and
' unloads it on Dispose or finalization.
Imports System.Globalization
Imports vmAPI.External

Public Class KeyboardPointer
    Implements IDisposable

    Private pointer As IntPtr

    Public Sub New(ByVal klid As Integer)
        pointer = NativeMethods.LoadKeyboardLayout(klid.ToString("X8"), 1)
    End Sub

    Public Sub New(ByVal culture As CultureInfo)
        Me.New(culture.KeyboardLayoutId)
    End Sub

    Protected Overrides Sub Finalize()
        NativeMethods.UnloadKeyboardLayout(pointer)
        MyBase.Finalize()
    End Sub

    Public Function GetKey(ByVal character As Char, ByRef key As Keys) As Boolean
        Dim v As Short = NativeMethods.VkKeyScanEx(character, pointer)
        If v = -1 Then
            key = Keys.None
            Return False
        Else
            ' The high byte holds the shift state; shifting it left by 8 lands it on the Keys
            ' modifier bits, so &H0141 becomes Keys.Shift Or Keys.A.
            key = CType((((v And &HFF00) << 8) Or (v And &HFF)), Keys)
            Return True
        End If
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        NativeMethods.UnloadKeyboardLayout(pointer)
        GC.SuppressFinalize(Me)
    End Sub
End Class
