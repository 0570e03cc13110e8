' Expands bracketed string functions such as STRLEN[...], SUBSTR[...] or GETNUM[...] inside a
' macro expression and returns the rewritten text. CheckStringFunctions checks a fixed list of
' function names in order; for each one present it cuts out the first token, resolves arguments
' through GetVariable (falling back to the literal text), and substitutes the computed result for
' that token. Errors go out through the same Invoke call with CommandIndex, GUIDP and GUID, and
' usually leave the token in place. GETNUM in some cases, and GETARRAY always, replace the whole
' expression instead; GETARRAY also writes numbered variables named after the shared
' currentvariablename. GetFirstOperator finds the earliest space-padded arithmetic operator in an
' expression.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Globalization

Partial Public Class ExecuteMacro
    Implements IDisposable

    ''' <summary>
    ''' Returns the expression with the recognised functions replaced. Expansion happens in list
    ''' order, so a function later in the list is not yet expanded when an earlier one reads its
    ''' arguments.
    ''' </summary>
    Private Function CheckStringFunctions(ByVal cond As String)
        ' Empty input is returned unchanged without any parsing.
        If cond = "" Then Return cond
        Dim cond2 As String
        ' Keeps the untouched input so the final error message shows the expression as it was
        ' passed in, not after partial substitution.
        cond2 = cond
        Try

            ' The "TRIM[" entry also matches LTRIM[ and RTRIM[, because Contains finds it inside
            ' those names; case 10 tells them apart.
            Dim stringfunctions As String() = New String() {"STRLEN[", "SUBSTR[", "FIND[", "REPLACE[", "TOUPPER[", "TOLOWER[", "DECTOHEX[", "HEXTODEC[", "PROPERCASE[", "GETNUM[", "TRIM[", "GETARRAY["}
            For s = 0 To stringfunctions.Length - 1
                ' Each name is handled once per call, and only for its first token. Replace then
                ' swaps every identical copy of that token, but a second call with different
                ' arguments stays as it is.
                If cond.Contains(stringfunctions(s)) = True Then

                    Select Case s
                        Case 0
                            'STRLEN[s]
                            Dim s1 As String = cond.Substring(cond.IndexOf("STRLEN["))
                            ' Cuts at the first "]", so the argument cannot itself contain a
                            ' closing bracket.
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Strips the 7 characters of "STRLEN[" and the closing bracket. For
                            ' "STRLEN[abc] > 2" the token is "STRLEN[abc]" and the argument is
                            ' "abc".
                            s1 = s1.Substring(7, s1.Length - 8)
                            Dim vr As String
                            vr = GetVariable(s1)
                            ' In VB a String equals Nothing when it is empty, so a variable whose
                            ' value is "" is treated like a missing one. STRLEN[abc] then becomes
                            ' 3, the length of the literal.
                            If vr = Nothing Then
                                cond = cond.Replace(s21, s1.Length) 'not found, return own string
                            Else
                                cond = cond.Replace(s21, vr.Length)
                            End If

                        Case 1
                            'SUBSTR[startindex,string,length]
                            Dim si, sl As Integer
                            Dim s1 As String = ""
                            Dim s3 As String = ""
                            si = 0 : sl = 0

                            s1 = cond.Substring(cond.IndexOf("SUBSTR["))
                            ' Uses the last "]" in the whole expression, so the token runs to the
                            ' final bracket and its arguments may contain brackets.
                            Dim e1 As Integer = s1.LastIndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1

                            s1 = s1.Substring(7, s1.Length - 8)
                            ' Splits on commas but keeps quoted values together, so quoted text
                            ' may contain commas.
                            Dim sparams As String() = CType(SplitWhilePreservingQuotedValues(s1, ","c, True), String())
                            If sparams.Length < 2 Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: SUBSTR[] syntax!", GUIDP, GUID)
                                Exit Select
                            Else
                                ' The start index may be a numeric literal or a variable holding a
                                ' number. Anything else reports a syntax error and leaves the
                                ' token unexpanded.
                                If IsNumeric(sparams(0)) = True Then
                                    si = CInt(sparams(0))
                                Else
                                    sparams(0) = GetVariable(sparams(0))
                                    If IsNumeric(sparams(0)) = True Then
                                        si = CInt(sparams(0))
                                    Else
                                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: SUBSTR[] syntax!", GUIDP, GUID)
                                        Exit Select
                                    End If
                                End If

                                ' With only two parameters, -1 marks "take everything from the
                                ' start index to the end".
                                If sparams.Length = 2 Then
                                    sl = -1
                                ElseIf sparams.Length = 3 Then
                                    ' The length is read only as a literal; unlike the start
                                    ' index, it is never looked up as a variable.
                                    If IsNumeric(sparams(2)) = True Then
                                        sl = CInt(sparams(2))
                                    Else
                                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: SUBSTR[] syntax, length not numeric!", GUIDP, GUID)
                                        Exit Select
                                    End If
                                Else
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: SUBSTR[] syntax!", GUIDP, GUID)
                                    Exit Select
                                End If
                                ' The source text is the variable's value if one exists; otherwise
                                ' the parameter text itself is used.
                                s3 = GetVariable(sparams(1))
                                If s3 = Nothing Then s3 = sparams(1)
                                ' A start index equal to the length is allowed and yields an empty
                                ' string.
                                If si > s3.Length Or si < 0 Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: SUBSTR[] startindex out of range!", GUIDP, GUID)
                                    Exit Select
                                End If
                                ' An explicit length of -1 also lands here and takes the rest.
                                ' Example: SUBSTR[1,hello] gives "ello".
                                If sl = -1 Then
                                    cond = cond.Replace(s21, s3.Substring(si))
                                Else
                                    ' Example: SUBSTR[2,hello,3] has 2+3=5, which is not above 5,
                                    ' so it gives "llo". SUBSTR[3,hello,3] fails here.
                                    If si + sl > s3.Length Then
                                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: SUBSTR[] startindex+length out of range!", GUIDP, GUID)
                                        Exit Select
                                    ElseIf sl < -1 Then
                                        ' Only lengths of -2 or less get here, because -1 is taken
                                        ' above. A length of 0 is accepted and gives an empty
                                        ' string.
                                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: SUBSTR[] length is < 1!", GUIDP, GUID)
                                        Exit Select
                                    End If
                                    cond = cond.Replace(s21, s3.Substring(si, sl))
                                End If
                            End If

                        Case 2
                            'FIND[string,searchstring,(optional)startindex] returns index/ -1, first character has index 0 like MMD
                            Dim s1 As String = cond.Substring(cond.IndexOf("FIND["))
                            ' Uses the first "]". A missing bracket is reported here, while most
                            ' other functions skip it silently.
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: FIND[] syntax!", GUIDP, GUID)
                                Exit Select
                            End If
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Strips the 5 characters of "FIND[" and the closing bracket.
                            s1 = s1.Substring(5, s1.Length - 6)
                            Dim sparams As String() = CType(SplitWhilePreservingQuotedValues(s1, ","c, True), String())
                            ' Only the searched text is resolved as a variable; the search text is
                            ' always literal. FIND[hello,l] becomes 2, and a miss becomes -1.
                            If sparams.Length = 2 Then
                                Dim strng As String = GetVariable(sparams(0))
                                If strng = Nothing Then strng = sparams(0)
                                cond = cond.Replace(s21, strng.IndexOf(sparams(1)))
                            ElseIf sparams.Length = 3 Then
                                ' The optional start index must be a numeric literal.
                                If IsNumeric(sparams(2)) = False Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: FIND[] syntax!", GUIDP, GUID)
                                    Exit Select
                                End If
                                Dim strng As String = GetVariable(sparams(0))
                                If strng = Nothing Then strng = sparams(0)
                                ' A start equal to the length is accepted, and the search then
                                ' returns -1. FIND[hello,l,3] becomes 3.
                                If CInt(sparams(2)) < 0 Or CInt(sparams(2)) > strng.Length Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: FIND[] startindex out of range!", GUIDP, GUID)
                                    Exit Select
                                End If
                                cond = cond.Replace(s21, strng.IndexOf(sparams(1), CInt(sparams(2))))
                            Else
                                ' Any other parameter count leaves the token in place without a
                                ' message.
                                Exit Select
                            End If

                        Case 3
                            'replace[string,searchstring,replacewith]
                            Dim s1 As String = cond.Substring(cond.IndexOf("REPLACE["))
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            Try
                                ' Strips the 8 characters of "REPLACE[" and the closing bracket.
                                s1 = s1.Substring(8, s1.Length - 9)
                                Dim sparams As String() = CType(SplitWhilePreservingQuotedValues(s1, ","c, True), String())
                                ' Parameters beyond the third are ignored.
                                If sparams.Length < 3 Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: REPLACE[] syntax!", GUIDP, GUID)
                                    Exit Select
                                End If
                                Dim strng As String = GetVariable(sparams(0))
                                If strng = Nothing Then strng = sparams(0)
                                ' Only the first parameter is resolved as a variable, and every
                                ' occurrence is replaced. REPLACE[a-b-c,-,+] becomes "a+b+c".
                                cond = cond.Replace(s21, strng.Replace(sparams(1), sparams(2)))
                            Catch th As Threading.ThreadAbortException
                            Catch th As Threading.ThreadInterruptedException
                            Catch n As Exception
                                ' Thread abort and interrupt are caught above without a message,
                                ' so only other failures are reported as a REPLACE syntax error.
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: REPLACE[] syntax!", GUIDP, GUID)
                                Exit Select
                            End Try
                        Case 4
                            'TOUPPER[s]
                            Dim s1 As String = cond.Substring(cond.IndexOf("TOUPPER["))
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Strips the 8 characters of "TOUPPER[" and the closing bracket. The
                            ' conversion uses the current culture's casing rules.
                            s1 = s1.Substring(8, s1.Length - 9)
                            Dim vr As String
                            vr = GetVariable(s1)
                            If vr = Nothing Then
                                cond = cond.Replace(s21, s1.ToUpper) 'not found, return own string uppercase
                            Else
                                cond = cond.Replace(s21, vr.ToUpper)
                            End If
                        Case 5
                            'TOLOWER[s]
                            Dim s1 As String = cond.Substring(cond.IndexOf("TOLOWER["))
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Same parsing as TOUPPER, with the 8 characters of "TOLOWER[".
                            s1 = s1.Substring(8, s1.Length - 9)
                            Dim vr As String
                            vr = GetVariable(s1)
                            If vr = Nothing Then
                                cond = cond.Replace(s21, s1.ToLower) 'not found, return own string lowercase
                            Else
                                cond = cond.Replace(s21, vr.ToLower)
                            End If
                        Case 6
                            'DECTOHEX[s]
                            Dim s1 As String = cond.Substring(cond.IndexOf("DECTOHEX["))
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Strips the 9 characters of "DECTOHEX[" and the closing bracket.
                            s1 = s1.Substring(9, s1.Length - 10)
                            Dim vr As String
                            vr = GetVariable(s1)
                            If vr = Nothing Then
                                ' This check only reports. Conversion is still attempted below,
                                ' and its own failure is reported separately.
                                If IsNumeric(s1) = False Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: DECTOHEX[], variable not numeric!", GUIDP, GUID)
                                End If
                                Try
                                    ' Needs an integer in Int32 range: "255" gives "FF" and "-1"
                                    ' gives "FFFFFFFF". Text such as "2.5" fails to parse and goes
                                    ' to the catch.
                                    cond = cond.Replace(s21, Convert.ToInt32(s1).ToString("X"))
                                Catch th As Threading.ThreadAbortException
                                Catch th As Threading.ThreadInterruptedException
                                Catch n As Exception
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: DECTOHEX[], can't convert """ + s1 + """ to HEX!", GUIDP, GUID)
                                End Try
                            Else
                                If IsNumeric(vr) = False Then
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: DECTOHEX[], variable not numeric!", GUIDP, GUID)
                                End If
                                Try
                                    ' Same conversion, applied to the variable's value instead of
                                    ' the literal.
                                    cond = cond.Replace(s21, Convert.ToInt32(vr).ToString("X"))
                                Catch th As Threading.ThreadAbortException
                                Catch th As Threading.ThreadInterruptedException
                                Catch n As Exception
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: DECTOHEX[], can't convert """ + vr + """ to HEX!", GUIDP, GUID)
                                End Try
                            End If

                        Case 7
                            'HEXTODEC[s]
                            Dim s1 As String = cond.Substring(cond.IndexOf("HEXTODEC["))
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Strips the 9 characters of "HEXTODEC[" and the closing bracket.
                            s1 = s1.Substring(9, s1.Length - 10)
                            Dim vr As String
                            vr = GetVariable(s1)
                            Try
                                If vr = Nothing Then
                                    ' Parses hex digits without any prefix. "FF" becomes 255 and
                                    ' "FFFFFFFF" becomes -1; text like "0x1F" or "G1" lands in the
                                    ' catch.
                                    cond = cond.Replace(s21, Int32.Parse(s1, NumberStyles.HexNumber))
                                Else
                                    cond = cond.Replace(s21, Int32.Parse(vr, NumberStyles.HexNumber))
                                End If
                            Catch th As Threading.ThreadAbortException
                            Catch th As Threading.ThreadInterruptedException
                            Catch n As Exception
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: HEXTODEC[], variable cannot be converted!", GUIDP, GUID)
                            End Try
                        Case 8
                            'PROPERCASE[s]
                            'converts first letters of words to uppercase
                            Dim s1 As String = cond.Substring(cond.IndexOf("PROPERCASE["))
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Strips the 11 characters of "PROPERCASE[" and the closing bracket.
                            s1 = s1.Substring(11, s1.Length - 12)
                            Dim vr As String
                            vr = GetVariable(s1)
                            If vr = Nothing Then
                                ' StrConv with vbProperCase capitalises the first letter of each
                                ' word and lowercases the rest, so "hELLO world" becomes "Hello
                                ' World".
                                cond = cond.Replace(s21, StrConv(s1, vbProperCase)) 'not found, return own string
                            Else
                                cond = cond.Replace(s21, StrConv(vr, vbProperCase))
                            End If
                        Case 9
                            'GETNUM[string(,n (default 1)(,default (default ""))
                            Dim s1 As String = cond.Substring(cond.IndexOf("GETNUM["))
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: GETNUM[] syntax!", GUIDP, GUID)
                                Exit Select
                            End If
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Strips the 7 characters of "GETNUM[" and the closing bracket.
                            s1 = s1.Substring(7, s1.Length - 8)
                            Dim sparams As String() = CType(SplitWhilePreservingQuotedValues(s1, ","c, True), String())
                            ' n is 1-based and defaults to the first number found.
                            Dim ni As Integer = 1 'get first number
                            Dim nx As String = ""
                            If sparams.Length = 0 Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: GETNUM[] syntax!", GUIDP, GUID)
                                Exit Select
                            End If
                            If sparams.Length > 1 Then
                                Dim str As String = GetVariable(sparams(1))
                                If str = Nothing Then str = sparams(1)
                                ' n may be a literal or a variable. It is checked as a Double
                                ' first, so 0.5 is rejected before CInt rounds it.
                                If IsNumeric(str) Then
                                    If CDbl(str) < 1 Then
                                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: GETNUM[] syntax! ""n"" must be greater than 0", GUIDP, GUID)
                                        Exit Select
                                    End If
                                    ni = CInt(str)
                                Else
                                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: GETNUM[] syntax!", GUIDP, GUID)
                                    Exit Select
                                End If
                            End If
                            ' The third parameter is the fallback result when fewer than n numbers
                            ' exist; it may also be a variable.
                            If sparams.Length = 3 Then
                                Dim str As String = GetVariable(sparams(2))
                                If str = Nothing Then str = sparams(2)
                                nx = str
                            End If
                            Dim s3 As String = GetVariable(sparams(0))
                            If s3 = Nothing Then s3 = sparams(0)

                            ' A match starts at a word boundary with a digit, dot or comma,
                            ' optionally after a minus sign, and runs over non-space characters to
                            ' a word boundary. "abc 12 def -7" yields "12" and "-7", but "abc12"
                            ' yields nothing.
                            Dim m = System.Text.RegularExpressions.Regex.Matches(s3, "(-?(\b[\.,\d][^\s]*\b))")
                            Dim nums As New List(Of String)

                            For Each mtch As Match In m
                                If mtch.Success = True Then nums.Add(mtch.Value)
                            Next

                            ' Too few numbers replace the whole expression, not just the token:
                            ' with no fallback it becomes "ERR!", and with one it becomes the
                            ' fallback. The error message is only sent when n is above 1.
                            If ni > nums.Count Then
                                If sparams.Length < 3 Then
                                    If ni > 1 Then f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: GETNUM[] can't find any numbers (at index " & ni & ")!", GUIDP, GUID)
                                    cond = "ERR!"
                                Else
                                    cond = nx
                                End If
                                Exit Select
                            End If

                            ' Example: GETNUM[abc 12 def -7,2] becomes "-7".
                            cond = cond.Replace(s21, nums(ni - 1))


                        Case 10
                            'LTRIM[string] 'trim start
                            'RTRIM[string] 'trim end
                            'TRIM[string] 'trim both
                            Dim trtype As Integer = 0
                            ' LTRIM is chosen first if both prefixed forms appear anywhere in the
                            ' expression; otherwise plain TRIM applies.
                            If cond.Contains("LTRIM[") Then
                                trtype = 1
                            ElseIf cond.Contains("RTRIM[") Then
                                trtype = 2
                            End If

                            Dim trtypeadd As Integer = 0
                            ' For LTRIM and RTRIM the token starts one character before "TRIM[",
                            ' which takes in the L or R.
                            If trtype > 0 Then trtypeadd = 1
                            Dim s1 As String = cond.Substring(cond.IndexOf("TRIM[") - trtypeadd)
                            Dim e1 As Integer = s1.IndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            ' Strips the prefix and closing bracket. For "RTRIM[ ab ]" (11
                            ' characters) it takes Substring(6, 4), giving " ab ", and RTRIM then
                            ' gives " ab".
                            s1 = s1.Substring(5 + trtypeadd, s1.Length - (6 + trtypeadd))
                            Dim vr As String = GetVariable(s1)
                            ' The argument is looked up untrimmed, so surrounding spaces are part
                            ' of the variable name used.
                            If vr = Nothing Then

                                Select Case trtype
                                    Case 0
                                        cond = cond.Replace(s21, s1.Trim)
                                    Case 1
                                        cond = cond.Replace(s21, s1.TrimStart)
                                    Case 2
                                        cond = cond.Replace(s21, s1.TrimEnd)
                                End Select
                            Else
                                Select Case trtype
                                    Case 0
                                        cond = cond.Replace(s21, vr.Trim)
                                    Case 1
                                        cond = cond.Replace(s21, vr.TrimStart)
                                    Case 2
                                        cond = cond.Replace(s21, vr.TrimEnd)
                                End Select
                            End If
                        Case 11
                            'GETARRAY[string,delimiter]
                            'creates array from string using delimiter, immediatly sets n+1  variables and returns count, n is the first element of the bound array
                            'in the end next variable is set back with variable name if variable name was suffixed with _g,_l,_s,_p
                            Dim s1 As String = cond.Substring(cond.IndexOf("GETARRAY["))
                            ' Takes the last "]", like SUBSTR, so the text to split may contain
                            ' brackets.
                            Dim e1 = s1.LastIndexOf("]")
                            If e1 = -1 Then Exit Select
                            s1 = s1.Substring(0, e1 + 1)
                            Dim s21 As String = s1
                            s1 = s1.Substring(9, s1.Length - 10)
                            Dim ga As String() = CType(SplitWhilePreservingQuotedValues(s1, ","c, True), String())
                            If ga.Length < 2 Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: GETARRAY[] syntax!", GUIDP, GUID)
                                Exit Select
                            End If
                            ' The text to split comes from a variable when one exists; otherwise
                            ' the literal is kept.
                            Dim var = GetVariable(ga(0))
                            If var <> Nothing Then ga(0) = var
                            Dim delimiter = GetVariable(ga(1))
                            If delimiter = Nothing Then delimiter = ga(1)
                            ' Because "" equals Nothing, an empty delimiter is refused here; that
                            ' also stops Replace below from being given an empty search string.
                            If delimiter = Nothing Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: GETARRAY[] syntax, delimiter is empty!", GUIDP, GUID)
                                Exit Select
                            End If
                            If ga(0) = Nothing Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: GETARRAY[] syntax, can't array empty string!", GUIDP, GUID)
                                Exit Select
                            End If
                            ' Swapping the delimiter for a null character lets a delimiter of
                            ' several characters work with the single-character Split. "a;;b" with
                            ' ";" gives three elements, one of them empty.
                            ga(0) = ga(0).Replace(delimiter, vbNullChar)
                            Dim arr As String() = ga(0).Split(vbNullChar)
                            ' The numbered variables are named after the variable currently being
                            ' assigned. A trailing _p, _g or _s is removed and added again after
                            ' the number; a name ending in _l keeps its ending, and the number
                            ' follows it.
                            Dim vartoset = currentvariablename
                            Dim suffix As String = ""
                            If vartoset.EndsWith("_l") = True Then
                                suffix = ""
                            ElseIf vartoset.EndsWith("_p") = True Then
                                suffix = "_p"
                            ElseIf vartoset.EndsWith("_g") = True Then
                                suffix = "_g"
                            ElseIf vartoset.EndsWith("_s") = True Then
                                suffix = "_s"
                            End If
                            If suffix <> "" Then vartoset = vartoset.Substring(0, vartoset.Length - 2)
                            For i = 0 To arr.Count - 1
                                ' Addition binds tighter than &, so the number is i+1. For
                                ' "parts_g" and "a;b;c" this sets parts1_g, parts2_g and parts3_g.
                                SetVariable(vartoset & i + 1 & suffix, arr(i))
                            Next
                            ' The whole expression is replaced by the element count, 3 in the
                            ' example above.
                            cond = arr.Count
                            ' Rebuilds the name from its stem and suffix, which gives back the
                            ' name it had on entry.
                            currentvariablename = vartoset & suffix

                    End Select

                End If
            Next
            Return cond
        Catch th As Threading.ThreadAbortException
            ' When the thread is aborted or interrupted, the text is returned with whatever
            ' substitutions were finished so far.
            Return cond
        Catch th As Threading.ThreadInterruptedException
            Return cond
        Catch ia As Exception
            ' Other failures are rethrown with the original input and the message, but without the
            ' original exception attached.
            Throw New Exception("Unhandled syntax exception in ExecuteMacro.CheckStringFunctions with string: " & cond2 & " Exception: " & ia.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Scans for " + ", " - ", " * ", " / " and " MOD " at or after startIndex. The spaces are part
    ''' of each operator and MOD is case-sensitive, so "a+b" has no operator here. startIndex must
    ''' lie between 0 and the length of cond.
    ''' </summary>
    Private Function GetFirstOperator(ByVal cond As String, Optional ByVal startIndex As Integer = 0) As operands
        ' Starts at Int32.MaxValue, so the first operator found always counts as earlier.
        GetFirstOperator.firstOpIndex = Int32.MaxValue
        GetFirstOperator.firstOp = ""
        Dim n As Integer = 0
        Dim operators As String() = New String() {" + ", " - ", " * ", " / ", " MOD "}
        For k = 0 To operators.Length - 1
            If cond.Contains(operators(k)) = True Then
                ' Contains checks the whole string but IndexOf only searches from startIndex. A
                ' miss gives -1, which the n >= startIndex test rejects.
                n = cond.IndexOf(operators(k), startIndex)
                If n < GetFirstOperator.firstOpIndex And n >= startIndex Then
                    ' Stores the position just past the leading space, which is the operator's
                    ' first character. For "a + b * c" the index is 2 and the operator is " + ".
                    GetFirstOperator.firstOpIndex = n + 1
                    GetFirstOperator.firstOp = operators(k)
                End If
            End If
        Next
        ' -1 signals that no operator was found; firstOp stays empty.
        If GetFirstOperator.firstOpIndex = Int32.MaxValue Then GetFirstOperator.firstOpIndex = -1
    End Function

End Class
