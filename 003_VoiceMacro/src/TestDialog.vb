''' <summary>
''' A preview form that copies the clicked element's label and text into AddDialog's edit fields,
''' selects the text and moves focus there. Title-bar messages do the same through a one-shot timer,
''' moves feed AddDialog's position fields, and closing is refused until IsClosing is set.
''' </summary>
Public Class TestDialog
    ''' <summary>
    ''' Must be set to True before closing, because FormClosing cancels every close while it is
    ''' False.
    ''' </summary>
    Public IsClosing As Boolean = False

    Private Sub btnButton1_Click(sender As Object, e As EventArgs) Handles btnButton1.Click
        AddDialog.txtLabel.Text = "Button1"
        AddDialog.txtText.Text = btnButton1.Text
        AddDialog.txtText.SelectAll()
        AddDialog.Focus()
        AddDialog.txtText.Focus()
    End Sub

    Private Sub btnButton2_Click(sender As Object, e As EventArgs) Handles btnButton2.Click
        AddDialog.txtLabel.Text = "Button2"
        AddDialog.txtText.Text = btnButton2.Text
        AddDialog.txtText.SelectAll()
        AddDialog.Focus()
        AddDialog.txtText.Focus()
    End Sub

    Private Sub btnButton3_Click(sender As Object, e As EventArgs) Handles btnButton3.Click
        AddDialog.txtLabel.Text = "Button3"
        AddDialog.txtText.Text = btnButton3.Text
        AddDialog.txtText.SelectAll()
        AddDialog.Focus()
        AddDialog.txtText.Focus()
    End Sub

    ''' <summary>
    ''' Also handles MouseDown on the form itself, so clicking empty form area edits the text label
    ''' too.
    ''' </summary>
    Private Sub txtText_Click(sender As Object, e As EventArgs) Handles lblText.Click, MyBase.MouseDown
        AddDialog.txtLabel.Text = "Text"
        AddDialog.txtText.Text = lblText.Text
        AddDialog.txtText.SelectAll()
        AddDialog.Focus()
        AddDialog.txtText.Focus()
    End Sub

    Private Sub Dialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not IsClosing Then
            e.Cancel = True
        End If
    End Sub

    <DebuggerStepThrough()>
    Protected Overrides Sub DefWndProc(ByRef m As Message)
        ' For this message the caption is loaded now, but focus is deferred to the timer so it
        ' moves only after the default handling below has run.
        If m.Msg = &HA1 Then
            AddDialog.txtLabel.Text = "Title"
            AddDialog.txtText.Text = Me.Text
            Timer1.Enabled = True
        End If
        MyBase.DefWndProc(m)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabled first so each message produces a single tick.
        Timer1.Enabled = False
        AddDialog.txtText.SelectAll()
        AddDialog.txtText.Focus()
        AddDialog.Focus()
    End Sub

    Private Sub Dialog_Move(sender As Object, e As EventArgs) Handles Me.Move
        ' Coordinates are tracked only while the second start-position option is checked.
        If AddDialog.rbStartPos2.Checked Then
            AddDialog.nudX.Value = Me.Left
            AddDialog.nudY.Value = Me.Top
        End If
    End Sub

    Private Sub Dialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Icon = My.Resources.VoiceMacro
    End Sub
End Class
