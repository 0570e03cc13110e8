' Lets the user pick a pixel from a captured image and writes its RGB values and desktop
' coordinates into the AddWaitForPixel form's fields. F10 and Print Screen are registered as
' hotkeys when the form is shown; WndProc sends them to ProcessHotKeyEvent, which grabs the chosen
' monitor or, in the mouse-only mode, a cursor image. A clipboard image can be pasted instead.
' Moving over the image samples the pixel and arms a timer that draws a magnified view, and a left
' click writes the values back and closes the form. ActiveScreen and ImageCoords are the state
' these handlers share.
Imports System.Reflection
Imports System.Resources
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class PixelFromScreen
    Dim oldmousepos As Point
    ''' <summary>
    ''' Pixel last under the pointer, in image coordinates; MouseMove sets it and MouseDown and the
    ''' zoom tick read it.
    ''' </summary>
    Dim ImageCoords As Point
    ''' <summary>
    ''' Monitor the shown image is taken to come from; its Bounds origin turns image coordinates
    ''' into desktop coordinates. It stays Nothing until a capture, a paste or a monitor choice sets
    ''' it, and the handlers that read it swallow the resulting exception.
    ''' </summary>
    Dim ActiveScreen As Screen = Nothing

    Private Sub pbScreenShot_MouseDown(sender As Object, e As MouseEventArgs) Handles pbScreenShot.MouseDown
        If (e.Button = MouseButtons.Left) Then
            Try
                ' lblColor's background holds the colour MouseMove last sampled, so a click saves
                ' that pixel rather than sampling again.
                AddWaitForPixel.nudRed.Value = CInt(lblColor.BackColor.R)
                AddWaitForPixel.nudGreen.Value = CInt(lblColor.BackColor.G)
                AddWaitForPixel.nudBlue.Value = CInt(lblColor.BackColor.B)
                ' Adding the monitor origin gives desktop coordinates: image x 100 on a monitor
                ' whose Bounds.X is 1920 is saved as 2020.
                AddWaitForPixel.txtX.Text = ActiveScreen.Bounds.X + ImageCoords.X
                AddWaitForPixel.txtY.Text = ActiveScreen.Bounds.Y + ImageCoords.Y
                Me.Close()
            Catch ex As Exception
            End Try
        End If
        oldmousepos = MousePosition
    End Sub

    ''' <summary>
    ''' The image is shown unscaled at the box's origin, so the pointer's place over it is the image
    ''' pixel: MouseDown stores it and its colour, the zoom shows the pixels around it.
    ''' </summary>
    Private Sub pbScreenShot_MouseMove(sender As Object, e As MouseEventArgs) Handles pbScreenShot.MouseMove
        If pbScreenShot.Image Is Nothing Then Exit Sub
        Try
            ' Outside the bitmap GetPixel throws, which is caught, so the labels and ImageCoords
            ' keep their last values.
            Dim c As Color = CType(pbScreenShot.Image, Bitmap).GetPixel(e.X, e.Y)
            ImageCoords = e.Location
            lblColor.BackColor = c
            ' Each channel is shown as three decimal digits and then as hex, e.g. (255,128,0)
            ' gives "R=255  G=128  B=000 (#FF8000)".
            lblColor.Text = String.Format("R={0:000}  G={1:000}  B={2:000} (#{0:X2}{1:X2}{2:X2})", c.R, c.G, c.B)
            lblCoords.Text = "x: " & ImageCoords.X & " / y: " & ImageCoords.Y
            ' The zoom is not drawn here; its tick switches the timer off again, so it is drawn
            ' once after the pointer moves.
            TimerShowZoom.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TakeShot()
        Dim screenshot As Bitmap = New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
        Dim g As Graphics = Graphics.FromImage(screenshot)
        g.CopyFromScreen(0, 0, 0, 0, screenshot.Size)
        g.Dispose()

        pbScreenShot.Size = screenshot.Size
        pbScreenShot.Image = screenshot

        Beep()
    End Sub

    Private Sub PixelFromScreen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The ids 1 and 2 match those registered in Shown, so the keys are released before the
        ' window handle goes away.
        NativeMethods.UnregisterHotKey(Handle, 1)
        NativeMethods.UnregisterHotKey(Handle, 2)
    End Sub

    Private Sub PixelFromScreen_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Without an image there is nothing to scroll to or sample.
        If pbScreenShot.Image Is Nothing Then Exit Sub
        Try
            If e.Control Then
                If (IsNumeric(AddWaitForPixel.txtX.Text) And IsNumeric(AddWaitForPixel.txtY.Text)) Then
                    'move to X/Y position
                    Dim rect = pbScreenShot.Bounds
                    ' rect becomes the part of the picture box that is visible inside the panel.
                    rect.Intersect(Panel.ClientRectangle)
                    ' Subtracting the monitor origin and half the visible size centres the stored
                    ' point: stored x 1000 on a monitor at x 0 with 600 visible pixels scrolls to
                    ' 700.
                    Panel.AutoScrollPosition = New System.Drawing.Point(CInt(CDbl(AddWaitForPixel.txtX.Text) - ActiveScreen.Bounds.X - rect.Width / 2), CInt(CDbl(AddWaitForPixel.txtY.Text) - ActiveScreen.Bounds.Y - rect.Height / 2))
                    ' Read after scrolling, this is where the image's top-left now sits on the
                    ' desktop, so adding the stored offset puts the cursor over the stored pixel.
                    Dim panelBounds = pbScreenShot.PointToScreen(Point.Empty)
                    Dim x = CInt(panelBounds.X + (CDbl(AddWaitForPixel.txtX.Text) - ActiveScreen.Bounds.X))
                    Dim y = CInt(panelBounds.Y + (CDbl(AddWaitForPixel.txtY.Text) - ActiveScreen.Bounds.Y))
                    Cursor.Position = New Point(x, y)
                    TimerShowZoom.Enabled = True

                End If
            End If

            Select Case e.KeyCode
                Case Keys.W
                    ' Because the image is shown unscaled, one screen pixel of cursor movement is
                    ' one image pixel.
                    Cursor.Position = New Point(Cursor.Position.X, Cursor.Position.Y - 1)
                Case Keys.S
                    Cursor.Position = New Point(Cursor.Position.X, Cursor.Position.Y + 1)
                Case Keys.A
                    Cursor.Position = New Point(Cursor.Position.X - 1, Cursor.Position.Y)
                Case Keys.D
                    Cursor.Position = New Point(Cursor.Position.X + 1, Cursor.Position.Y)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PixelFromScreen_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub PixelFromScreen_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' A modifier value of 0 means the keys act alone, without Ctrl, Alt or Shift.
        NativeMethods.RegisterHotKey(Handle, 1, 0, Keys.F10) 'Hotkey: F10
        NativeMethods.RegisterHotKey(Handle, 2, 0, Keys.PrintScreen) 'Hotkey: Print

        pbZoom.Left = lblColor.Width + lblColor.Width + 4

        ' The empty-text check stops the monitor list being filled twice; the first monitor
        ' becomes the default choice.
        If (Screen.AllScreens.Count > 1) And cbMonitors.Text = "" Then
            For Each scr In Screen.AllScreens
                cbMonitors.Items.Add(FormatM(scr.DeviceName))
                If cbMonitors.Text = "" Then cbMonitors.Text = FormatM(scr.DeviceName)
            Next
            cbMonitors.Visible = True
        End If

        ' The cursor-only mode has no use for the monitor choice, the keep-image box or pasting,
        ' so those controls are hidden.
        If AddWaitForPixel.cbOnlyMouse.Checked Then
            lblHelp.Text = "Press F10 or ""Print Screen"" key to capture Mouse Pointer" &
                   vbCrLf &
                   vbCrLf &
                   vbCrLf &
                   "- Click left mouse button to SAVE new coordinates" &
                   vbCrLf &
                   "- Press CTRL key to jump to stored coordinates" &
                   vbCrLf &
                   "- Use W,A,S,D keys to control the cursor by 1 pixel" &
                   vbCrLf &
                   "- Hold right mouse button to scroll the image"
            cbMonitors.Visible = False
            cbKeepImage.Visible = False
            btnClipboard.Visible = False
        Else
            lblHelp.Text = "Press F10 or ""Print Screen"" key to take a screenshot" &
                   vbCrLf &
                   vbCrLf &
                   "Click on ""Paste"" button to insert screenshot from clipboard" &
                   vbCrLf &
                   vbCrLf &
                   "(Use ""ALT + Print Screen"" to capture only active window and insert from clipboard)" &
                   vbCrLf &
                   vbCrLf &
                   vbCrLf &
                   "- Click left mouse button to SAVE new coordinates" &
                   vbCrLf &
                   "- Press CTRL key to jump to stored coordinates" &
                   vbCrLf &
                   "- Use W,A,S,D keys to control the cursor by 1 pixel" &
                   vbCrLf &
                   "- Hold right mouse button to scroll the image"
            cbMonitors.Visible = True
            cbKeepImage.Visible = True
            btnClipboard.Visible = True
            ' Once converted, the column is no longer AutoSize, so it is fixed at the colour
            ' label's width plus 26 a single time.
            If (TableLayoutPanel2.ColumnStyles(1).SizeType = SizeType.AutoSize) Then
                Dim colorWidth = lblColor.Width
                TableLayoutPanel2.ColumnStyles(1).SizeType = SizeType.Absolute
                TableLayoutPanel2.ColumnStyles(1).Width = CSng(colorWidth + 26)
            End If
        End If
    End Sub

    Sub MonitorsClick(sender As Object, e As EventArgs) Handles cbMonitors.SelectedIndexChanged
        ' sender is late-bound here. If no monitor matches the text, ActiveScreen keeps its
        ' previous value.
        cbMonitors.Text = sender.Text
        For Each scr In Screen.AllScreens
            If FormatM(scr.DeviceName) = cbMonitors.Text Then
                ActiveScreen = scr
            End If
        Next
        ' Moving focus off the combo box keeps typed keys from being taken by it.
        Panel.Focus()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' A hotkey has been pressed:
        If m.Msg = Hotkey.WM_HOTKEY Then
            ' For WM_HOTKEY, WParam carries the id given to RegisterHotKey.
            ProcessHotKeyEvent(m.WParam)
        End If
        ' Every message, hotkey or not, still goes to the base handler.
        MyBase.WndProc(m)
    End Sub

    Private Sub ProcessHotKeyEvent(ByVal hotkeyID As IntPtr)
        ' Both registered keys do the same thing.
        If hotkeyID = 1 Or hotkeyID = 2 Then
            If Not AddWaitForPixel.cbOnlyMouse.Checked Then
                If (Screen.AllScreens.Count > 1) Then
                    'MultiScreen, select Monitor from list
                    For Each scr In Screen.AllScreens
                        If FormatM(scr.DeviceName) = cbMonitors.Text Then
                            ActiveScreen = scr
                        End If
                    Next
                Else
                    'Only one screen
                    ActiveScreen = Screen.PrimaryScreen
                End If

                ' The bitmap matches the monitor, and CopyFromScreen reads from the monitor's
                ' corner in desktop coordinates: a 1280-wide monitor at x 1920 fills image x 0 to
                ' 1279, and MouseDown adds the 1920 back.
                Dim screenshot As Bitmap = New Bitmap(ActiveScreen.Bounds.Width, ActiveScreen.Bounds.Height, PixelFormat.Format32bppRgb)
                Dim g As Graphics = Graphics.FromImage(screenshot)
                g.CopyFromScreen(ActiveScreen.Bounds.X, ActiveScreen.Bounds.Y, 0, 0, screenshot.Size)
                g.Dispose()

                ' The old image is disposed only after the box holds the new one, so the box never
                ' shows a disposed bitmap.
                Dim oldImage = pbScreenShot.Image
                pbScreenShot.Size = screenshot.Size
                pbScreenShot.Image = screenshot
                If oldImage IsNot Nothing Then oldImage.Dispose()

                Beep()
                lblHelp.Visible = False
            Else 'OnlyMouse
                Dim X As Integer = 0
                Dim Y As Integer = 0
                Dim img = CaptureCursor(X, Y)
                If (img IsNot Nothing) Then
                    Dim imgRect = New Rectangle(0, 0, img.Width, img.Height)
                    ' The cursor is drawn at its own size onto a magenta background, so its
                    ' transparent areas read as magenta when sampled.
                    Dim imgResized = New Bitmap(img.Width, img.Height)

                    Dim grph = Graphics.FromImage(imgResized)
                    grph.Clear(Color.Magenta)
                    grph.DrawImage(img, imgRect)
                    grph.Flush()
                    grph.Dispose()
                    img.Dispose()

                    Dim oldImage = pbScreenShot.Image
                    pbScreenShot.Image = imgResized
                    If oldImage IsNot Nothing Then oldImage.Dispose()
                    ' The primary screen's bounds start at 0,0, so coordinates saved from the
                    ' cursor image are the image pixel positions themselves.
                    ActiveScreen = Screen.PrimaryScreen
                    lblHelp.Visible = False
                    Beep()
                End If
            End If
        End If
    End Sub

    Private Sub tsmUseClipboard_Click(sender As Object, e As EventArgs) Handles btnClipboard.Click
        Dim iData As IDataObject = Clipboard.GetDataObject()
        If iData.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
            Dim screenshot As Bitmap = iData.GetData(GetType(Bitmap))
            ' A pasted image is treated as lying on the monitor chosen in the list, so saved
            ' coordinates are offset by that monitor's origin.
            If (Screen.AllScreens.Count > 1) Then
                'MultiScreen, select Monitor from list
                For Each scr In Screen.AllScreens
                    If FormatM(scr.DeviceName) = cbMonitors.Text Then
                        ActiveScreen = scr
                    End If
                Next
            Else
                'Only one screen
                ActiveScreen = Screen.PrimaryScreen
            End If
            pbScreenShot.Size = screenshot.Size
            pbScreenShot.Image = screenshot
            lblHelp.Visible = False
        Else
            MsgBox("No image found in clipboard!", MsgBoxStyle.OkOnly, "Copy image from clipboard error")
        End If
    End Sub

    Private Sub TimerShowZoom_Tick(sender As Object, e As EventArgs) Handles TimerShowZoom.Tick
        TimerShowZoom.Enabled = False
        If pbScreenShot.Image Is Nothing Then Exit Sub
        ' The zoom draws from a copy of the shown image, which is disposed once drawing ends.
        Dim screenshot = New Bitmap(pbScreenShot.Image)
        Dim zoomImage As New Bitmap(40, 40)
        Dim g As Graphics = Graphics.FromImage(zoomImage)
        ' Nearest-neighbour and no smoothing keep each source pixel a sharp block instead of
        ' blending its neighbours.
        g.InterpolationMode = InterpolationMode.NearestNeighbor
        g.SmoothingMode = SmoothingMode.None
        g.CompositingQuality = CompositingQuality.AssumeLinear
        ' A 10×10 square is drawn into 40×40, a factor of 4; for ImageCoords (100,50) the source
        ' is (95,45), so the pointer's pixel is the sixth column and row of the square.
        Dim src_rect As Rectangle = New Rectangle(ImageCoords.X - 5, ImageCoords.Y - 5, 10, 10)
        Dim des_rect As Rectangle = New Rectangle(0, 0, 40, 40)
        g.DrawImage(screenshot, des_rect, src_rect, GraphicsUnit.Pixel)
        g.Dispose()
        screenshot.Dispose()

        ' The old zoom image is disposed only after pbZoom has the new one.
        Dim oldZoom = pbZoom.Image
        pbZoom.Image = zoomImage
        If oldZoom IsNot Nothing Then oldZoom.Dispose()
    End Sub

End Class
