Imports System.Speech
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.CompilerServices
Imports NAudio.Wave
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class ExecuteMacro
    Implements IDisposable

#Region "Variables"

#End Region

#Region "Calculations"
    Private Function CheckCondition(ByVal cond As String) As Boolean


        ' Operators are only recognised with a space on each side, so "a=b" stays plain text.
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

        cond = CheckBracks(VariablePlaceHolder(TextPlaceHolder(cond)))
        ' Leftover text is false. CInt rounds, so a result such as 1.2 also counts as true.
        If Not IsNumeric(cond) Then Return False
        If CInt(cond) = 1 Then Return True
        Return False

    End Function
    Private Function CheckBracks(ByVal cond As String) As String
        ' While stopparsing is set, the string is returned unevaluated.
        If stopparsing Then Return cond
        If Not (cond.Contains("(") And cond.Contains(")")) Then Return CheckAndOr(cond)

        Dim tcond As String = cond

        Dim chk As Integer = 0
        Dim ind As Integer = 0

        While cond.Contains("(") And cond.Contains(")")

            ' The last "(" and the first ")" after it always form an innermost pair, so nesting
            ' resolves from the inside out: (1 + (2 * 3)) becomes (1 + 6), then 7.
            chk = cond.LastIndexOf("(", cond.Length - 1)
            If chk = -1 Then Exit While
            ind = cond.IndexOf(")", chk)

            If ind = -1 Then Exit While
            Dim insidebracks As String = cond.Substring(chk + 1, ind - chk - 1)

            Dim insidebrackEval As String = VariablePlaceHolder(CheckAndOr(insidebracks))

            ' An empty bracket result is replaced by 0.
            If insidebrackEval <> "" Then
                cond = cond.Replace("(" & insidebracks & ")", insidebrackEval)
            Else
                cond = cond.Replace("(" & insidebracks & ")", "0")
            End If


        End While
        ' If evaluating only stripped the brackets and changed nothing else, they were plain text,
        ' so the original string is restored.
        If tcond.Replace("(", "").Replace(")", "") = cond Then cond = tcond


        Return CheckAndOr(cond)
    End Function
    Private Function CheckAndOr(ByVal cond As String) As String

        If cond = "" Then Return cond
        If Not (cond.Contains(" &vMand ") Or cond.Contains(" &vMor ")) Then Return CheckConditionDeep(cond)

        Dim andchk As Integer = 0
        Dim orchk As Integer = 0
        Dim andchk1 As Integer = 0
        Dim orchk1 As Integer = 0
        Dim newstr As String = ""


        ' AND and OR have equal precedence and are folded left to right. Each step replaces the
        ' leftmost pair with "1 " or "0 ", so A OR B AND C is read as (A OR B) AND C.
        While (cond.Contains(" &vMand ") Or cond.Contains(" &vMor "))


            andchk = cond.IndexOf(" &vMand ")
            orchk = cond.IndexOf(" &vMor ")


            If andchk = -1 Then andchk = cond.Length

            If orchk > -1 And orchk < andchk Then
                andchk = orchk

                andchk1 = cond.IndexOf(" &vMor ", andchk + 1)
                orchk1 = cond.IndexOf(" &vMand ", andchk + 1)
                If andchk1 = -1 Then andchk1 = cond.Length
                If orchk1 > -1 And orchk1 < andchk1 Then andchk1 = orchk1

                newstr = cond.Substring(0, andchk1)


                Dim barr As String() = newstr.Replace(" &vMor ", Chr(0)).Split(Chr(0))

                Dim b1 As String = CheckConditionDeep(barr(0))
                Dim b2 As String = CheckConditionDeep(barr(1))

                ' If either side is not numeric, the partly reduced string is returned, and
                ' CheckCondition then treats it as false.
                If IsNumeric(b1) And IsNumeric(b2) Then
                    If CBool(b1) Or CBool(b2) Then
                        cond = cond.Replace(newstr, "1 ")
                    Else
                        cond = cond.Replace(newstr, "0 ")
                    End If
                Else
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
                        cond = cond.Replace(newstr, "1 ")
                    Else
                        cond = cond.Replace(newstr, "0 ")
                    End If
                Else
                    Return cond
                End If

            End If
        End While


        Return cond
    End Function
    Private Function CheckConditionDeep(ByVal cond As String) As String
        If cond = "" Then Return cond

        cond = CheckStringFunctions(cond)

        Dim conditionStr As String = ""
        Dim conditions() As String = {" &vMloe ", " &vMgoe ", " &vMeq ", " &vMneq ", " &vMenw ", " &vMstw ", " &vMcnt ", " &vMgrt ", " &vMlsr "}
        Dim barr() As String

        For i As Integer = 0 To conditions.Length - 1
            If cond.Contains(conditions(i)) Then

                conditionStr = conditions(i)
                Exit For

            End If

        Next

        ' With no comparison operator, or when the current action is INT_EVALUATE_MATH, the whole
        ' string is treated as arithmetic.
        If conditionStr = "" Or MacroActions(CurrentIndex).MacroType = Main.MActions.INT_EVALUATE_MATH Then Return DoMath(cond)

        cond = cond.Replace(conditionStr, Chr(0))
        barr = cond.Split(Chr(0))
        ' Quotes are dropped, so "abc" = abc compares equal.
        barr(0) = barr(0).Trim.Replace(ControlChars.Quote, "")
        barr(1) = barr(1).Trim.Replace(ControlChars.Quote, "")

        barr(0) = DoMath(barr(0))
        barr(1) = DoMath(barr(1))

        ' Numeric comparison applies only when both sides are numbers. The text operators >>, <<
        ' and >< have no case here, so "123 >< 2" yields "0".
        If IsNumeric(barr(0)) And IsNumeric(barr(1)) Then
            Select Case conditionStr
                Case " &vMeq "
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
                    If barr(0) = barr(1) Then Return "1"
                Case " &vMneq "
                    If barr(0) <> barr(1) Then Return "1"
                Case " &vMgrt "
                    If barr(0) > barr(1) Then Return "1"
                Case " &vMlsr "
                    If barr(0) < barr(1) Then Return "1"
                Case " &vMgoe "
                    ' On text, >= means "not less than" and <= means "not greater than".
                    If Not barr(0) < barr(1) Then Return "1"
                Case " &vMloe "
                    If Not barr(0) > barr(1) Then Return "1"
                Case " &vMenw "
                    If barr(0).EndsWith(barr(1)) Then Return "1"
                Case " &vMstw "
                    If barr(0).StartsWith(barr(1)) Then Return "1"
                Case " &vMcnt "
                    If barr(0).Contains(barr(1)) Then Return "1"
            End Select
        End If

        Return "0"
    End Function
    Private Function DoMath(ByVal cond As String) As String
        Dim fop As operands = GetFirstOperator(cond, 0)
        If fop.firstOpIndex = -1 Then Return CheckTrig(cond)
        Dim sop As operands = GetFirstOperator(cond, fop.firstOpIndex + 1)
        If sop.firstOpIndex = -1 Then sop.firstOpIndex = cond.Length
        ' An operator at index 0 or 1 has nothing to its left, so the string is returned as is.
        ' This also keeps the start index given to LastIndexOf from going negative.
        If fop.firstOpIndex < 2 Then Return cond
        ' pret is any text before the left operand. It is set aside and put back in front of the
        ' result.
        Dim prelen As Integer = cond.LastIndexOf(ControlChars.Space, fop.firstOpIndex - 2) + 1
        Dim pret As String = Left(cond, prelen)
        Dim tm As String = cond.Substring(0, sop.firstOpIndex).Trim
        Dim tm1 As String = cond.Replace(tm, "")
        If pret <> "" And pret <> " " Then tm = tm.Replace(pret, "")
        tm = Calculate(tm, fop.firstOp)
        ' Nothing means an operand was not numeric, so only function names are tried on the whole
        ' string.
        If tm = Nothing Then Return CheckTrig(cond)
        tm = tm & tm1
        ' Each pass folds the leftmost operation into a number, so there is no operator
        ' precedence: 2 + 3 * 4 gives 20. The loop stops once a pass changes nothing, so
        ' non-numeric operands cannot loop forever.
        While GetFirstOperator(tm, 0).firstOpIndex > -1
            Dim ct As String = DoMath(tm)
            If tm = ct Then Exit While
            tm = ct
        End While
        Return CheckTrig(pret & tm)

    End Function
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
                        ' Division by zero yields 0 instead of Infinity.
                        If CDbl(bts(1)) = 0 Then Return 0
                        Return CDbl(bts(0)) / CDbl(bts(1))
                    Case "MOD"
                        Return CDbl(bts(0)) Mod CDbl(bts(1))
                End Select

            Else
                Return Nothing
            End If
        End If
        Return Nothing
    End Function
    Private Function CheckTrig(ByVal cond As String) As Object
        If cond = "" Then Return cond
        ' Longer names must stay ahead of their prefixes (SINH before SIN, LOG10 before LOG).
        ' Otherwise Contains would match SIN inside SINH2, leave "H2", and the string would come
        ' back unevaluated.
        Dim conditions() As String = {"SINH", "SIN", "COSH", "COS", "TANH", "TAN", "LOG10", "LOG", "EXP", "ROUND0", "ROUND1", "ROUND2", "ROUND3", "RANDOM", "SQRT"}
        For i As Integer = 0 To conditions.Length - 1
            If cond.Contains(conditions(i)) Then
                Dim cond2 As String = cond.Replace(conditions(i), "")
                ' RANDOM is let through with a non-numeric argument because it takes a range
                ' written as min-max, for example RANDOM1-6.
                If IsNumeric(cond2) Or i = 13 Then
                    Select Case i
                        Case 0
                            Return Math.Sinh(CDbl(cond2))
                        Case 1
                            ' The trigonometric functions take radians.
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
                            ' Math.Round rounds halves to even, so ROUND0 of 2.5 gives 2 and of
                            ' 3.5 gives 4.
                            Return Math.Round(CDbl(cond2), 0)
                        Case 10
                            Return Math.Round(CDbl(cond2), 1)
                        Case 11
                            Return Math.Round(CDbl(cond2), 2)
                        Case 12
                            Return Math.Round(CDbl(cond2), 3)
                        Case 13
                            ' Because "-" separates the bounds, a negative bound cannot be
                            ' written. A malformed range leaves the loop to try the remaining
                            ' names.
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
                    Return cond
                End If
            End If

        Next

        Return cond
    End Function
    Public Function GetRandom(ByVal minimum As Integer, ByVal maximum As Integer) As Integer
        Try
            ' Bounds given in reverse are swapped, so GetRandom(6, 1) behaves like GetRandom(1,
            ' 6).
            If minimum > maximum Then
                Dim v As Integer = maximum
                maximum = minimum
                minimum = v
            End If
            ' seed the random number generator
            Randomize()
            ' Generate random value between minimum and maximum
            Dim rand As Integer = CInt(minimum + (maximum - minimum + 1) * VBMath.Rnd)
            ' CInt rounds, so a value outside the range is drawn again
            Do While rand < minimum Or rand > maximum
                Randomize()
                rand = CInt(minimum + (maximum - minimum + 1) * VBMath.Rnd)
            Loop
            Return rand
        Catch t As ThreadAbortException
        Catch t1 As ThreadInterruptedException
        Catch ee As Exception
            ' Any other failure, such as the range size overflowing Integer, yields minimum. An
            ' interrupted thread gets 0 instead, because that catch returns nothing.
            Return minimum
        End Try

    End Function

#End Region

End Class
