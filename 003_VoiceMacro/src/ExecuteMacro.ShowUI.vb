' Builds a modal window from a ShowUIAction, turning each UIElement into a control and letting
' variables expanded by TextPlaceHolder override its text, checked state, items, value, tooltip or
' enabled state. ShowDialog blocks the calling thread until the window closes. A button click, a
' list box double-click or Enter in a list box sets formCloseHandleFormButton before closing.
' ShowUIHandleCloseForm reads that flag to decide whether SetVariablesFromUI already ran with True
' or must still run with False. FormInitializing is raised while the window is built and cleared
' in FormShown, so the radio-button click handler ignores clicks fired during setup.
Partial Public Class ExecuteMacro
    Implements IDisposable

    'ShowUI

    Private Sub ShowUI(ByRef ShowUIAction As Main.ShowUIAction)

        ' Stays True until FormShown clears it; ShowUIRadioButtonClicked exits early while it is
        ' set.
        FormInitializing = True

        ShowUIForm = New Form

        ' Layout stays suspended while all controls are added and is resumed only after the loop,
        ' so controls are not laid out one by one.
        ShowUIForm.SuspendLayout()
        ShowUIForm.Icon = New Icon(My.Resources.VoiceMacro, SystemInformation.SmallIconSize)
        ShowUIForm.AutoScaleDimensions = New SizeF(96, 96)
        ShowUIForm.AutoScaleMode = AutoScaleMode.Dpi
        ' An empty Width string means no stored size, so the form keeps its default size; the
        ' strings are converted implicitly to integers.
        If ShowUIAction.Size.Width <> "" Then
            ShowUIForm.Width = ShowUIAction.Size.Width
            ShowUIForm.Height = ShowUIAction.Size.Height
        End If
        ' The stored number is cast directly to FormStartPosition, where 0 is Manual; the stored
        ' Location is applied further down only in that case.
        ShowUIForm.StartPosition = CType(ShowUIAction.UIStartPosition, FormStartPosition)

        If ShowUIAction.VarUIText = "" Then
            ShowUIForm.Text = ShowUIAction.UIText
        Else
            ShowUIForm.Text = TextPlaceHolder(ShowUIAction.VarUIText)
        End If

        ShowUIForm.Name = "vmShowUIWindow"

        ShowUIForm.AutoSize = ShowUIAction.AutoSize
        ShowUIForm.FormBorderStyle = FormBorderStyle.FixedSingle
        ShowUIForm.MaximizeBox = False
        ' Font.Style is stored as a number and cast to FontStyle; if the result equals the form's
        ' current font, the new instance is disposed and the existing font is kept.
        Dim uiFont As New Font(ShowUIAction.Font.Name, ShowUIAction.Font.Size, CType(CInt(ShowUIAction.Font.Style), FontStyle),
                               GraphicsUnit.Point, ShowUIAction.Font.GDICharset)
        If Not uiFont.Equals(ShowUIForm.Font) Then
            ShowUIForm.Font = uiFont
        Else
            uiFont.Dispose()
        End If

        If ShowUIAction.BackColor <> Nothing Then
            ShowUIForm.BackColor = ShowUIAction.BackColor.ToColor
        Else
            ShowUIForm.BackColor = f.dmBackColor
        End If

        If ShowUIAction.ForeColor <> Nothing Then
            ShowUIForm.ForeColor = ShowUIAction.ForeColor.ToColor
        Else
            ShowUIForm.ForeColor = f.dmForeColor
        End If

        ' A stored location is used only with start position 0 (Manual); other start positions let
        ' Windows place the window.
        If ShowUIAction.Location.X <> "" And ShowUIAction.UIStartPosition = 0 Then ShowUIForm.Location = New Point(ShowUIAction.Location.X, ShowUIAction.Location.Y)
        If ShowUIAction.Size.Width <> "" Then ShowUIForm.Size = New Size(ShowUIAction.Size.Width, ShowUIAction.Size.Height)

        ' One ToolTip component serves every control; AutoPopDelay 10000 keeps a tip visible for
        ' 10 seconds, and the component is disposed after the dialog closes.
        Dim formToolTip As New System.Windows.Forms.ToolTip
        formToolTip.AutoPopDelay = 10000
        formToolTip.ShowAlways = True

        For Each e As Main.UIElement In ShowUIAction.UIElements
            ' Every case below reaches the control just created as Controls(Count - 1), so the
            ' control must be added before its element type is handled.
            ShowUIForm.Controls.Add(My.Forms.AddShowUI.UIElementToControl(e))

            Select Case e.Type
                Case "Button"
                    AddHandler ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).Click, AddressOf ShowUIHandleButton

                    If Not e.VarText = "" Then ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).Text = TextPlaceHolder(e.VarText)

                Case "Label"
                    If Not e.VarText = "" Then ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).Text = TextPlaceHolder(e.VarText)

                Case "CheckBox"
                    If Not e.VarText = "" Then ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).Text = TextPlaceHolder(e.VarText)
                    ' Thread abort and interrupt exceptions have their own empty catches so they
                    ' are not reported as conversion errors; any other failure reports a message
                    ' and keeps the designed checked state.
                    If Not e.VarChecked = "" Then
                        Try
                            CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), CheckBox).Checked = CheckBoolean(TextPlaceHolder(e.VarChecked), False)
                        Catch ex1 As Threading.ThreadAbortException
                        Catch ex2 As Threading.ThreadInterruptedException
                        Catch ex As Exception
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: CheckBox checked override variable cannot be converted to boolean: " & TextPlaceHolder(e.VarChecked), GUIDP, GUID)
                        End Try
                    End If

                Case "RadioButton"
                    If Not e.VarText = "" Then ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).Text = TextPlaceHolder(e.VarText)
                    If Not e.VarChecked = "" Then
                        Try
                            ' A true override checks the button, but a false override never
                            ' unchecks it, so the designed state remains.
                            If CheckBoolean(TextPlaceHolder(e.VarChecked), False) Then CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), RadioButton).Checked = True
                        Catch ex1 As Threading.ThreadAbortException
                        Catch ex2 As Threading.ThreadInterruptedException
                        Catch ex As Exception
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: RadioButton checked override variable cannot be converted to boolean: " & TextPlaceHolder(e.VarChecked), GUIDP, GUID)
                        End Try
                    End If

                    ' Grouping is done by ShowUIRadioButtonClicked through ButtonGroup, not by the
                    ' container.
                    AddHandler CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), RadioButton).Click, AddressOf ShowUIRadioButtonClicked

                Case "TextBox"
                    If Not e.VarText = "" Then ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).Text = TextPlaceHolder(e.VarText)
                    ' A password character from a variable takes precedence over the stored one;
                    ' CChar keeps only the first character of the expanded text.
                    If Not e.VarPasswordChar = "" Then
                        CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), TextBox).PasswordChar = CChar(TextPlaceHolder(e.VarPasswordChar))
                    ElseIf Not e.PasswordChar = "" Then
                        CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), TextBox).PasswordChar = CChar(e.PasswordChar)
                    End If

                Case "ListBox"
                    ' Double-click or Enter in a list box submits the window the same way a button
                    ' does.
                    AddHandler ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).DoubleClick, AddressOf ShowUIHandleLbDoubleClick
                    AddHandler ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).KeyDown, AddressOf ShowUIHandleLbKeyDown
                    If Not e.VarItems = "" Then
                        CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), ListBox).Items.Clear()
                        ' Design-time items are replaced: CRLF is normalised to LF and then split,
                        ' so "a<CRLF>b<LF>c" gives the three items a, b and c.
                        CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), ListBox).Items.AddRange(TextPlaceHolder(e.VarItems).Replace(vbCrLf, vbLf).Split(CChar(vbLf)))
                    End If

                Case "DateTimePicker"
                    Try
                        ' Convert.ToDateTime parses with the current culture; text it cannot parse
                        ' is reported and the designed date stays.
                        If Not e.VarValue = "" Then CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), DateTimePicker).Value = Convert.ToDateTime(TextPlaceHolder(e.VarValue))
                    Catch ex1 As Threading.ThreadAbortException
                    Catch ex2 As Threading.ThreadInterruptedException
                    Catch ex As Exception
                        f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex,
                                 "Error: DateTimePicker override variable cannot be converted to a date: " & TextPlaceHolder(e.VarValue), GUIDP, GUID)
                    End Try

                Case "NumericUpDown"
                    ' Maximum and Minimum are set before any Value override, so the range check
                    ' below uses the element's bounds; with 0 to 10 and a variable of "15", an
                    ' error is reported and the default value stays.
                    CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), NumericUpDown).Maximum = CDec(e.Maximum)
                    CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), NumericUpDown).Minimum = CDec(e.Minimum)
                    CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), NumericUpDown).Increment = CDec(e.Increment)
                    If Not e.VarValue = "" Then
                        If IsNumeric(TextPlaceHolder(e.VarValue)) Then
                            If CDbl(TextPlaceHolder(e.VarValue)) > Convert.ToDouble(CType(ShowUIForm.Controls((ShowUIForm.Controls.Count - 1)), NumericUpDown).Maximum) Or CDbl(TextPlaceHolder(e.VarValue)) < Convert.ToDouble(CType(ShowUIForm.Controls((ShowUIForm.Controls.Count - 1)), NumericUpDown).Minimum) Then
                                f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: NumericUpDown Value override variable is greater than maximum or smaller than minimum: " & TextPlaceHolder(e.VarValue), GUIDP, GUID)
                            Else
                                CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), NumericUpDown).Value = CDec(TextPlaceHolder(e.VarValue))
                            End If
                        Else
                            f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: NumericUpDown Value override variable not decimal: " & TextPlaceHolder(e.VarValue), GUIDP, GUID)
                        End If
                    End If
            End Select

            ' A tooltip from a variable replaces the stored tooltip text.
            If Not e.Type = "Panel" Then 'panel has no tooltip
                If Not e.VarToolTip = "" Then
                    formToolTip.SetToolTip(CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), Control), TextPlaceHolder(e.VarToolTip))
                Else
                    formToolTip.SetToolTip(CType(ShowUIForm.Controls(ShowUIForm.Controls.Count - 1), Control), e.ToolTip)
                End If
            End If

            If Not e.VarEnabled = "" Then
                Try
                    ' An override can only disable a control; a value that reads as true leaves
                    ' the control's enabled state as created.
                    If Not CheckBoolean(TextPlaceHolder(e.VarEnabled), True) Then ShowUIForm.Controls(ShowUIForm.Controls.Count - 1).Enabled = False
                Catch ex1 As Threading.ThreadAbortException
                Catch ex2 As Threading.ThreadInterruptedException
                Catch ex As Exception
                    f.Invoke(New SendExecuteEvent(AddressOf f.ReceiveExecuterEvent), Nothing, CommandIndex, "Error: Enabled override variable cannot be converted to boolean: " & TextPlaceHolder(e.VarEnabled), GUIDP, GUID)
                End Try
            End If
        Next

        ' KeyPreview sends key presses to the form first, so Escape closes the window whichever
        ' control has focus.
        ShowUIForm.KeyPreview = True

        AddHandler ShowUIForm.FormClosing, AddressOf ShowUIHandleCloseForm
        AddHandler ShowUIForm.Shown, AddressOf FormShown
        AddHandler ShowUIForm.KeyDown, AddressOf FormKeyDown

        ShowUIForm.ResumeLayout(True)
        ShowUIForm.PerformLayout()

        ' Blocks until the window closes; the closing handlers have already collected the
        ' variables before the disposal below.
        ShowUIForm.ShowDialog()

        ShowUIForm.Dispose()
        formToolTip.Dispose()
        ShowUIForm = Nothing
    End Sub

    ''' <summary>
    ''' Nothing returns the default. Numeric text is compared with 1, so "0", "-2" and "0.5" are
    ''' false while "1" and "3" are true. For other text, only "false" in any letter case is false,
    ''' so "no" returns true.
    ''' </summary>
    Private Function CheckBoolean(ByRef text As String, Optional _default As Boolean = False) As Boolean
        If text Is Nothing Then Return _default

        If IsNumeric(text) Then
            If text < 1 Then
                Return False
            Else
                Return True
            End If
        Else
            If text.ToUpper = "FALSE" Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Public Sub FormKeyDown(sender As Object, e As KeyEventArgs)
        ' Escape without Shift closes through FormClosing with the flag unset, so variables are
        ' collected with False.
        If e.KeyCode = Keys.Escape And Not e.Shift Then sender.FindForm.Close()
    End Sub

    Public Sub FormShown(sender As Object, e As EventArgs)
        ' TopMost is switched on and later off to bring the window to the front without keeping it
        ' above other windows afterwards.
        sender.TopMost = True
        sender.Focus()
        SetActiveWindow(sender.Text, sender.Handle)
        ' The first enabled UIButton in Controls order becomes the AcceptButton for Enter and
        ' receives focus.
        For Each c As Control In sender.Controls
            If c.GetType.Name = "UIButton" And c.Enabled Then
                sender.AcceptButton = c
                c.Focus()
                Exit For
            End If
        Next
        sender.TopMost = False

        ' From here on, radio-button clicks are handled.
        FormInitializing = False
    End Sub

    Public Sub ShowUIHandleButton(ByVal sender As Object, ByVal e As EventArgs)
        ' The clicked button's Tag supplies ResultVariable, which is set to "True" before the
        ' other variables are collected.
        If sender.Tag.ResultVariable <> "" Then SetVariable(sender.Tag.ResultVariable, "True")
        SetVariablesFromUI(sender, True)

        ' Tells ShowUIHandleCloseForm that SetVariablesFromUI has already run with True, so it is
        ' not called a second time.
        formCloseHandleFormButton = True
        sender.FindForm.Close()
    End Sub

    Public Sub ShowUIRadioButtonClicked(sender As Object, e As EventArgs)
        If FormInitializing Then Exit Sub
        ' Clicking an already checked button changes nothing; otherwise every other UIRadioButton
        ' with the same ButtonGroup is unchecked, and the sender is skipped by Name.
        If CType(sender, UIRadioButton).Checked Then Exit Sub

        CType(sender, UIRadioButton).Checked = True

        For i As Integer = 0 To ShowUIForm.Controls.Count - 1
            If ShowUIForm.Controls(i).GetType.Name = "UIRadioButton" Then
                If ShowUIForm.Controls(i).Name = CType(sender, UIRadioButton).Name Then Continue For

                If CType(ShowUIForm.Controls(i), UIRadioButton).ButtonGroup = CType(sender, UIRadioButton).ButtonGroup Then CType(ShowUIForm.Controls(i), UIRadioButton).Checked = False
            End If
        Next
    End Sub

    Public Sub ShowUIHandleLbDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        SetVariablesFromUI(sender, True)

        formCloseHandleFormButton = True
        sender.FindForm.Close()
    End Sub

    Public Sub ShowUIHandleLbKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Only Enter submits; other keys keep their normal list box behaviour.
        If Not e.KeyCode = Keys.Enter Then Exit Sub

        SetVariablesFromUI(sender, True)

        formCloseHandleFormButton = True
        sender.FindForm.Close()
    End Sub

    Public Sub ShowUIHandleCloseForm(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' A close by Escape or by the title bar collects the variables with False; the flag is
        ' then reset so the next ShowUI starts unset.
        If Not formCloseHandleFormButton Then SetVariablesFromUI(sender, False)

        formCloseHandleFormButton = False

        ' The handlers attached in ShowUI are detached as the window closes, including the click
        ' handler on each UIButton.
        RemoveHandler CType(sender, Form).Shown, AddressOf FormShown
        RemoveHandler CType(sender, Form).KeyDown, AddressOf FormKeyDown
        RemoveHandler CType(sender, Form).FormClosing, AddressOf ShowUIHandleCloseForm
        RemoveHandler CType(sender, Form).DoubleClick, AddressOf ShowUIHandleLbDoubleClick
        RemoveHandler CType(sender, Form).KeyDown, AddressOf ShowUIHandleLbKeyDown

        For Each c As Control In sender.Controls
            If c.GetType.Name = "UIButton" Then RemoveHandler c.Click, AddressOf ShowUIHandleButton
        Next
    End Sub

End Class
