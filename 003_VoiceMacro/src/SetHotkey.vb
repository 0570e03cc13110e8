''' <summary>
''' Shortcut (hotkey) of a macro: a key and/or mouse buttons or wheel, with modifiers. The caller
''' fills the controls before ShowDialog and reads ShortCut after OK.
''' </summary>
Public Class SetHotkey

    Public currentkey As Keys
    Public ShortCut As Main.ShortCut

    Private Sub SetHotkey_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        btnKeypress.Focus()
        If currentkey = Keys.None Then btnKeypress.Text = "Please press a key"
    End Sub

    Private Sub Keypress_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Modifier keys never become the key; they are set through the checkboxes.
        Select Case e.KeyCode
            Case Keys.LShiftKey, Keys.RShiftKey, Keys.Shift, Keys.ShiftKey, Keys.LWin, Keys.RWin, Keys.Alt,
                 Keys.LControlKey, Keys.RControlKey, Keys.Control, Keys.ControlKey, Keys.Menu, Keys.LMenu, Keys.RMenu
            Case Else
                btnKeypress.Text = Main.KEYCODES_TEXT(e.KeyCode)
                currentkey = e.KeyCode
        End Select
        e.SuppressKeyPress = True
        e.Handled = True
        btnKeypress.Focus()
    End Sub

    ''' <summary>
    ''' Keys such as Space, Enter or the arrows would otherwise press a button or move the focus
    ''' instead of reaching KeyUp.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        Return False
    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ShortCut = New Main.ShortCut
        With ShortCut
            .Key = currentkey
            .Alt = cbAlt.Checked
            .ALTGR = cbRAlt.Checked
            .lCTRL = cbCTRL.Checked
            .rCTRL = cbRCTRL.Checked
            .lShift = cbShift.Checked
            .rShift = cbRShift.Checked
            .LWin = cbWin.Checked
            .RWin = cbRWin.Checked
            .lButton = cbLeftMouse.Checked
            .rButton = cbRightMouse.Checked
            .mButton = cbMiddleMouse.Checked
            .xButton1 = cbX1.Checked
            .xButton2 = cbX2.Checked
            .ScrollUp = cbMouseWheelUp.Checked
            .ScrollDown = cbMouseWheelDown.Checked
            .ScrollLeft = cbMouseWheelLeft.Checked
            .ScrollRight = cbMouseWheelRight.Checked
            .PassThrough = cbPassThrough.Checked
            .IgnoreModifiers = cbIgnoreModifiers.Checked
            ' 1 single, 2 double, 3 triple click; 0 press, 1 down, 2 up.
            .Clicks = If(rbTrippleClick.Checked, 3, If(rbDoubleClick.Checked, 2, 1))
            .OnKeyAction = If(rbKeyUp.Checked, 2, If(rbKeyDown.Checked, 1, 0))
        End With
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' A cleared dialog gives the blank shortcut with Clicks 1, which the caller takes as "no
    ''' shortcut".
    ''' </summary>
    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click
        currentkey = Keys.None
        btnKeypress.Text = "Please press a key"
        For Each cb As CheckBox In {cbAlt, cbRAlt, cbCTRL, cbRCTRL, cbShift, cbRShift, cbWin, cbRWin, cbLeftMouse, cbRightMouse,
                                    cbMiddleMouse, cbX1, cbX2, cbMouseWheelUp, cbMouseWheelDown, cbMouseWheelLeft, cbMouseWheelRight,
                                    cbPassThrough, cbIgnoreModifiers}
            cb.Checked = False
        Next
        rbSingleClick.Checked = True
        rbKeyPress.Checked = True
        btnKeypress.Focus()
    End Sub

End Class
