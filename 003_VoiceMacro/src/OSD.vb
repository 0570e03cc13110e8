''' <summary>
''' Shows a window of outlined text lines built from a Main.ShowOSDAction, placed on a chosen
''' display, and runs it through fade-in, hold, fade-out and hide. ShowOSD keeps the existing labels
''' when CheckEqual finds the layout unchanged, or otherwise rebuilds and repositions them. It then
''' stores a deep copy in LastOSDAction for the next comparison. Timers chain the phases: TimerFade
''' raises Opacity, then starts TimerDelay, whose tick restarts TimerFade for fading out and arms
''' TimerDispose. TimerToFront keeps re-showing the form on top while it is displayed, and every
''' ShowOSD call resets the fadeout flag and the timers.
''' </summary>
Public Class OSD
    ''' <summary>
    ''' Deep copy of the last shown action; CheckEqual, the repositioning checks and TimerFade_Tick
    ''' all read it, so changes the caller later makes to its own object do not leak in.
    ''' </summary>
    Private LastOSDAction As Main.ShowOSDAction
    ''' <summary>
    ''' True until ShowInactiveTopmost runs and again after HideInactiveTopmost; ShowOSD only sets
    ''' the window style and shows the form while this is True.
    ''' </summary>
    Private Hidden As Boolean = True
    Private InitialStyle As Integer
    Private PercentVisible As Decimal
    ''' <summary>
    ''' False while fading in, True once the target opacity is reached, so the same TimerFade
    ''' handler fades in or out.
    ''' </summary>
    Private fadeout As Boolean = False

    ''' <summary>
    ''' Hold phase is over: stop re-showing the form on top, start fading out, and restart
    ''' TimerDispose by switching it off and on so its countdown begins from zero.
    ''' </summary>
    Private Sub TimerDelay_Tick(sender As Object, e As EventArgs) Handles TimerDelay.Tick
        TimerDelay.Enabled = False
        TimerToFront.Enabled = False
        TimerDispose.Enabled = False
        TimerDispose.Enabled = True
        TimerFade.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True when the new action can reuse the current labels: size, transparency, display
    ''' time, display name and each element's colour, font, alignment and Y position all match. Text
    ''' and StartPosition are left out because ShowOSD updates them in place.
    ''' </summary>
    Function CheckEqual(ShowOSDAction As Main.ShowOSDAction) As Boolean
        If Not ShowOSDAction.Height = LastOSDAction.Height Then Return False
        If Not ShowOSDAction.Width = LastOSDAction.Width Then Return False
        If Not ShowOSDAction.Transparency = LastOSDAction.Transparency Then Return False
        If Not ShowOSDAction.Width = LastOSDAction.Width Then Return False
        If Not ShowOSDAction.DisplayTime = LastOSDAction.DisplayTime Then Return False
        If Not ShowOSDAction.OSDTextElements.Length = LastOSDAction.OSDTextElements.Length Then Return False
        If Not ShowOSDAction.DisplayName = LastOSDAction.DisplayName Then Return False

        ' Safe to index both arrays here because their lengths were compared above.
        For i As Integer = 0 To ShowOSDAction.OSDTextElements.Length - 1
            If Not ShowOSDAction.OSDTextElements(i).Align = LastOSDAction.OSDTextElements(i).Align Then Return False
            If Not ShowOSDAction.OSDTextElements(i).ColorB = LastOSDAction.OSDTextElements(i).ColorB Then Return False
            If Not ShowOSDAction.OSDTextElements(i).ColorG = LastOSDAction.OSDTextElements(i).ColorG Then Return False
            If Not ShowOSDAction.OSDTextElements(i).ColorR = LastOSDAction.OSDTextElements(i).ColorR Then Return False
            If Not ShowOSDAction.OSDTextElements(i).Font.Equals(LastOSDAction.OSDTextElements(i).Font) Then Return False
            If Not ShowOSDAction.OSDTextElements(i).PositionY = LastOSDAction.OSDTextElements(i).PositionY Then Return False
        Next

        Return True
    End Function
    Public Sub ShowOSD(ShowOSDAction As Main.ShowOSDAction)
        ' Cancel any fade or dispose in progress, so a new call during fade-out or before disposal
        ' keeps the form alive.
        fadeout = False
        TimerFade.Enabled = False
        TimerDelay.Enabled = False
        TimerDispose.Enabled = False

        Dim DisplayScreen As Screen = Nothing

        ' The last screen whose formatted device name matches wins; with no match the primary
        ' screen is used.
        For Each Screen As Screen In Screen.AllScreens
            If (Modules.FormatM(Screen.DeviceName) = ShowOSDAction.DisplayName) Then
                DisplayScreen = Screen
            End If
        Next

        If DisplayScreen Is Nothing Then
            DisplayScreen = Screen.PrimaryScreen
        End If

        If CheckEqual(ShowOSDAction) Then
            ' Labels were added in element order, so Controls(i) belongs to element i.
            For i As Integer = 0 To ShowOSDAction.OSDTextElements.Length - 1
                Controls(i).Text = ShowOSDAction.OSDTextElements(i).Text
            Next
            ' Size and display are unchanged, so the form only moves when the anchor changes. For
            ' example, with bounds Left 1920 and Width 1920 and a form 400 wide, Oben_Mitte gives
            ' Left = 1920 + 960 - 200 = 2680.
            If Not ShowOSDAction.StartPosition = LastOSDAction.StartPosition Then
                Select Case ShowOSDAction.StartPosition
                    Case Main.ScreenPosition.Oben_Links
                        Left = DisplayScreen.Bounds.Left
                        Top = DisplayScreen.Bounds.Top
                    Case Main.ScreenPosition.Oben_Mitte
                        Top = DisplayScreen.Bounds.Top
                        Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width / 2 - Width / 2
                    Case Main.ScreenPosition.Oben_Rechts
                        Top = DisplayScreen.Bounds.Top
                        Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width - Width
                    Case Main.ScreenPosition.Mitte
                        Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width / 2 - Width / 2
                        Top = DisplayScreen.Bounds.Top + DisplayScreen.Bounds.Height / 2 - Height / 2
                    Case Main.ScreenPosition.Unten_Links
                        Left = DisplayScreen.Bounds.Left
                        Top = DisplayScreen.Bounds.Top + DisplayScreen.Bounds.Height - Height
                    Case Main.ScreenPosition.Unten_Mitte
                        Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width / 2 - Width / 2
                        Top = DisplayScreen.Bounds.Top + DisplayScreen.Bounds.Height - Height
                    Case Main.ScreenPosition.Unten_Rechts
                        Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width - Me.Width
                        Top = DisplayScreen.Bounds.Top + DisplayScreen.Bounds.Height - Height
                    Case Main.ScreenPosition.Manuell
                        Left = ShowOSDAction.ManualPosition.X
                        Top = ShowOSDAction.ManualPosition.Y
                End Select
            End If
            ' A manual position can change while StartPosition stays Manuell, which the check
            ' above would miss.
            If ShowOSDAction.StartPosition = Main.ScreenPosition.Manuell Then
                If Not ShowOSDAction.ManualPosition.Equals(LastOSDAction.ManualPosition) Then
                    Left = ShowOSDAction.ManualPosition.X
                    Top = ShowOSDAction.ManualPosition.Y
                End If
            End If
            If Hidden Then
                ShowInactiveTopmost(Me)
            End If
        Else
            Modules.SuspendControl(Me)

            ' Runs backwards because disposing a control takes it out of Controls and would shift
            ' the later indices.
            For c As Integer = Controls.Count - 1 To 0 Step -1
                Dim ctl As Control = Controls(c)
                Dim fnt As Font = ctl.Font
                ctl.Dispose()
                ' Each label's font is created below, so it is disposed with the label unless it
                ' is the form's own Font object.
                If fnt IsNot Font Then fnt.Dispose()
            Next
            Controls.Clear()
            Width = ShowOSDAction.Width
            Height = ShowOSDAction.Height
            For i As Integer = 0 To ShowOSDAction.OSDTextElements.Length - 1
                Dim lbl As New OutlineLabel
                lbl.AutoSize = False
                lbl.Text = ShowOSDAction.OSDTextElements(i).Text
                lbl.Name = "LblOSD"
                ' One-based number of this label among the labels added so far.
                lbl.Tag = "Text " & Controls.Count + 1
                lbl.Left = 0
                lbl.BackColor = Color.FromArgb(255, BackColor.R, BackColor.G, BackColor.B)
                lbl.ForeColor = Color.FromArgb(255, ShowOSDAction.OSDTextElements(i).ColorR, ShowOSDAction.OSDTextElements(i).ColorG, ShowOSDAction.OSDTextElements(i).ColorB)
                lbl.Width = ClientRectangle.Size.Width
                lbl.TextAlign = ShowOSDAction.OSDTextElements(i).Align
                lbl.Font = New Font(ShowOSDAction.OSDTextElements(i).Font.Name, ShowOSDAction.OSDTextElements(i).Font.Size, ShowOSDAction.OSDTextElements(i).Font.Style, GraphicsUnit.Point, ShowOSDAction.OSDTextElements(i).Font.GDICharset)
                ' Label height follows the font's line height plus 3 pixels, so larger fonts get
                ' taller labels.
                lbl.Height = lbl.Font.GetHeight() + 3
                lbl.Top = ShowOSDAction.OSDTextElements(i).PositionY
                lbl.Anchor = AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Top
                Controls.Add(lbl)
            Next
            Select Case ShowOSDAction.StartPosition
                Case Main.ScreenPosition.Oben_Links
                    Left = DisplayScreen.Bounds.Left
                    Top = DisplayScreen.Bounds.Top
                Case Main.ScreenPosition.Oben_Mitte
                    Top = DisplayScreen.Bounds.Top
                    Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width / 2 - Width / 2
                Case Main.ScreenPosition.Oben_Rechts
                    Top = DisplayScreen.Bounds.Top
                    Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width - Width
                Case Main.ScreenPosition.Mitte
                    Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width / 2 - Width / 2
                    Top = DisplayScreen.Bounds.Top + DisplayScreen.Bounds.Height / 2 - Height / 2
                Case Main.ScreenPosition.Unten_Links
                    Left = DisplayScreen.Bounds.Left
                    Top = DisplayScreen.Bounds.Top + DisplayScreen.Bounds.Height - Height
                Case Main.ScreenPosition.Unten_Mitte
                    Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width / 2 - Width / 2
                    Top = DisplayScreen.Bounds.Top + DisplayScreen.Bounds.Height - Height
                Case Main.ScreenPosition.Unten_Rechts
                    Left = DisplayScreen.Bounds.Left + DisplayScreen.Bounds.Width - Me.Width
                    Top = DisplayScreen.Bounds.Top + DisplayScreen.Bounds.Height - Height
                Case Main.ScreenPosition.Manuell
                    Left = ShowOSDAction.ManualPosition.X
                    Top = ShowOSDAction.ManualPosition.Y
            End Select
            ' A rebuilt OSD starts invisible and TimerFade raises it step by step; the reuse path
            ' keeps its current opacity.
            Me.Opacity = 0
            If Hidden Then
                NativeMethods.SetWindowLong(Handle, WindowLongFlags.GWL_EXSTYLE, 524320)
                ShowInactiveTopmost(Me)
            End If
            Modules.ResumeControl(Me)
        End If
        ' Display time is in seconds; zero or less leaves TimerDelay unchanged and never started,
        ' so the OSD stays until the next call.
        LastOSDAction = ShowOSDAction.Deepclone
        If Not ShowOSDAction.DisplayTime <= 0 Then
            ' Values below 0.3 count as seconds per character over all elements: 0.1 with 20
            ' characters gives 2000 ms, while 0.1 with 3 characters gives 300 ms, raised to the
            ' 500 ms minimum.
            If ShowOSDAction.DisplayTime < 0.3 Then
                Dim OSDLength As Integer = 0
                For Each Elem As Main.OSDTextElement In ShowOSDAction.OSDTextElements
                    OSDLength += Elem.Text.Length
                Next
                Dim Displaytime As Long = ShowOSDAction.DisplayTime * OSDLength * 1000
                If Displaytime < 500 Then Displaytime = 500
                TimerDelay.Interval = Displaytime
            Else
                ' Otherwise a plain number of seconds, e.g. 2 gives 2000 ms.
                TimerDelay.Interval = ShowOSDAction.DisplayTime * 1000
            End If
        End If
        TimerToFront.Enabled = True
        TimerFade.Enabled = True
    End Sub

    Private Sub ShowInactiveTopmost(ByVal frm As Form)
        NativeMethods.ShowWindow(frm.Handle, 4)
        ' On Windows the native show has already made the form Visible (WM_SHOWWINDOW). Mono's WinForms
        ' does not take it as the form's own show, so it is shown here to create and paint the labels.
        If Not frm.Visible Then frm.Visible = True
        ' Passes -1 as the insert-after window with no size, move or activation, so the form is
        ' shown above others without taking focus.
        NativeMethods.SetWindowPos(frm.Handle.ToInt32, -1, 0, 0, 0, 0, SPF.SWP_NOSIZE Or SPF.SWP_NOMOVE Or SPF.SWP_NOACTIVATE Or SPF.SWP_SHOWWINDOW)
        Hidden = False
    End Sub
    Private Sub HideInactiveTopmost(ByVal frm As Form)
        TimerToFront.Enabled = False
        NativeMethods.SetWindowPos(frm.Handle.ToInt32, -1, 0, 0, 0, 0, SPF.SWP_NOSIZE Or SPF.SWP_NOMOVE Or SPF.SWP_NOACTIVATE Or SPF.SWP_HIDEWINDOW)
        Hidden = True
    End Sub

    Private Sub TimerDispose_Tick(sender As Object, e As EventArgs) Handles TimerDispose.Tick
        Dispose()
    End Sub

    Private Sub TimerToFront_Tick(sender As Object, e As EventArgs) Handles TimerToFront.Tick
        ShowInactiveTopmost(Me)
    End Sub

    Private Sub TimerFade_Tick(sender As Object, e As EventArgs) Handles TimerFade.Tick
        If Not fadeout Then
            ' The target opacity is 1 minus Transparency/100. With Transparency 25 the target is
            ' 0.75: ticks raise Opacity by 0.1 up to 0.7, then 0.8 is not below 0.75, so Opacity
            ' is set to 0.75 exactly.
            If Me.Opacity + 0.1 < 1 - (LastOSDAction.Transparency / 100) Then
                Me.Opacity += 0.1
            Else
                Me.Opacity = 1 - (LastOSDAction.Transparency / 100)
                TimerFade.Enabled = False
                fadeout = True
                ' Only a positive display time starts the hold timer; otherwise the OSD stays at
                ' full target opacity.
                If Not LastOSDAction.DisplayTime <= 0 Then
                    TimerDelay.Enabled = True
                End If
            End If
        Else
            ' Fades out by 0.1 per tick; once Opacity is 0.1 or less the form is hidden, not
            ' disposed, and the flag is reset for the next fade-in.
            If Me.Opacity > 0.1 Then
                Me.Opacity -= 0.1
            Else
                TimerFade.Enabled = False
                HideInactiveTopmost(Me)
                fadeout = False
            End If
        End If
    End Sub

End Class
