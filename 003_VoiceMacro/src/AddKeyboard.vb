' A dialog for defining one keyboard action: the user presses a key (caught on KeyUp) or picks one
' from a code list, ticks left and right modifier boxes, chooses click, key down or key up, and
' sets a duration. The caller sets AddKey before showing the form. In add mode Shown resets every
' input; in edit mode it only sets the title and leaves the controls as the caller filled them.
' btnOk copies the controls into KeyBoard and sets the public DialogResult field to OK, which the
' caller can then check.
Imports System.Runtime.InteropServices
Public Class AddKeyboard

    Public AddKey As Boolean
    Private NewKey As Boolean

    Public DialogResult As DialogResult = DialogResult.Cancel

    ''' <summary>
    ''' The chosen key, with Keys.None until one is pressed or picked; btnOk stores it as is, so
    ''' None can reach KeyBoard.Key.
    ''' </summary>
    Public currentkey As Keys
    ''' <summary>
    ''' Filled only by btnOk; until then it holds the defaults of a new KeyboardAction.
    ''' </summary>
    Public KeyBoard As Main.KeyboardAction = New Main.KeyboardAction

    <DllImport("user32.dll")>
    Private Shared Function GetAsyncKeyState(ByVal vKey As Keys) As Short
    End Function

    Private Sub AddKeyboard_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        btnKeypress.Focus()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel


        If AddKey Then
            Me.Text = "Add Keyboard action"
        Else
            Me.Text = "Edit Keyboard action"
            Exit Sub
        End If

        currentkey = Keys.None
        rbClick.Checked = True

        cbLAlt.Checked = False
        cbLCTRL.Checked = False
        cbLShift.Checked = False
        cbLWin.Checked = False

        cbRAlt.Checked = False
        cbRCTRL.Checked = False
        cbRShift.Checked = False
        cbRWin.Checked = False

        btnKeypress.Text = "Please press a key"


    End Sub

    Private Sub AddKeyboard_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub Keypress_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' While the numeric box has focus, keys are typing into it, so no key is captured.
        If nudClicksDelay.Focused Then Exit Sub
        ' Modifiers are set through the checkboxes, so releasing Shift, Ctrl, Alt or Win alone
        ' never replaces the captured key.
        If (e.KeyCode <> Keys.LShiftKey) And (e.KeyCode <> Keys.RShiftKey) And (e.KeyCode <> Keys.Shift) And (e.KeyCode <> Keys.ShiftKey) And
            (e.KeyCode <> Keys.LWin) And (e.KeyCode <> Keys.RWin) And
            (e.KeyCode <> Keys.Alt) And
            (e.KeyCode <> Keys.LControlKey) And (e.KeyCode <> Keys.RControlKey) And (e.KeyCode <> Keys.Control) And (e.KeyCode <> Keys.ControlKey) And
            (e.KeyCode <> Keys.Menu) And (e.KeyCode <> Keys.RMenu) Then

            btnKeypress.Text = Main.KEYCODES_TEXT(e.KeyCode)
            currentkey = e.KeyCode

        End If
        ' Suppressing the key press stops it from also acting on the focused control.
        e.SuppressKeyPress = True
        NewKey = False
        e.Handled = True
        btnKeypress.Focus()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        KeyBoard.Alt = cbLAlt.Checked
        KeyBoard.ALTGR = cbRAlt.Checked

        KeyBoard.lCTRL = cbLCTRL.Checked
        KeyBoard.rCTRL = cbRCTRL.Checked

        KeyBoard.lShift = cbLShift.Checked
        KeyBoard.rShift = cbRShift.Checked

        KeyBoard.LWin = cbLWin.Checked
        KeyBoard.RWin = cbRWin.Checked

        KeyBoard.Key = currentkey
        ' The box value is scaled by 1000, so 0.25 gives a ClickDuration of 250.
        KeyBoard.ClickDuration = nudClicksDelay.Value * 1000

        If rbKeyDown.Checked Then
            KeyBoard.ClickDownUp = 1 'KeyDown
        ElseIf rbKeyUp.Checked Then
            KeyBoard.ClickDownUp = 2 'KeyUp
        Else
            KeyBoard.ClickDownUp = 0 'Click
        End If

        DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' Resets the same inputs as Shown does in add mode, but runs in edit mode too.
    ''' </summary>
    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click

        btnKeypress.Focus()

        currentkey = Keys.None

        cbLAlt.Checked = False
        cbLCTRL.Checked = False
        cbLShift.Checked = False
        cbLWin.Checked = False

        cbRAlt.Checked = False
        cbRCTRL.Checked = False
        cbRShift.Checked = False
        cbRWin.Checked = False

        rbClick.Checked = True
        btnKeypress.Text = "Please press a key"
        If AddKey Then
            Me.Text = "Add Keyboard action"
        Else
            Me.Text = "Edit Keyboard action"
        End If

    End Sub

    ''' <summary>
    ''' These three handlers keep at most one of click, key down and key up checked, even if the
    ''' buttons are not grouped.
    ''' </summary>
    Private Sub rbClick_CheckedChanged(sender As Object, e As EventArgs) Handles rbClick.CheckedChanged
        If rbClick.Checked Then
            rbKeyDown.Checked = False
            rbKeyUp.Checked = False
        End If
    End Sub

    Private Sub rbKeyDown_CheckedChanged(sender As Object, e As EventArgs) Handles rbKeyDown.CheckedChanged
        If rbKeyDown.Checked Then
            rbClick.Checked = False
            rbKeyUp.Checked = False
        End If
    End Sub

    Private Sub rbKeyUp_CheckedChanged(sender As Object, e As EventArgs) Handles rbKeyUp.CheckedChanged
        If rbKeyUp.Checked Then
            rbClick.Checked = False
            rbKeyDown.Checked = False
        End If
    End Sub

    Private Sub btnKeyCodeList_Click(sender As Object, e As EventArgs) Handles btnKeyCodeList.Click

        ' The list is built once, on first use. Each entry is "(code) name" for codes 1 to 253
        ' that have text, a format the selection handler parses.
        If cbKeyCodes.Items.Count = 0 Then
            For i As Integer = 1 To 253
                If Main.KEYCODES_TEXT(i) = "" Then Continue For
                cbKeyCodes.Items.Add("(" & i & ") " & Main.KEYCODES_TEXT(i))
            Next
        End If

        cbKeyCodes.Visible = True
        cbKeyCodes.Focus()
        cbKeyCodes.DroppedDown = True

    End Sub

    Private Sub cbKeyCodes_DropDownClosed(sender As Object, e As EventArgs) Handles cbKeyCodes.DropDownClosed
        cbKeyCodes.Visible = False
    End Sub

    Private Sub cbKeyCodes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbKeyCodes.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is selected, and there is no item to parse then.
        If cbKeyCodes.SelectedIndex = -1 Then Exit Sub

        ' The number between "(" and ")" is taken: for "(65) …", IndexOf(")") is 3 and
        ' Substring(1, 2) gives "65", so currentkey becomes 65.
        currentkey = CInt(cbKeyCodes.Items(cbKeyCodes.SelectedIndex).ToString.Substring(1, cbKeyCodes.Items(cbKeyCodes.SelectedIndex).ToString.IndexOf(")") - 1))

        btnKeypress.Text = Main.KEYCODES_TEXT(currentkey)
        cbKeyCodes.Visible = False

    End Sub

End Class
