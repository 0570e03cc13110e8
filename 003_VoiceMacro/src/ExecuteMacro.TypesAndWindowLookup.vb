' Collects form control values into macro variables, speaks text through an audio device, and
' finds top-level windows by title pattern and optionally by executable name. Window lookup runs
' in two passes: getAllVisibleWindows resets the shared _openwins list, has EnumWindows call
' Enumerator once per window to collect visible entries, then copies them while filtering and
' optionally attaching process names. GetWindowHandleByTitle scans that result for the first
' wildcard match. Thread abort and interrupt exceptions are caught and dropped, and failures yield
' Nothing instead of an exception.
Imports System.Text
Imports System.Threading
Imports vmAPI.External
Imports VoiceMacro.Main

Partial Public Class ExecuteMacro
    Implements IDisposable

    Public Delegate Sub SetVariableG(ByVal name As String, ByVal value As String, ByVal GUIDP As String)
    Public Delegate Function GetVariableG(ByVal name As String, ByVal GUIDP As String) As String
    Public Delegate Sub SendExecuteEvent(ByVal MacroAction As MacroAction, ByVal CommandIndex As Integer, ByVal Message As String, ByVal GUIDP As String, ByVal GUID As String)
    Public Delegate Sub ReceiveExceptionEvent(ByRef ex As Exception)
    Public Delegate Function mainmciCommand(ByVal command As String) As String

    Private Structure Looper
        Dim total As Long
        Dim count As Long
        Dim returnto As Long
        Dim exitindex As Long
    End Structure

    Private Structure _variables
        Dim Name As String
        Dim Value As String
    End Structure

    Private Structure operands
        Dim firstOpIndex As Integer
        Dim firstOp As String
    End Structure

#Region "UI"

    ''' <summary>
    ''' One enumerated window; Name holds the name from GetProcessName when process names were
    ''' requested, stays Nothing otherwise, or may be "(AccessDenied)".
    ''' </summary>
    Public Structure OpenWins
        Dim Title As String
        Dim hwnd As IntPtr
        Dim Name As String
    End Structure

#End Region

    ''' <summary>
    ''' Matches every control on the sender's form by runtime type name and writes each one whose
    ''' late-bound Tag has a non-empty ResultVariable into that variable. Buttons are reset to
    ''' "False", except the sender itself when checksender is set. Checked flags and numbers pass
    ''' through SetVariable's String parameter as their text form.
    ''' </summary>
    Public Sub SetVariablesFromUI(ByRef sender As Object, Optional checksender As Boolean = False)
        For Each ctrl As Control In sender.FindForm.Controls()
            Dim controlString As String = ctrl.GetType.Name
            Select Case controlString
                Case "UIButton"
                    If checksender Then
                        If ctrl.Equals(sender) Then
                            Continue For
                        End If
                    End If
                    If ctrl.Tag.ResultVariable <> "" Then
                        SetVariable(ctrl.Tag.ResultVariable, "False")
                    End If
                Case "UIListBox"
                    If ctrl.Tag.ResultVariable <> "" Then
                        SetVariableFromUI(ctrl.Tag.ResultVariable, CType(ctrl, ListBox).SelectedItem)
                    End If
                Case "UICheckBox"
                    If ctrl.Tag.ResultVariable <> "" Then
                        SetVariable(ctrl.Tag.ResultVariable, CType(ctrl, CheckBox).Checked)
                    End If
                Case "UIRadioButton"
                    If ctrl.Tag.ResultVariable <> "" Then
                        SetVariable(ctrl.Tag.ResultVariable, CType(ctrl, RadioButton).Checked)
                    End If
                Case "UITextBox"
                    If ctrl.Tag.ResultVariable <> "" Then
                        SetVariableFromUI(ctrl.Tag.ResultVariable, CType(ctrl, TextBox).Text)
                    End If
                Case "UIDateTimePicker"
                    If ctrl.Tag.ResultVariable <> "" Then
                        SetVariable(ctrl.Tag.ResultVariable, CType(ctrl, DateTimePicker).Value.ToString)
                    End If
                Case "UINumericUpDown"
                    If ctrl.Tag.ResultVariable <> "" Then
                        SetVariable(ctrl.Tag.ResultVariable, CType(ctrl, NumericUpDown).Value)
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' An empty text box or an unselected list item (Nothing compares equal to "") is stored as a
    ''' literal pair of double quotes, not as an empty string.
    ''' </summary>
    Private Sub SetVariableFromUI(ByVal resultvar As String, ByVal value As String)
        If value = "" Then
            value = """"""
        End If
        SetVariable(resultvar, value)
    End Sub

    Private Sub TTSToAudioDevice(ByVal SpeakAction As SpeakTextAction)
        Try
            ' Placeholders are resolved before splitting, and one piece is picked with GetRandom
            ' bounds 0 and Length-1; for example, "Hi;Hello" splits into two pieces at indexes 0
            ' and 1. The chosen text overwrites SpeakAction.Text before playback.
            If SpeakAction.Text.Contains(";") Then
                Dim p() As String
                p = TextPlaceHolder(SpeakAction.Text).Split(";")
                SpeakAction.Text = p(GetRandom(0, p.Length - 1))
            Else
                SpeakAction.Text = TextPlaceHolder(SpeakAction.Text)
            End If
            PlayTTSNaudio(SpeakAction, f, GUIDP, GUID)

        Catch TAex As ThreadAbortException
        Catch tie As ThreadInterruptedException
        Catch ex As Exception
            ' Other failures are reported to f through its ReceiveExecuterEvent handler, with
            ' Nothing as the action, and are not rethrown.
            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error with SpeakText action: " & ex.Message.ToString, GUIDP, GUID)
        End Try
    End Sub

    Public Function GetWindowHandleByTitle(ByVal WindowTitle As String, Optional WindowExeName As String = "") As IntPtr
        Dim found As Boolean = False
        Dim wt As String = ""
        Dim GetWinName As Boolean = True
        If WindowExeName = "" Then
            GetWinName = False
        End If
        Dim _ws As List(Of ExecuteMacro.OpenWins)
        ' Both special titles target the foreground window; with an exe name it is returned only
        ' if its process name matches case-insensitively, otherwise Nothing.
        If WindowTitle = "*" Or WindowTitle = "[Active window]" Then 'get active window
            If WindowExeName = "" Then
                Return NativeMethods.GetForegroundWindow()
            Else
                Try
                    Dim hwnd = NativeMethods.GetForegroundWindow()
                    If WindowExeName.ToUpper = GetProcessName(hwnd).ToUpper Then
                        Return hwnd
                    End If
                Catch TAex As ThreadAbortException
                Catch tie As ThreadInterruptedException
                Catch ex As Exception
                End Try
                Return Nothing
            End If
        Else
            ' Names are fetched only when an exe filter is given, and the first window in
            ' enumeration order that passes both the title and the name checks wins.
            _ws = getAllVisibleWindows(False, GetWinName)
            For Each wi In _ws
                'Title
                wt = wi.Title
                found = CheckWildCard(wt, WindowTitle)

                If found = False Then Continue For

                Try
                    If Not wi.Name Is Nothing Then
                        If Not WindowExeName = "" Then
                            If Not wi.Name.ToUpper = WindowExeName.ToUpper Then
                                found = False
                            End If
                        End If
                    ElseIf WindowExeName <> "" Then
                        ' A window with no recorded process name can't satisfy an exe filter.
                        Continue For
                    End If
                Catch TAex As ThreadAbortException
                Catch tie As ThreadInterruptedException
                Catch ex As Exception
                    ' If the name check throws, an "(AccessDenied)" filter accepts the window
                    ' anyway.
                    If WindowExeName = "(AccessDenied)" Then
                        found = True
                    End If
                End Try

                If found Then
                    Return wi.hwnd
                End If
            Next
            Return Nothing
        End If
    End Function

    Public Function getAllVisibleWindows(Optional HideEmpty As Boolean = False, Optional GetExecutableNames As Boolean = True) As List(Of OpenWins)
        Try
            ' Enumerator appends to this field, so it must be replaced before each enumeration;
            ' every call overwrites the previous list.
            _openwins = New List(Of OpenWins)

            ' lParam is -1 when HideEmpty is set, which is the value Enumerator tests to drop
            ' untitled windows.
            NativeMethods.EnumWindows(AddressOf Enumerator, If(HideEmpty, -1, 0))

            Dim _ww As List(Of OpenWins) = New List(Of OpenWins)
            For Each a In _openwins
                Dim skip As Boolean = False
                Dim b As OpenWins = Nothing
                b.hwnd = a.hwnd
                b.Name = Nothing
                If GetExecutableNames Then
                    b.Name = GetProcessName(a.hwnd)
                    ' When names are requested, windows whose name lookup returns Nothing are
                    ' dropped; titles that are exactly "?" are always dropped.
                    If b.Name = Nothing Then
                        skip = True
                    End If
                End If
                b.Title = a.Title
                If Not b.Title = "?" And Not skip Then
                    _ww.Add(b)
                End If
            Next
            Return _ww

        Catch TAex As ThreadAbortException
        Catch tie As ThreadInterruptedException
        Catch ex As Exception
        End Try
        ' Reached only after an exception, so callers get Nothing, not an empty list.
        Return Nothing
    End Function

    ''' <summary>
    ''' EnumWindows callback that keeps visible windows other than "Program Manager", reading at
    ''' most 255 title characters into the 256-capacity buffer. Every path returns True, so
    ''' enumeration runs over all top-level windows.
    ''' </summary>
    Private Function Enumerator(ByVal hwnd As IntPtr, ByVal HideEmpty As Integer) As Boolean
        Dim sb = New StringBuilder(256)

        If NativeMethods.IsWindowVisible(hwnd) Then
            NativeMethods.GetWindowText(hwnd, sb, sb.Capacity)
            If Not sb.ToString = "Program Manager" Then
                If HideEmpty = -1 Then
                    If sb.ToString = "" Then Return True
                End If

                Dim ow As OpenWins = Nothing
                Try
                    ow.Title = sb.ToString
                    ow.hwnd = hwnd
                    ow.Name = Nothing
                Catch TAex As ThreadAbortException
                Catch tie As ThreadInterruptedException
                Catch ex As Exception
                    ow.Name = "(AccessDenied)"
                End Try
                _openwins.Add(ow)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps a window to its owning process through the process id; any failure, such as an exited
    ''' process, returns Nothing.
    ''' </summary>
    Private Function GetProcessByHandle(ByVal hwnd As IntPtr) As Process
        Dim pid As UInt32
        Try
            NativeMethods.GetWindowThreadProcessId(hwnd, pid)
            Return Process.GetProcessById(pid)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
