''' <summary>
''' A modal dialog whose three buttons, Escape, a plain close and an optional timeout each end it
''' with a distinct DialogResult: OK, Cancel, Abort, Retry or No. The clicked flag is shared by
''' these paths so that FormClosing can tell an unchosen close from a chosen outcome. When timeout
''' is positive, Shown starts a timer that re-tunes its own interval, counts down in the title, and
''' closes the dialog with No.
''' </summary>
Public Class Dialog

    Dim clicked As Boolean = False
    ''' <summary>
    ''' In milliseconds; the code multiplies it by 10000 to compare it with DateTime ticks of 100
    ''' ns.
    ''' </summary>
    Public timeout As Long
    Private timercount As Long
    Private title As String
    Private TimeOutStart As Long
    Private lasttick As Long

    Private Sub btnButton1_Click(sender As Object, e As EventArgs) Handles btnButton1.Click
        clicked = True
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnButton2_Click(sender As Object, e As EventArgs) Handles btnButton2.Click
        clicked = True
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnButton3_Click(sender As Object, e As EventArgs) Handles btnButton3.Click
        clicked = True
        DialogResult = DialogResult.Abort
    End Sub

    Private Sub Dialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close with no outcome chosen becomes Retry, the same result Escape gives.
        If clicked = False Then DialogResult = DialogResult.Retry
    End Sub

    Private Sub Dialog_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            clicked = True
            DialogResult = DialogResult.Retry
            Me.Close()
        End If
    End Sub

    ' For Dialog and TestDialog: Mono's auto-size leaves out MinimumSize and the right-anchored button
    ' row, so the bottom panel and the text are held at their sizes; and it lays the children out
    ' before the window has its new size, so they are laid out again once it has.
    Friend Shared Sub HoldLayout(ByVal dlg As Form)
        Dim row As Control = dlg.Controls("Panel1").Controls("TableLayoutPanel1")
        ' The panel's minimum height reaches the bottom of the button row plus that row's margin.
        dlg.Controls("Panel1").MinimumSize = New Size(0, row.Bottom + row.Margin.Bottom)
        AddHandler dlg.MinimumSizeChanged, AddressOf Layout_MinimumSizeChanged
        AddHandler dlg.SizeChanged, AddressOf Layout_SizeChanged
    End Sub

    Private Shared Sub Layout_MinimumSizeChanged(sender As Object, e As EventArgs)
        Dim dlg As Form = CType(sender, Form)
        ' The label's minimum width is the form's minimum width less the border width, taken as
        ' Width minus ClientSize.Width.
        dlg.Controls("lblText").MinimumSize = New Size(dlg.MinimumSize.Width - (dlg.Width - dlg.ClientSize.Width), 0)
    End Sub

    Private Shared Sub Layout_SizeChanged(sender As Object, e As EventArgs)
        Dim dlg As Form = CType(sender, Form)
        dlg.LayoutEngine.Layout(dlg, New LayoutEventArgs(dlg, "Bounds"))
    End Sub

    Private Sub Dialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Icon = My.Resources.VoiceMacro
        MinimumSize = New System.Drawing.Size(Me.TableLayoutPanel1.Width + 25, 0)
        ' Switching TopMost on and then off brings the window to the front without keeping it
        ' above other windows.
        TopMost = True
        TopMost = False

        If timeout > 0 Then
            TimeOutStart = Now.Ticks
            lasttick = TimeOutStart

            TimerTimeOut.Interval = 100
            TimerTimeOut.Enabled = True
            title = Text
            If timeout > 1000 Then
                ' For example, a timeout of 5000 shows " (5)" after the title.
                Text = title & " (" & (timeout / 1000) & ")"
            End If
        End If

    End Sub

    Private Sub TimerTimeOut_Tick(sender As Object, e As EventArgs) Handles TimerTimeOut.Tick

        timercount += 1
        ' Elapsed milliseconds since the last tick are subtracted from 200, so a 150 ms gap gives
        ' 50, clamped to 5..100.
        Dim diff As Integer = 200 - (Now.Ticks - lasttick) / 10000
        If diff < 5 Then diff = 5
        If diff > 100 Then diff = 100
        TimerTimeOut.Interval = diff
        lasttick = Now.Ticks

        ' Updating only on every tenth tick refreshes the countdown roughly once a second.
        If timercount = 10 And timeout > 1000 Then
            Text = title & " (" & Math.Round(((TimeOutStart + timeout * 10000) - Now.Ticks) / 1000 / 10000, 0) & ")"
            timercount = 0
        End If

        ' Setting DialogResult on a modal form closes it, so the timeout ends the dialog here.
        If TimeOutStart + timeout * 10000 < Now.Ticks Then
            TimerTimeOut.Enabled = False
            clicked = True
            DialogResult = DialogResult.No
        End If
    End Sub
End Class
