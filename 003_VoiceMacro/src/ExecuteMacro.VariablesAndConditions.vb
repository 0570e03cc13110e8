' Resolves, stores and evaluates macro variables, conditions and arithmetic for one macro run.
' Text passes through TextPlaceHolder for {Name} placeholders and VariablePlaceHolder for bare
' names. CheckBracks then reduces innermost brackets, CheckAndOr folds AND/OR left to right,
' CheckConditionDeep handles one comparison, and DoMath, Calculate and CheckTrig do the numbers.
' Lookups try GetInternal's built-ins before stored variables. SetVariable re-enters this pipeline
' one level deep, guarded by evaluatingVariable. CheckCondition must turn operator spellings into
' &vM markers first, because every later stage splits on those markers.
Imports System.Speech
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.CompilerServices
Imports NAudio.Wave
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class ExecuteMacro
    Implements IDisposable

#Region "Variables"
    ' Names ending in _g (global), _p (profile, by GUIDP) and _s (saved) live in Main; all others
    ' are local to this run and live in Variables_l. An empty value is kept as two quote characters
    ' (""""""); setting "" deletes the variable.
    Private evaluatingVariable As Boolean = False
    ' Transparency (0 visible - 255 invisible) set by ChangeDisplayStyle, per window, for
    ' {WinTransparency}.
    Private Shared WindowTransparency As New Dictionary(Of IntPtr, Integer)

    ''' <summary>
    ''' The value of a built-in name or variable; "" when it is neither, so callers fall back to
    ''' the literal text.
    ''' </summary>
    Private Function GetVariable(ByVal name As String) As String
        ' Built-in names win over stored variables, so a local variable named like a built-in,
        ' such as Time, is never returned here.
        If name Is Nothing OrElse name = "" Then Return ""
        Dim v As String = GetInternal(name)
        If v IsNot Nothing Then Return v
        Return GetStoredVariable(name)
    End Function

    Private Function IsMainVariable(ByVal name As String) As Boolean
        ' Only the last two characters decide the store: score_g goes to Main, while score_x stays
        ' in Variables_l.
        Return name.EndsWith("_g") Or name.EndsWith("_p") Or name.EndsWith("_s")
    End Function

    Private Function GetStoredVariable(ByVal name As String) As String
        ' Main-store reads go through f.Invoke so they run on the main window's thread; prefixing
        ' "" turns a Nothing result into "".
        If IsMainVariable(name) Then Return "" & f.Invoke(New GetVariableG(AddressOf f.GetVariable), name, GUIDP)
        If Variables_l IsNot Nothing Then
            ' Linear scan; SetVariable updates an existing entry instead of appending a second
            ' one, so the first match is the only one.
            For Each v As _variables In Variables_l
                If v.Name = name Then Return v.Value
            Next
        End If
        ' Unknown names and an uninitialised Variables_l both give "".
        Return ""
    End Function

    ''' <summary>
    ''' Stores a variable. During a SetVariable action the value is evaluated first: placeholders,
    ''' string functions, brackets and arithmetic. GETARRAY[] inside it sets further variables and
    ''' points currentvariablename back at the variable that receives the count.
    ''' </summary>
    Private Sub SetVariable(ByVal name As String, ByVal value As String)
        ' Blank names are ignored; the name is trimmed so " x " and "x" address the same variable.
        If name Is Nothing OrElse name.Trim = "" Then Exit Sub
        name = name.Trim
        ' Evaluation runs only for the outermost call made while a SetVariable action is current.
        ' Values that are already empty skip it. Nested SetVariable calls made during evaluation,
        ' such as by GETARRAY[], store their text as given because evaluatingVariable is set.
        If value <> "" AndAlso value <> """""" AndAlso Not evaluatingVariable AndAlso MacroActions(CurrentIndex).MacroType = Commands.setvariable Then
            evaluatingVariable = True
            Try
                currentvariablename = name
                ' Placeholders and bare names are expanded first, then CheckBracks reduces
                ' brackets, AND/OR, comparisons and math; e.g. "{a} + 1" with a = 4 reaches
                ' CheckBracks as "4 + 1". Evaluation may reassign currentvariablename, so the name
                ' is read back afterwards.
                value = CheckBracks(TextPlaceHolder(value))
                name = currentvariablename
            Finally
                evaluatingVariable = False
            End Try
            ' A value that evaluates to nothing sets the variable empty instead of deleting it.
            If value = "" Then value = """"""
        End If
        ' These names drive executor state instead of being stored; none of them is ever placed in
        ' Variables_l.
        Select Case name
            Case "RepeatCounter"
                ' Non-numeric values are ignored without notice for the counter names.
                If IsNumeric(value) Then Repeats = CLng(value)
            Case "LoopCounter"
                If IsNumeric(value) Then
                    LastLoopIndex = CInt(value)
                    ' Loops(Loops.Count - 1) is the innermost active loop; its total is
                    ' overwritten with the new counter.
                    If Loops IsNot Nothing Then Loops(Loops.Count - 1).total = LastLoopIndex
                End If
            Case "LoopIndex"
                ' LoopIndex counts the runs left after the current one, down to 0.
                If IsNumeric(value) AndAlso Loops IsNot Nothing Then Loops(Loops.Count - 1).count = CLng(value) + 1
            Case "Clipboard"
                ' Clipboard access is invoked on the main window's thread, since the Windows Forms
                ' Clipboard needs an STA thread.
                f.Invoke(New Action(Of String)(AddressOf SetClipboard), value)
            Case "IgnoreExceptions", "DisabledGroups"
                ' These two settings have no suffix but are still kept in Main, matching how
                ' GetInternal reads them back.
                f.Invoke(New SetVariableG(AddressOf f.SetVariables), name, value, GUIDP)
            Case Else
                If IsMainVariable(name) Then
                    ' Main decides what an empty value means for these names; the deletion logic
                    ' below handles only local variables.
                    f.Invoke(New SetVariableG(AddressOf f.SetVariables), name, value, GUIDP)
                    Exit Sub
                End If
                Dim i As Integer = -1
                If Variables_l IsNot Nothing Then
                    For k As Integer = 0 To Variables_l.Length - 1
                        ' The existing slot is found first so that a name appears at most once.
                        If Variables_l(k).Name = name Then i = k : Exit For
                    Next
                End If
                If value = "" Then
                    ' Only a raw "" reaches this branch, since an evaluated empty value was turned
                    ' into two quote characters above; deleting an unknown name does nothing.
                    If i > -1 Then Variables_l = RemoveAt(Variables_l, i)
                ElseIf i > -1 Then
                    Variables_l(i).Value = value
                Else
                    ' ReDim Preserve with the old length as the new upper bound grows the array by
                    ' exactly one slot, e.g. length 3 becomes 4 with the new entry at index 3.
                    If Variables_l Is Nothing Then ReDim Variables_l(0) Else ReDim Preserve Variables_l(Variables_l.Length)
                    Variables_l(Variables_l.Length - 1).Name = name
                    Variables_l(Variables_l.Length - 1).Value = value
                End If
        End Select
    End Sub

    ''' <summary>"" or """""" (empty) clears the clipboard.</summary>
    Private Shared Sub SetClipboard(ByVal text As String)
        If text = "" Or text = """""" Then Clipboard.Clear() Else Clipboard.SetText(text)
    End Sub

    ''' <summary>
    ''' Replaces every {Name} whose name is a built-in or a set variable; other braces stay as
    ''' written. Nested placeholders resolve from the inside: {File://{path_g}}.
    ''' </summary>
    Private Function TextPlaceHolder(ByVal text As String) As String
        ' Text without any { is returned as is, including Nothing.
        If text Is Nothing OrElse Not text.Contains("{") Then Return text
        ' floor marks the first position whose { may still start a placeholder; braces before it
        ' belong to placeholders that did not resolve and are left untouched.
        Dim floor As Integer = 0
        Dim close As Integer = text.IndexOf("}"c)
        While close > -1
            ' Searching backwards from close finds the { nearest before this }, so the innermost
            ' placeholder resolves first.
            Dim open As Integer = text.LastIndexOf("{"c, close)
            Dim value As String = Nothing
            ' An opener below floor, or none at all (-1), means this } has no usable {, e.g. a
            ' stray } at the start of the text.
            If open >= floor Then value = ResolvePlaceHolder(text.Substring(open + 1, close - open - 1))
            If value Is Nothing Then
                ' Unresolved: the braces stay and the scan continues after them. In "{x} {y}" with
                ' x unknown, floor becomes 3 and the scan moves on to {y}.
                floor = close + 1
                close = text.IndexOf("}"c, floor)
            Else
                ' Resolved: the value replaces the whole {...}, braces included.
                text = text.Substring(0, open) & value & text.Substring(close + 1)
                close = text.IndexOf("}"c, open + value.Length)
            End If
        End While
        Return text
    End Function

    ''' <summary>
    ''' For conditions and arithmetic: bare names (without braces) of built-ins and set variables
    ''' are replaced by their values. Numbers and the operator markers (&amp;vM..) are left alone.
    ''' </summary>
    Private Function VariablePlaceHolder(ByVal text As String) As String
        If text Is Nothing OrElse text = "" Then Return text
        ' The lookbehind skips identifiers directly after & or a word character, so &vMeq markers
        ' and letters inside tokens like 3abc are not looked up; every other identifier is tried
        ' through VariableValue.
        Return System.Text.RegularExpressions.Regex.Replace(text, "(?<![&\w])[A-Za-z_]\w*", New System.Text.RegularExpressions.MatchEvaluator(AddressOf VariableValue))
    End Function

    Private Function VariableValue(ByVal m As System.Text.RegularExpressions.Match) As String
        Dim v As String = ResolvePlaceHolder(m.Value)
        ' Unknown identifiers stay as written, including words like MOD or SIN that the math stage
        ' needs, unless a variable of that name exists.
        If v Is Nothing Then Return m.Value
        Return v
    End Function

    ''' <summary>Nothing when name is neither a built-in nor a set variable.</summary>
    Private Function ResolvePlaceHolder(ByVal name As String) As String
        ' Built-ins are checked first, so they shadow stored variables of the same name.
        Dim v As String = GetInternal(name)
        If v Is Nothing Then
            v = GetStoredVariable(name)
            ' A stored "" means unset, so Nothing tells callers to keep the original text.
            If v = "" Then Return Nothing
        End If
        ' The two-quote marker for an empty variable becomes real empty text here.
        If v = """""" Then Return ""
        Return v
    End Function

    ''' <summary>
    ''' The built-in placeholders of Modules.FillToolStrip; Nothing when name is none of them.
    ''' </summary>
    Private Function GetInternal(ByVal name As String) As String
        Dim n As DateTime = Now
        Select Case name
            Case "ProfileName" : Return "" & ProfileName
            Case "MacroName" : Return "" & MacroName
            ' Both GUIDs joined by a slash: profile GUID first, then macro GUID.
            Case "ProfileMacroGUID" : Return GUIDP & "/" & GUID
            Case "RotateNumber" : Return CStr(RotateIndex)
            Case "ToggleState" : Return CStr(ToggleState)
            Case "ErrorLevel" : Return "" & ErrorLevel
            Case "DialogResult" : Return "" & DialogResult
            Case "ActivatedBy" : Return CStr(ActivatedBy)
            Case "RecCommand" : Return "" & RecCommand
            Case "OnlyCommand"
                ' The recognized text without the group prefix and suffix.
                Dim c As String = "" & RecCommand
                ' Prefix and suffix are removed only at the exact start or end; with prefix
                ' "computer" and text "computer open mail", Trim leaves "open mail".
                If Prefix <> "" AndAlso c.StartsWith(Prefix) Then c = c.Substring(Prefix.Length)
                If Suffix <> "" AndAlso c.EndsWith(Suffix) Then c = c.Substring(0, c.Length - Suffix.Length)
                Return c.Trim
            Case "CommandPrefix" : Return "" & Prefix
            Case "CommandSuffix" : Return "" & Suffix
            Case "RepeatCounter" : Return CStr(Repeats)
            Case "LoopCounter" : Return CStr(LastLoopIndex)
            Case "LoopIndex"
                If Loops Is Nothing Then Return "0"
                ' When count is 0 this gives -1; Math.Max keeps the result from going below -1.
                Return CStr(Math.Max(Loops(Loops.Count - 1).count - 1, -1))
            ' Clipboard.GetText runs on the main window's thread; "" & turns a Nothing result into
            ' "".
            Case "Clipboard" : Return "" & f.Invoke(New Func(Of String)(AddressOf Clipboard.GetText))
            Case "MicLevel", "VMWindowState", "LastRecognized", "IgnoreExceptions", "DisabledGroups"
                ' These values are owned by the main window and are fetched through its
                ' GetVariable, like _g variables.
                Return "" & f.Invoke(New GetVariableG(AddressOf f.GetVariable), name, GUIDP)
            Case "UserIdleTime" : Return CStr(GetLastInputTime())
            Case "CurrentWinTitle"
                ' GetWindowText fills at most the buffer capacity including its terminator, so
                ' titles longer than 255 characters are cut.
                Dim sb As New System.Text.StringBuilder(256)
                NativeMethods.GetWindowText(NativeMethods.GetForegroundWindow, sb, sb.Capacity)
                Return sb.ToString
            Case "CurrentWinProc"
                Try
                    ' Any failure to read the foreground process gives the text (AccessDenied),
                    ' not only a permission error.
                    Return "" & GetProcessName(NativeMethods.GetForegroundWindow)
                Catch ex As Exception
                    Return "(AccessDenied)"
                End Try
            Case "CurrentExePath"
                Try
                    ' The folder of the foreground process's main executable; any failure, such as
                    ' a protected process, gives "".
                    Return IO.Path.GetDirectoryName(GetProcessByHandle(NativeMethods.GetForegroundWindow).MainModule.FileName)
                Catch ex As Exception
                    Return ""
                End Try
            Case "WinPosX", "WinPosY", "WinWidth", "WinHeight"
                Dim r As RECT
                NativeMethods.GetWindowRect(NativeMethods.GetForegroundWindow, r)
                ' Width and height come from the window rectangle, e.g. Left 100 and Right 900
                ' give WinWidth 800.
                Return CStr(If(name = "WinPosX", r.Left, If(name = "WinPosY", r.Top, If(name = "WinWidth", r.Right - r.Left, r.Bottom - r.Top))))
            Case "WinTransparency"
                Dim t As Integer = 0
                SyncLock WindowTransparency
                    ' Windows never changed by ChangeDisplayStyle are absent and report 0. The
                    ' dictionary is Shared across executor instances, hence the lock.
                    WindowTransparency.TryGetValue(NativeMethods.GetForegroundWindow, t)
                End SyncLock
                Return CStr(t)
            Case "MouseX" : Return CStr(Cursor.Position.X)
            Case "MouseY" : Return CStr(Cursor.Position.Y)
            Case "DialogGetFile", "DialogSaveFile", "DialogGetFolder"
                ' Shown on the main window's thread; Cancel gives "".
                Return "" & f.Invoke(New Func(Of String, String)(AddressOf AskPath), name)
            ' These &-names are reachable only in braces, such as {&TAB}, because
            ' VariablePlaceHolder's lookbehind rejects identifiers after &.
            Case "&TAB" : Return vbTab
            Case "&CR" : Return vbCr
            Case "&LF" : Return vbLf
            Case "&CRLF" : Return vbCrLf
            Case "&QUOTE" : Return ControlChars.Quote
            ' Short and long forms follow the current culture's date and time patterns.
            Case "Time" : Return n.ToShortTimeString
            Case "Date" : Return n.ToShortDateString
            Case "FullTime" : Return n.ToLongTimeString
            Case "FullDate" : Return n.ToLongDateString
            Case "DateTime" : Return n.ToString
            Case "DayNumeric" : Return CStr(n.Day)
            Case "DayNumeric00" : Return Format(n, "dd")
            Case "DayOfWeek" : Return CStr(CInt(n.DayOfWeek))
            Case "FullDay" : Return Format(n, "dddd")
            Case "ShortDay" : Return Format(n, "ddd")
            Case "MonthNumeric" : Return CStr(n.Month)
            Case "MonthNumeric00" : Return Format(n, "MM")
            Case "FullMonth" : Return Format(n, "MMMM")
            Case "ShortMonth" : Return Format(n, "MMM")
            ' Year is two digits (yy); FullYear gives all four.
            Case "Year" : Return Format(n, "yy")
            Case "FullYear" : Return CStr(n.Year)
            Case "Hours" : Return CStr(n.Hour)
            Case "Hours00" : Return Format(n, "HH")
            Case "Minutes" : Return CStr(n.Minute)
            Case "Minutes00" : Return Format(n, "mm")
            Case "Seconds" : Return CStr(n.Second)
            Case "Seconds00" : Return Format(n, "ss")
            Case "Milliseconds" : Return CStr(n.Millisecond)
            ' Milliseconds since DateTime.MinValue on the local clock; only the difference between
            ' two reads is meaningful.
            Case "ElapsedMilliseconds" : Return CStr(n.Ticks \ TimeSpan.TicksPerMillisecond)
        End Select
        ' {AudioDeviceName#}: the name of output device # (counted from 1).
        If name.StartsWith("AudioDeviceName") AndAlso IsNumeric(name.Substring(15)) Then
            Try
                ' "AudioDeviceName" is 15 characters, so Substring(15) is the number. NAudio
                ' numbers devices from 0, hence the - 1: AudioDeviceName1 asks for device 0. A bad
                ' index lands in the catch and gives "".
                Return WaveOut.GetCapabilities(CInt(name.Substring(15)) - 1).ProductName
            Catch ex As Exception
                Return ""
            End Try
        End If
        Try
            If name.StartsWith("File://", StringComparison.OrdinalIgnoreCase) Then Return IO.File.ReadAllText(ResolveFilePath(name.Substring(7)))
            If name.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Or name.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                ' The download is synchronous and decoded as UTF-8, so the macro waits for the
                ' response.
                Using wc As New Net.WebClient With {.Encoding = System.Text.Encoding.UTF8}
                    Return wc.DownloadString(name)
                End Using
            End If
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown so that stopping the macro is not reported as a read
            ' error.
            Throw
        Catch ex As Exception
            ' Other failures are reported to the main window with the placeholder name and return
            ' "", so the {...} is replaced by nothing rather than left in the text.
            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: can't read {" & name & "}: " & ex.Message, GUIDP, GUID)
            Return ""
        End Try
        ' Nothing tells ResolvePlaceHolder to fall back to stored variables.
        Return Nothing
    End Function

    ''' <summary>The path chosen in that dialog, "" on Cancel.</summary>
    Private Function AskPath(ByVal name As String) As String
        If name = "DialogGetFolder" Then
            Using d As New FolderBrowserDialog
                ' Passing f as owner keeps the dialog in front of the main window.
                If d.ShowDialog(f) = System.Windows.Forms.DialogResult.OK Then Return d.SelectedPath
            End Using
            Return ""
        End If
        Dim fd As FileDialog
        ' Any name other than DialogGetFile opens a SaveFileDialog; GetInternal only passes the
        ' three dialog names.
        If name = "DialogGetFile" Then fd = New OpenFileDialog Else fd = New SaveFileDialog
        Using fd
            If fd.ShowDialog(f) = System.Windows.Forms.DialogResult.OK Then Return fd.FileName
        End Using
        Return ""
    End Function
#End Region

#Region "Calculations"
    ''' <summary>
    ''' Returns True only when the whole condition reduces to a number equal to 1; text left
    ''' unreduced, such as an unknown name compared by AND, makes it False.
    ''' </summary>
    Private Function CheckCondition(ByVal cond As String) As Boolean


        ' An operator needs a space on each side, so "a=b" stays plain text. Each spelling becomes
        ' an &vM marker that later stages split on and that VariablePlaceHolder leaves alone. AND
        ' and OR match in upper case only.
        cond = cond.Replace(" = ", " &vMeq ")
        cond = cond.Replace(" <> ", " &vMneq ")
        cond = cond.Replace(" <= ", " &vMloe ")
        cond = cond.Replace(" >= ", " &vMgoe ")
        cond = cond.Replace(" >> ", " &vMenw ")
        cond = cond.Replace(" << ", " &vMstw ")
        cond = cond.Replace(" >< ", " &vMcnt ")
        cond = cond.Replace(" > ", " &vMgrt ")
        cond = cond.Replace(" < ", " &vMlsr ")
        cond = cond.Replace(" AND ", " &vMand ")
        cond = cond.Replace(" OR ", " &vMor ")

        ' Order matters: {placeholders} first, then bare names, then evaluation. Example: "{x} >
        ' 5" with x = 7 becomes "7 &vMgrt 5", which CheckConditionDeep turns into "1".
        cond = CheckBracks(VariablePlaceHolder(TextPlaceHolder(cond)))
        If Not IsNumeric(cond) Then Return False
        If CInt(cond) = 1 Then Return True
        Return False

    End Function
    ''' <summary>
    ''' Reduces bracket groups innermost first, then hands the flat text to CheckAndOr.
    ''' </summary>
    Private Function CheckBracks(ByVal cond As String) As String
        ' stopparsing short-circuits all evaluation and returns the text unchanged.
        If stopparsing Then Return cond
        If Not (cond.Contains("(") And cond.Contains(")")) Then Return CheckAndOr(cond)

        Dim tcond As String = cond

        Dim chk As Integer = 0
        Dim ind As Integer = 0

        While cond.Contains("(") And cond.Contains(")")

            ' The last ( together with the first ) after it always forms an innermost pair.
            chk = cond.LastIndexOf("(", cond.Length - 1)
            If chk = -1 Then Exit While
            ind = cond.IndexOf(")", chk)

            If ind = -1 Then Exit While
            Dim insidebracks As String = cond.Substring(chk + 1, ind - chk - 1)

            ' The group is evaluated on its own, and any bare names in its result are substituted.
            Dim insidebrackEval As String = VariablePlaceHolder(CheckAndOr(insidebracks))

            If insidebrackEval <> "" Then
                ' Replace swaps every identical group at once, e.g. both copies of (1 &vMor 0) in
                ' a repeated expression.
                cond = cond.Replace("(" & insidebracks & ")", insidebrackEval)
            Else
                ' An empty result counts as 0, so "()" reads as false.
                cond = cond.Replace("(" & insidebracks & ")", "0")
            End If


        End While
        ' If the only change was dropping brackets, they were ordinary text and are restored.
        ' "Hello (world)" evaluates to "Hello world", which equals the original minus brackets, so
        ' "Hello (world)" is kept.
        If tcond.Replace("(", "").Replace(")", "") = cond Then cond = tcond


        Return CheckAndOr(cond)
    End Function
    Private Function CheckAndOr(ByVal cond As String) As String

        If cond = "" Then Return cond
        ' Without an AND/OR marker, the whole text is a single comparison or expression.
        If Not (cond.Contains(" &vMand ") Or cond.Contains(" &vMor ")) Then Return CheckConditionDeep(cond)

        Dim andchk As Integer = 0
        Dim orchk As Integer = 0
        Dim andchk1 As Integer = 0
        Dim orchk1 As Integer = 0
        Dim newstr As String = ""


        ' AND and OR have equal precedence and fold strictly left to right: "a &vMor b &vMand c"
        ' is evaluated as (a OR b) AND c.
        While (cond.Contains(" &vMand ") Or cond.Contains(" &vMor "))


            andchk = cond.IndexOf(" &vMand ")
            orchk = cond.IndexOf(" &vMor ")


            ' With no AND left, its position counts as the end, so any OR comes first in the
            ' comparison below.
            If andchk = -1 Then andchk = cond.Length

            If orchk > -1 And orchk < andchk Then
                andchk = orchk

                ' The right operand ends at the next marker of either kind, so newstr holds
                ' exactly one OR.
                andchk1 = cond.IndexOf(" &vMor ", andchk + 1)
                orchk1 = cond.IndexOf(" &vMand ", andchk + 1)
                If andchk1 = -1 Then andchk1 = cond.Length
                If orchk1 > -1 And orchk1 < andchk1 Then andchk1 = orchk1

                newstr = cond.Substring(0, andchk1)


                ' Chr(0) serves as a one-character separator, so Split yields the left and right
                ' operands.
                Dim barr As String() = newstr.Replace(" &vMor ", Chr(0)).Split(Chr(0))

                Dim b1 As String = CheckConditionDeep(barr(0))
                Dim b2 As String = CheckConditionDeep(barr(1))

                If IsNumeric(b1) And IsNumeric(b2) Then
                    ' CBool treats any nonzero number as true.
                    If CBool(b1) Or CBool(b2) Then
                        ' The folded pair becomes "1 " or "0 " in front of the rest; "1 &vMor 0
                        ' &vMand 1" becomes "1  &vMand 1" and then "1 ". The trailing space still
                        ' passes IsNumeric.
                        cond = "1 " & cond.Substring(newstr.Length)
                    Else
                        cond = "0 " & cond.Substring(newstr.Length)
                    End If
                Else
                    ' If a side doesn't reduce to a number, folding stops; the partly reduced text
                    ' is returned, and CheckCondition then reads it as False.
                    Return cond
                End If


            Else
                andchk = cond.IndexOf(" &vMand ")
                If andchk = -1 Then Exit While

                andchk1 = cond.IndexOf(" &vMand ", andchk + 1)
                orchk1 = cond.IndexOf(" &vMor ", andchk + 1)
                If andchk1 = -1 Then andchk1 = cond.Length
                If orchk1 > -1 And orchk1 < andchk1 Then andchk1 = orchk1
                newstr = cond.Substring(0, andchk1)

                Dim arr As String() = newstr.Replace(" &vMand ", Chr(0)).Split(Chr(0))

                Dim a1 As String = CheckConditionDeep(arr(0))
                Dim a2 As String = CheckConditionDeep(arr(1))
                If IsNumeric(a1) And IsNumeric(a2) Then
                    If CBool(a1) And CBool(a2) Then
                        cond = "1 " & cond.Substring(newstr.Length)
                    Else
                        cond = "0 " & cond.Substring(newstr.Length)
                    End If
                Else
                    Return cond
                End If

            End If
        End While


        Return cond
    End Function
    ''' <summary>
    ''' Evaluates at most one comparison; CheckStringFunctions runs over the text first.
    ''' </summary>
    Private Function CheckConditionDeep(ByVal cond As String) As String
        If cond = "" Then Return cond

        cond = CheckStringFunctions(cond)

        Dim conditionStr As String = ""
        ' The marker is chosen by this list's order, not by its position in the text. All its
        ' occurrences become split points, and only the first two parts are compared.
        Dim conditions() As String = {" &vMloe ", " &vMgoe ", " &vMeq ", " &vMneq ", " &vMenw ", " &vMstw ", " &vMcnt ", " &vMgrt ", " &vMlsr "}
        Dim barr() As String

        For i As Integer = 0 To conditions.Length - 1
            If cond.Contains(conditions(i)) Then

                conditionStr = conditions(i)
                Exit For

            End If

        Next

        ' Without a comparison, or when the action is an arithmetic evaluation, the whole text is
        ' computed instead of compared.
        If conditionStr = "" Or MacroActions(CurrentIndex).MacroType = Main.MActions.INT_EVALUATE_MATH Then Return DoMath(cond)

        cond = cond.Replace(conditionStr, Chr(0))
        barr = cond.Split(Chr(0))
        ' Quotes are removed so "abc" and abc compare equal, and surrounding spaces are trimmed.
        barr(0) = barr(0).Trim.Replace(ControlChars.Quote, "")
        barr(1) = barr(1).Trim.Replace(ControlChars.Quote, "")

        ' Each side is computed before comparing, so "2 + 3 = 5" compares the sum from DoMath with
        ' 5.
        barr(0) = DoMath(barr(0))
        barr(1) = DoMath(barr(1))

        ' Numeric comparison applies only when both sides are numbers. The text operators >>, <<
        ' and >< always compare the text as written, so "123 >< 2" yields "1".
        If IsNumeric(barr(0)) And IsNumeric(barr(1)) And Not {" &vMenw ", " &vMstw ", " &vMcnt "}.Contains(conditionStr) Then
            Select Case conditionStr
                Case " &vMeq "
                    ' Numeric sides compare as Double, so "5" equals "5.0".
                    If CDbl(barr(0)) = CDbl(barr(1)) Then Return "1"
                Case " &vMneq "
                    If CDbl(barr(0)) <> CDbl(barr(1)) Then Return "1"
                Case " &vMgrt "
                    If CDbl(barr(0)) > CDbl(barr(1)) Then Return "1"
                Case " &vMlsr "
                    If CDbl(barr(0)) < CDbl(barr(1)) Then Return "1"
                Case " &vMgoe "
                    If CDbl(barr(0)) >= CDbl(barr(1)) Then Return "1"
                Case " &vMloe "
                    If CDbl(barr(0)) <= CDbl(barr(1)) Then Return "1"

            End Select
        Else
            Select Case conditionStr
                Case " &vMeq "
                    ' Otherwise sides compare as text with Visual Basic's string operators; >= and
                    ' <= are expressed as not-less and not-greater.
                    If barr(0) = barr(1) Then Return "1"
                Case " &vMneq "
                    If barr(0) <> barr(1) Then Return "1"
                Case " &vMgrt "
                    If barr(0) > barr(1) Then Return "1"
                Case " &vMlsr "
                    If barr(0) < barr(1) Then Return "1"
                Case " &vMgoe "
                    If Not barr(0) < barr(1) Then Return "1"
                Case " &vMloe "
                    If Not barr(0) > barr(1) Then Return "1"
                Case " &vMenw "
                    ' "report.txt >> .txt" yields "1" because the left side ends with the right.
                    If barr(0).EndsWith(barr(1)) Then Return "1"
                Case " &vMstw "
                    If barr(0).StartsWith(barr(1)) Then Return "1"
                Case " &vMcnt "
                    If barr(0).Contains(barr(1)) Then Return "1"
            End Select
        End If

        ' "0" results when no operator matched or the comparison failed.
        Return "0"
    End Function
    ''' <summary>
    ''' Performs one binary operation located by GetFirstOperator, splices its result back, and
    ''' repeats until no operator is left or nothing changes.
    ''' </summary>
    Private Function DoMath(ByVal cond As String) As String
        Dim fop As operands = GetFirstOperator(cond, 0)
        If fop.firstOpIndex = -1 Then Return CheckTrig(cond)
        Dim sop As operands = GetFirstOperator(cond, fop.firstOpIndex + 1)
        If sop.firstOpIndex = -1 Then sop.firstOpIndex = cond.Length
        ' An operator within the first two characters has no left operand to take, so the text is
        ' returned unchanged.
        If fop.firstOpIndex < 2 Then Return cond
        ' prelen is the start of the left operand: the position after the last space found at or
        ' before two characters ahead of the operator.
        Dim prelen As Integer = cond.LastIndexOf(" "c, fop.firstOpIndex - 2) + 1
        ' pret holds any text before the left operand; it is put back in front of the result at
        ' the end.
        Dim pret As String = Left(cond, prelen)
        ' tm spans from the start up to the second operator, i.e. prefix, left operand, operator
        ' and right operand; tm1 is what follows.
        Dim tm As String = cond.Substring(0, sop.firstOpIndex).Trim
        Dim tm1 As String = cond.Remove(cond.IndexOf(tm), tm.Length)
        ' Dropping pret leaves just "left op right" for Calculate.
        If pret <> "" And pret <> " " Then tm = tm.Replace(pret, "")
        tm = Calculate(tm, fop.firstOp)
        ' Non-numeric operands abandon the arithmetic; the input is only passed through CheckTrig.
        If tm = Nothing Then Return CheckTrig(cond)
        tm = tm & tm1
        ' The result plus the rest is reduced again while an operator remains; the equality check
        ' stops the loop when DoMath makes no further progress.
        While GetFirstOperator(tm, 0).firstOpIndex > -1
            Dim ct As String = DoMath(tm)
            If tm = ct Then Exit While
            tm = ct
        End While
        Return CheckTrig(pret & tm)

    End Function
    ''' <summary>
    ''' Computes one binary operation from the two sides of op; returns Nothing when either side,
    ''' after CheckTrig, isn't numeric.
    ''' </summary>
    Private Function Calculate(ByVal cond As String, ByVal op As String) As String
        cond = cond.Replace(op, Chr(0))
        Dim bts As String() = cond.Split(Chr(0))
        If bts.Length > 1 Then
            bts(0) = CheckTrig(bts(0))
            bts(1) = CheckTrig(bts(1))
            If IsNumeric(bts(0)) And IsNumeric(bts(1)) Then
                Select Case op.Trim
                    Case "+"
                        Return CDbl(bts(0)) + CDbl(bts(1))
                    Case "-"
                        Return CDbl(bts(0)) - CDbl(bts(1))
                    Case "*"
                        Return CDbl(bts(0)) * CDbl(bts(1))
                    Case "/"
                        ' Division by zero yields 0 instead of an error or infinity.
                        If CDbl(bts(1)) = 0 Then Return 0
                        Return CDbl(bts(0)) / CDbl(bts(1))
                    Case "MOD"
                        ' Mod works on Doubles, so 7.5 MOD 2 gives 1.5.
                        Return CDbl(bts(0)) Mod CDbl(bts(1))
                End Select

            Else
                Return Nothing
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Applies one named function written directly before a number, so SQRT16 gives 4; text
    ''' containing no known name comes back unchanged.
    ''' </summary>
    Private Function CheckTrig(ByVal cond As String) As Object
        If cond = "" Then Return cond
        ' Longer names precede their prefixes (SINH before SIN, COSH before COS, TANH before TAN,
        ' LOG10 before LOG) because the first contained name wins.
        Dim conditions() As String = {"SINH", "SIN", "COSH", "COS", "TANH", "TAN", "LOG10", "LOG", "EXP", "ROUND0", "ROUND1", "ROUND2", "ROUND3", "RANDOM", "SQRT"}
        For i As Integer = 0 To conditions.Length - 1
            If cond.Contains(conditions(i)) Then
                ' Every occurrence of the name is removed, and what remains must be a number:
                ' ROUND23.14159 leaves 3.14159 and gives 3.14.
                Dim cond2 As String = cond.Replace(conditions(i), "")
                ' RANDOM (index 13) skips the numeric test because its argument is a range such as
                ' 1-6.
                If IsNumeric(cond2) Or i = 13 Then
                    Select Case i
                        Case 0
                            Return Math.Sinh(CDbl(cond2))
                        Case 1
                            Return Math.Sin(CDbl(cond2))
                        Case 2
                            Return Math.Cosh(CDbl(cond2))
                        Case 3
                            Return Math.Cos(CDbl(cond2))
                        Case 4
                            Return Math.Tanh(CDbl(cond2))
                        Case 5
                            Return Math.Tan(CDbl(cond2))
                        Case 6
                            Return Math.Log10(CDbl(cond2))
                        Case 7
                            Return Math.Log(CDbl(cond2))
                        Case 8
                            Return Math.Exp(CDbl(cond2))
                        Case 9
                            Return Math.Round(CDbl(cond2), 0)
                        Case 10
                            Return Math.Round(CDbl(cond2), 1)
                        Case 11
                            Return Math.Round(CDbl(cond2), 2)
                        Case 12
                            Return Math.Round(CDbl(cond2), 3)
                        Case 13
                            ' RANDOM1-6 splits at the - into 1 and 6 and draws an integer in that
                            ' inclusive range. A malformed range leaves the Select, and the loop
                            ' goes on to later names.
                            If cond2.Contains("-") Then
                                Dim rvals As String() = cond2.Split(New Char() {"-"c})
                                If rvals.Length > 1 Then
                                    If IsNumeric(rvals(0)) And IsNumeric(rvals(1)) Then
                                        Return GetRandom(CInt(rvals(0)), CInt(rvals(1)))
                                    End If
                                End If
                            End If
                        Case 14
                            Return Math.Sqrt(CDbl(cond2))
                    End Select
                Else
                    ' The first contained name decides; if its argument isn't numeric, no later
                    ' name is tried.
                    Return cond
                End If
            End If

        Next

        Return cond
    End Function
    ''' <summary>
    ''' Returns a whole number from minimum to maximum inclusive; reversed bounds are swapped first.
    ''' </summary>
    Public Function GetRandom(ByVal minimum As Integer, ByVal maximum As Integer) As Integer
        Try
            If minimum > maximum Then
                Dim v As Integer = maximum
                maximum = minimum
                minimum = v
            End If
            ' seed the random number generator
            Randomize()
            ' Generate random value between minimum and maximum
            Dim rand As Integer = CInt(Int(minimum + (maximum - minimum + 1) * VBMath.Rnd))
            ' a value outside the range is drawn again
            Do While rand < minimum Or rand > maximum
                Randomize()
                rand = CInt(Int(minimum + (maximum - minimum + 1) * VBMath.Rnd))
            Loop
            ' With bounds 1 and 6, Int(1 + 6 * Rnd) spans 1..6 because Rnd is below 1; e.g. Rnd
            ' 0.99 gives Int(6.94) = 6.
            Return rand
        Catch t As ThreadAbortException
        Catch t1 As ThreadInterruptedException
        Catch ee As Exception
            ' Other exceptions give minimum, such as an overflow of maximum - minimum + 1 for
            ' extreme bounds.
            Return minimum
        End Try

    End Function

#End Region

End Class
