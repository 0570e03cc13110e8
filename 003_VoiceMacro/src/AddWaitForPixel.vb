''' <summary>
''' Wait for a pixel colour to appear or disappear. When editing, the caller loads the controls
''' before ShowDialog; PixelFromScreen writes a picked colour and position into them.
''' </summary>
Public Class AddWaitForPixel
    Public AddNew As Boolean

    Private Sub AddWaitForPixel_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Only a new action gets defaults here: tolerance 10, radius 1 (the pixel alone), timeout
        ' 10 and polling 100.
        If AddNew Then
            Me.Text = "Add Wait for pixel action"
            txtX.Text = "0"
            txtY.Text = "0"
            cbRelative.Checked = False
            cbOnlyMouse.Checked = False
            cbWindowCorner.SelectedIndex = 0
            nudRed.Value = 0
            nudGreen.Value = 0
            nudBlue.Value = 0
            tbTolerance.Value = 10
            tbRadius.Value = 1
            cbRestrictX.Checked = False
            cbRestrictY.Checked = False
            NudRestrictRadius.Value = 1
            rbAppear.Checked = True
            nudTimeout.Value = 10
            nudPoll.Value = 100
            cbExitLoop.Checked = False
        Else
            Me.Text = "Edit Wait for pixel action"
        End If
        ' Called by hand so the preview and labels match values set before the form was shown,
        ' even ones that raised no change event.
        ShowValues()
        ' Mono's text box shows its own Cut/Copy/Paste menu, not the placeholder menu, while it
        ' has one.
        txtX.ContextMenu = Nothing
        txtY.ContextMenu = Nothing
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Positions may hold variables, so only empty ones are refused.
        If txtX.Text.Trim = "" Or txtY.Text.Trim = "" Then Exit Sub

        Dim index As Integer
        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            index = AddMacro.CurrentCommand.MacroActions.Length - 1
        Else
            index = AddMacro.dgSubComds.SelectedRows(0).Index
        End If
        ' A fresh WaitForPixelAction replaces the old one, so every field comes from the controls
        ' and nothing from the previous action survives.
        With AddMacro.CurrentCommand.MacroActions(index)
            .WaitForPixel = New Main.WaitForPixelAction
            .WaitForPixel.Position.X = txtX.Text.Trim
            .WaitForPixel.Position.Y = txtY.Text.Trim
            .WaitForPixel.RelativeToWindowPos = cbRelative.Checked
            .WaitForPixel.CaptureMouseOnly = cbOnlyMouse.Checked
            .WaitForPixel.RelativePosCorner = CShort(cbWindowCorner.SelectedIndex)
            .WaitForPixel.ColorRed = nudRed.Value
            .WaitForPixel.ColorGreen = nudGreen.Value
            .WaitForPixel.ColorBlue = nudBlue.Value
            .WaitForPixel.Tolerance = tbTolerance.Value
            ' Radius and restriction are shown one higher than stored: 1 is the pixel alone.
            .WaitForPixel.Radius = tbRadius.Value - 1
            ' 1 means restricted in X, 2 in Y, 0 neither. The two boxes exclude each other, so at
            ' most one applies.
            .WaitForPixel.RestrictXorY = If(cbRestrictX.Checked, 1, If(cbRestrictY.Checked, 2, 0))
            ' Shown one higher than stored, like the radius: a box value of 3 is stored as 2.
            .WaitForPixel.RestrictPixel = NudRestrictRadius.Value - 1
            .WaitForPixel.WaitForDisappear = rbDisappear.Checked
            ' The timeout is entered in whole units and stored multiplied by 1000: 10 becomes
            ' 10000.
            .WaitForPixel.Timeout = nudTimeout.Value * 1000
            .WaitForPixel.Pollrate = nudPoll.Value
            .WaitForPixel.ExitLoop = cbExitLoop.Checked
            .MacroType = Main.MacroType.WaitForPixel
        End With
        AddMacro.UpdateMe(AddNew, False)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnPick_Click(sender As Object, e As EventArgs) Handles btnPick.Click
        PixelFromScreen.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Refreshes the colour preview and the value labels, and keeps the restriction within the
    ''' radius.
    ''' </summary>
    Private Sub ShowValues() Handles nudRed.ValueChanged, nudGreen.ValueChanged, nudBlue.ValueChanged, tbTolerance.ValueChanged, tbRadius.ValueChanged, cbRelative.CheckedChanged, cbRestrictX.CheckedChanged, cbRestrictY.CheckedChanged
        lblColor.BackColor = Color.FromArgb(255, nudRed.Value, nudGreen.Value, nudBlue.Value)
        lblToleranceValue.Text = tbTolerance.Value
        lblRadiusValue.Text = tbRadius.Value
        ' The restriction is lowered before its Maximum follows the radius. Dropping the radius
        ' from 5 to 2 leaves the restriction at 2 or less.
        If NudRestrictRadius.Value > tbRadius.Value Then NudRestrictRadius.Value = tbRadius.Value
        NudRestrictRadius.Maximum = tbRadius.Value
        NudRestrictRadius.Minimum = 1
        cbWindowCorner.Enabled = cbRelative.Checked
        NudRestrictRadius.Enabled = cbRestrictX.Checked Or cbRestrictY.Checked
    End Sub

    ' X and Y restrictions exclude each other.
    Private Sub cbRestrictX_CheckedChanged(sender As Object, e As EventArgs) Handles cbRestrictX.CheckedChanged
        ' Unchecking the other box raises its CheckedChanged, which also reruns ShowValues.
        If cbRestrictX.Checked Then cbRestrictY.Checked = False
    End Sub

    Private Sub cbRestrictY_CheckedChanged(sender As Object, e As EventArgs) Handles cbRestrictY.CheckedChanged
        If cbRestrictY.Checked Then cbRestrictX.Checked = False
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(ActiveTextBox(), e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleTextBoxCTM(ActiveTextBox(), sender.Tag, sender.Text)
    End Sub

    Private Function ActiveTextBox() As TextBox
        ' One menu serves both boxes; SourceControl tells which box it opened on, and any other
        ' source counts as X.
        If ctmPlaceHolders.SourceControl Is txtY Then Return txtY
        Return txtX
    End Function

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
