''' <summary>
''' Previews an on-screen display and keeps the AddOSD editor in step with it. Closing is cancelled
''' unless IsClosing is True, so code that really closes the form must set it first. When preview is
''' off, pressing on LblOSD turns every control's background green. The pressed label's own
''' background becomes light gray for dark text (each channel under 128) and black otherwise. The
''' press also stores the cursor position and copies the label's text, tag, font and color into
''' AddOSD, setting CurrentLabel last. Dragging with the left button then moves the label vertically
''' by the cursor's change. Moving or resizing the form writes its position (only under manual
''' placement with numeric X and Y) or its client size back to AddOSD.
''' </summary>
Public Class TestOSD

    Dim mousepos As Point
    Public IsClosing As Boolean = False
    Dim mypos As Point

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OSD_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If IsClosing = False Then
            e.Cancel = True 'don't let Windows form recieve Alt+F4, or other close commands
        End If

    End Sub

    Public Sub OSD_MouseDown(sender As Object, e As MouseEventArgs) Handles LblOSD.MouseDown
        mousepos = MousePosition

        If AddOSD.cbPreview.Checked = False Then
            For i As Integer = 0 To (Me.Controls.Count - 1)
                Me.Controls.Item(i).BackColor = Color.Green
            Next

            If sender.ForeColor.R < 128 And sender.ForeColor.G < 128 And sender.ForeColor.B < 128 Then
                sender.BackColor = Color.LightGray
            Else
                sender.BackColor = Color.Black
            End If
        End If

        AddOSD.CurrentLabel = Nothing

        AddOSD.txtText.Text = sender.Text
        AddOSD.cbSelectedText.Text = sender.Tag & " (" & sender.Text & ")"
        AddOSD.CurrentLabel = sender
        AddOSD.FontDialog1.Font = sender.Font
        AddOSD.ColorDialog1.Color = sender.ForeColor

    End Sub

    Private Sub OSD_Move(sender As Object, e As EventArgs) Handles Me.Move
        If AddOSD.rbManual.Checked = True And IsNumeric(AddOSD.txtX.Text) = True And IsNumeric(AddOSD.txtY.Text) = True Then
            AddOSD.txtX.Text = Me.Left
            AddOSD.txtY.Text = Me.Top
        End If
    End Sub

    Public Sub OSD_MouseMove(sender As Object, e As MouseEventArgs) Handles LblOSD.MouseMove

        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            sender.Top = sender.Top + MousePosition.Y - mousepos.Y
            mousepos = MousePosition
        End If

    End Sub

    Private Sub OSD_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        AddOSD.nudOSDHeight.Value = Me.ClientRectangle.Height
        AddOSD.nudOSDWidth.Value = Me.ClientRectangle.Width

    End Sub

End Class
