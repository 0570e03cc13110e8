' Edits one show-OSD macro action through a live preview form, TestOSD, in which each OutlineLabel
' child stands for one text line. On Shown the dialog either keeps the preview's single designer
' label (add) or rebuilds labels from ShowOSDAction's stored elements (edit), then fills the
' screen and OSD-name lists and posts the preview's display. The font, colour, alignment, text and
' delete controls act on CurrentLabel, which cbSelectedText switches by matching each entry's "Tag
' (" prefix. OK writes every label back into OSDTextElements in control order, stores position,
' transparency and time, and then appends or replaces the action in
' AddMacro.CurrentCommand.MacroActions.
Imports VoiceMacro.Modules

Public Class AddOSD

    ''' <summary>
    ''' True makes OK append a new action; False makes it overwrite the action at the row selected
    ''' in AddMacro.dgSubComds. It also picks which setup branch Shown runs.
    ''' </summary>
    Public AddNew As Boolean
    ''' <summary>
    ''' In edit mode this must already hold at least one text element, because Shown reads element 0
    ''' and Controls(0) after rebuilding the labels.
    ''' </summary>
    Public ShowOSDAction As Main.ShowOSDAction
    ''' <summary>
    ''' Untyped, so every member access on it is late bound. It is the preview label that the text
    ''' box, font, colour, alignment and delete controls change.
    ''' </summary>
    Public CurrentLabel
    ''' <summary>
    ''' Set while rbClick unchecks and rechecks the radio buttons, so a nested Click during that
    ''' work returns at once.
    ''' </summary>
    Private isCheckChanging = False

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ShowOSDAction.OSDName = Me.cbOSDName.Text
        ' Reset so the array is rebuilt from scratch. Its order follows TestOSD.Controls, and on
        ' edit that order becomes the label order again.
        ShowOSDAction.OSDTextElements = Nothing

        ' The typed loop variable casts every preview control, so any child that is not an
        ' OutlineLabel would raise a cast error here.
        For Each LBL As OutlineLabel In TestOSD.Controls

            If ShowOSDAction.OSDTextElements Is Nothing Then
                ReDim ShowOSDAction.OSDTextElements(0)
            Else
                ' Grows the array by one: a length of 2 becomes indices 0..2. The new last slot is
                ' then filled through Length - 1.
                ReDim Preserve ShowOSDAction.OSDTextElements(ShowOSDAction.OSDTextElements.Length)
            End If

            With ShowOSDAction.OSDTextElements(ShowOSDAction.OSDTextElements.Length - 1)
                .Text = LBL.Text
                .ColorR = LBL.ForeColor.R
                .ColorG = LBL.ForeColor.G
                .ColorB = LBL.ForeColor.B

                .Font.Name = LBL.Font.Name
                .Font.Size = LBL.Font.Size
                .Font.Style = LBL.Font.Style
                .Font.GDICharset = LBL.Font.GdiCharSet

                ' Only Top and alignment are saved for placement. On reload each label gets Left 0
                ' and spans the full client width.
                .PositionY = LBL.Top
                .Align = LBL.TextAlign
            End With

        Next

        ' Client size is used, not outer size, so the saved size does not depend on the border the
        ' preview currently has.
        ShowOSDAction.Width = TestOSD.ClientRectangle.Width
        ShowOSDAction.Height = TestOSD.ClientRectangle.Height

        ShowOSDAction.DisplayName = Me.cbScreen.Text
        ' If no radio button is checked, StartPosition keeps whatever value the action already
        ' held.
        If Me.rbTopLeft.Checked Then
            ShowOSDAction.StartPosition = Main.StartPosition.TopLeft

        ElseIf Me.rbTopCenter.Checked Then
            ShowOSDAction.StartPosition = Main.StartPosition.TopCenter

        ElseIf Me.rbTopRight.Checked Then
            ShowOSDAction.StartPosition = Main.StartPosition.TopRight

        ElseIf Me.rbCenter.Checked Then
            ShowOSDAction.StartPosition = Main.StartPosition.Center

        ElseIf Me.rbBottomLeft.Checked Then
            ShowOSDAction.StartPosition = Main.StartPosition.BottomLeft

        ElseIf Me.rbBottomCenter.Checked Then
            ShowOSDAction.StartPosition = Main.StartPosition.BottomCenter

        ElseIf Me.rbBottomRight.Checked Then
            ShowOSDAction.StartPosition = Main.StartPosition.BottomRight

        ElseIf Me.rbManual.Checked Then
            ShowOSDAction.StartPosition = Main.StartPosition.Manual
        End If
        ' The raw box text is copied. Shown only moves the preview to these values when IsNumeric
        ' accepts them.
        ShowOSDAction.ManualPosition.X = Me.txtX.Text
        ShowOSDAction.ManualPosition.Y = Me.txtY.Text
        ' The value is a percentage, and the preview uses opacity = 1 - value / 100, so 25 gives
        ' 0.75.
        ShowOSDAction.Transparency = Me.tbTransparency.Value
        ShowOSDAction.DisplayTime = Me.nudDisplayTime.Value

        If AddNew = True Then
            ' Append path: grows the command's action array by one with the same ReDim pattern,
            ' then fills the new last slot.
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ShowOSD = ShowOSDAction
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.MacroType.ShowOSD
            AddMacro.UpdateMe(True, False)
        Else
            ' Edit path: the index of the first selected grid row is taken as the index of the
            ' action to replace.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ShowOSD = ShowOSDAction
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.MacroType.ShowOSD
            AddMacro.UpdateMe(False, False)
        End If
        ' Each path that closes the preview sets IsClosing before calling Close: here, in Cancel
        ' and in FormClosing.
        TestOSD.IsClosing = True
        TestOSD.Close()
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        TestOSD.IsClosing = True
        TestOSD.Close()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Also covers closing through the title bar, where neither button handler runs.
    ''' </summary>
    Private Sub AddDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TestOSD.IsClosing = True
        TestOSD.Close()
    End Sub

    Private Sub AddOSD_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' TopCenter is the default. The edit branch unchecks it and checks the stored position
        ' instead.
        Me.rbTopLeft.Checked = False
        Me.rbTopCenter.Checked = True
        Me.rbTopRight.Checked = False
        Me.rbCenter.Checked = False
        Me.rbBottomLeft.Checked = False
        Me.rbBottomCenter.Checked = False
        Me.rbBottomRight.Checked = False
        Me.rbManual.Checked = False

        If Me.AddNew = True Then
            Me.Text = "Add show OSD"
            If Me.rbManual.Checked = False Then
                TestOSD.Left = Me.Left
                TestOSD.Top = Me.Top - TestDialog.Height
            End If
            Me.cbSelectedText.Items.Clear()
            Me.cbSelectedText.Items.Add("Text 1 (OSD Text 1)")
            Me.cbSelectedText.Text = "Text 1 (OSD Text 1)"
            Me.txtText.Text = "OSD Text 1"
            ' In add mode the preview's designer label LblOSD is the only line and starts as the
            ' current one.
            Me.CurrentLabel = TestOSD.LblOSD
            ShowOSDAction.OSDName = "New OSD"
            ShowOSDAction.DisplayName = "DISPLAY1"
        Else
            Me.Text = "Edit show OSD"
            ' Edit mode removes the designer labels and creates one label per stored element.
            TestOSD.Controls.Clear()

            TestOSD.Width = ShowOSDAction.Width
            Me.nudOSDWidth.Value = ShowOSDAction.Width
            TestOSD.Height = ShowOSDAction.Height
            Me.nudOSDHeight.Value = ShowOSDAction.Height

            Me.cbSelectedText.Items.Clear()

            For I = 0 To ShowOSDAction.OSDTextElements.Length - 1
                Dim LBL As New OutlineLabel
                LBL.AutoSize = False
                LBL.Text = ShowOSDAction.OSDTextElements(I).Text
                LBL.Name = "LblOSD"
                ' Tags number the labels "Text 1", "Text 2" and so on by counting the controls
                ' already added. cbSelectedText finds labels by this tag.
                LBL.Tag = "Text " & TestOSD.Controls.Count + 1
                LBL.Left = 0
                ' Alpha is fixed at 255, because only RGB is stored.
                LBL.ForeColor = Color.FromArgb(255, ShowOSDAction.OSDTextElements(I).ColorR, ShowOSDAction.OSDTextElements(I).ColorG, ShowOSDAction.OSDTextElements(I).ColorB)
                LBL.Width = TestOSD.ClientRectangle.Size.Width
                LBL.TextAlign = ShowOSDAction.OSDTextElements(I).Align
                LBL.Font = New Font(ShowOSDAction.OSDTextElements(I).Font.Name, ShowOSDAction.OSDTextElements(I).Font.Size, _
                                    ShowOSDAction.OSDTextElements(I).Font.Style, GraphicsUnit.Point, ShowOSDAction.OSDTextElements(I).Font.GDICharset)
                ' Height is the font's line height plus 3 pixels. For example, 18.4 + 3 = 21.4 is
                ' stored as 21.
                LBL.Height = LBL.Font.GetHeight + 3
                LBL.Top = ShowOSDAction.OSDTextElements(I).PositionY
                ' Adding the distinct flag values is the same as combining them with Or, so each
                ' label stretches with the preview's width.
                LBL.Anchor = AnchorStyles.Left + AnchorStyles.Top + AnchorStyles.Right

                ' The same mouse handlers as the designer label are attached, so rebuilt labels
                ' can also be clicked and dragged in the preview.
                AddHandler LBL.MouseDown, AddressOf TestOSD.OSD_MouseDown
                AddHandler LBL.MouseMove, AddressOf TestOSD.OSD_MouseMove

                TestOSD.Controls.Add(LBL)
                Me.cbSelectedText.Items.Add(LBL.Tag & " (" & LBL.Text & ")")
            Next
            Me.CurrentLabel = TestOSD.Controls(0)
            Me.nudDisplayTime.Value = ShowOSDAction.DisplayTime
            ' This raises SelectedIndexChanged, which returns early because the entry already
            ' starts with CurrentLabel's tag.
            Me.cbSelectedText.SelectedIndex = 0
            Me.txtText.Text = ShowOSDAction.OSDTextElements(0).Text
            Me.txtX.Text = ShowOSDAction.ManualPosition.X
            Me.txtY.Text = ShowOSDAction.ManualPosition.Y
            ' Clears the TopCenter default so that only the stored position ends up checked.
            Me.rbTopCenter.Checked = False
            Select Case ShowOSDAction.StartPosition
                Case Main.StartPosition.TopLeft
                    Me.rbTopLeft.Checked = True
                Case Main.StartPosition.TopCenter
                    Me.rbTopCenter.Checked = True
                Case Main.StartPosition.TopRight
                    Me.rbTopRight.Checked = True
                Case Main.StartPosition.Center
                    Me.rbCenter.Checked = True
                Case Main.StartPosition.BottomLeft
                    Me.rbBottomLeft.Checked = True
                Case Main.StartPosition.BottomCenter
                    Me.rbBottomCenter.Checked = True
                Case Main.StartPosition.BottomRight
                    Me.rbBottomRight.Checked = True
                Case Main.StartPosition.Manual
                    Me.rbManual.Checked = True
                    ' A manual position is applied only when the stored coordinate passes
                    ' IsNumeric.
                    If IsNumeric(ShowOSDAction.ManualPosition.X) Then TestOSD.Left = ShowOSDAction.ManualPosition.X
                    If IsNumeric(ShowOSDAction.ManualPosition.Y) Then TestOSD.Top = ShowOSDAction.ManualPosition.Y
            End Select
            ' For example, a stored transparency of 40 gives an opacity of 0.6.
            TestOSD.Opacity = (1 - (ShowOSDAction.Transparency / 100))
            Me.tbTransparency.Value = ShowOSDAction.Transparency
        End If

        ' The dialogs start from the current label's font and colour. btnAddLine also reuses
        ' ColorDialog1.Color for each new line.
        Me.FontDialog1.Font = Me.CurrentLabel.Font
        Me.ColorDialog1.Color = Me.CurrentLabel.ForeColor
        Me.CurrentLabel.BackColor = Drawing.Color.Black
        ' Called directly so the preview takes the look that matches the current state of the
        ' checkbox.
        Me.cbPreview_CheckedChanged(Me, Nothing)
        If Me.rbManual.Checked = False Or (IsNumeric(ShowOSDAction.ManualPosition.X) = False Or IsNumeric(ShowOSDAction.ManualPosition.Y) = False) Then
            ' Centres the preview over the dialog and places it just above it. A dialog at Left
            ' 100 with Width 400 and a preview 200 wide gives 100 + 200 - 100 = 200.
            TestOSD.Left = Me.Left + (Me.Width / 2) - (TestOSD.Width / 2)
            TestOSD.Top = Me.Top - TestOSD.Height
        End If
        ' Shown with this dialog as owner, so the preview stays above it. Posted, so it opens
        ' inside this dialog's modal loop: shown before the loop starts, Mono disables it with the
        ' other windows and it takes no mouse input.
        BeginInvoke(New Action(Of IWin32Window)(AddressOf TestOSD.Show), Me)
        ' Focus is posted as well, so it runs after the preview has been shown.
        BeginInvoke(New Func(Of Boolean)(AddressOf txtText.Focus))

        Me.cbScreen.Items.Clear()

        For Each Screen As Screen In Screen.AllScreens
            Me.cbScreen.Items.Add(FormatM(Screen.DeviceName))
            ' The first screen found becomes the default choice.
            If cbScreen.Text = "" Then cbScreen.Text = FormatM(Screen.DeviceName)
        Next

        ' A stored display that is not among the current screens is still added, so that choice is
        ' kept.
        If Me.cbScreen.FindStringExact(ShowOSDAction.DisplayName) = -1 Then
            Me.cbScreen.Items.Add(ShowOSDAction.DisplayName)
        End If
        Me.cbScreen.Text = ShowOSDAction.DisplayName


        ' Offers every distinct OSD name used in the current profile's commands, plus names in the
        ' command being edited, whose actions may not yet be in the profile.
        Me.cbOSDName.Items.Clear()
        If ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands Is Nothing = False Then
            For J = 0 To ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands.Length - 1
                If ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(J).MacroActions Is Nothing = False Then
                    For K = 0 To ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(J).MacroActions.Length - 1
                        If ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(J).MacroActions(K).MacroType = Main.MacroType.ShowOSD Then

                            If Me.cbOSDName.FindStringExact(ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(J).MacroActions(K).ShowOSD.OSDName) = -1 Then
                                Me.cbOSDName.Items.Add(ProfilesMacros.CurrentProfiles(ProfilesMacros.CurrentProfileIndex).Commands(J).MacroActions(K).ShowOSD.OSDName)
                            End If
                        End If
                    Next
                End If
            Next
        End If
        If AddMacro.CurrentCommand.MacroActions Is Nothing = False Then
            For J = 0 To AddMacro.CurrentCommand.MacroActions.Length - 1
                If AddMacro.CurrentCommand.MacroActions(J).MacroType = Main.MacroType.ShowOSD Then

                    If Me.cbOSDName.FindStringExact(AddMacro.CurrentCommand.MacroActions(J).ShowOSD.OSDName) = -1 Then
                        Me.cbOSDName.Items.Add(AddMacro.CurrentCommand.MacroActions(J).ShowOSD.OSDName)
                    End If
                End If
            Next
        End If
        Me.cbOSDName.Text = ShowOSDAction.OSDName
        Me.Focus()
        txtText.Focus()

        ' Removes the classic context menu from the three boxes. The placeholder strip is filled
        ' here and refilled each time it opens.
        txtText.ContextMenu = Nothing
        txtX.ContextMenu = Nothing
        txtY.ContextMenu = Nothing
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(Me.ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    ''' <summary>
    ''' The placeholder handlers choose their target by which box has focus, so a click must give
    ''' the box focus first.
    ''' </summary>
    Private Sub txtText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtText.MouseDown
        txtText.Focus()
    End Sub
    Private Sub txtX_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtX.MouseDown
        txtX.Focus()
    End Sub
    Private Sub txtY_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtY.MouseDown
        txtY.Focus()
    End Sub

    ''' <summary>
    ''' Top-level strip items arrive here and submenu items arrive in PlaceHoldersSubMenu_clicked.
    ''' In both, if none of the three boxes has focus, nothing is inserted.
    ''' </summary>
    Private Sub ctmPlaceHolders_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        If txtText.Focused Then
            HandleTextBoxCTM(txtText, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtX.Focused Then
            HandleTextBoxCTM(txtX, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf txtY.Focused Then
            HandleTextBoxCTM(txtY, e.ClickedItem.Tag, e.ClickedItem.Text)
        End If

    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtText.Focused Then
            ' The sender is late bound, so it needs Tag and Text members like a menu item.
            HandleTextBoxCTM(txtText, sender.Tag, sender.Text)
        ElseIf txtX.Focused Then
            HandleTextBoxCTM(txtX, sender.Tag, sender.Text)
        ElseIf txtY.Focused Then
            HandleTextBoxCTM(txtY, sender.Tag, sender.Text)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilt on every opening so the placeholder list is filled fresh.
    ''' </summary>
    Private Sub ctmPlaceHolders_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(Me.ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
    Private Sub txtText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtText.KeyDown
        ' Ctrl+A and Enter are swallowed, so neither key produces input in the text box.
        If e.Control And e.KeyCode = Keys.A Then
            e.SuppressKeyPress = True
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub

    Private Sub txtText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtText.TextChanged
        ' Mirrors the typed text into the current label and rewrites its list entry. The entry
        ' keeps the "Tag (" prefix that selection lookup relies on.
        If Me.CurrentLabel Is Nothing = False Then
            Me.CurrentLabel.Text = Me.txtText.Text
            If Me.cbSelectedText.SelectedIndex > -1 Then
                Me.cbSelectedText.Items(Me.cbSelectedText.SelectedIndex) = CurrentLabel.Tag & " (" & Me.txtText.Text & ")"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Makes the eight radio buttons mutually exclusive by hand. The sender is checked last, after
    ''' all the others are cleared.
    ''' </summary>
    Private Sub rbClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbManual.Click, rbTopLeft.Click, rbTopCenter.Click, rbTopRight.Click, _
        rbCenter.Click, rbBottomLeft.Click, rbBottomCenter.Click, rbBottomRight.Click
        If isCheckChanging = True Then Exit Sub
        ' Read before the buttons are cleared, so it sees the state the click left. It moves the
        ' preview only when both coordinates are numeric.
        If Me.rbManual.Checked = True And (IsNumeric(Me.txtX.Text) = True And IsNumeric(Me.txtY.Text) = True) Then
            Dim Pnt As New Point(Me.txtX.Text, Me.txtY.Text)
            TestOSD.Left = Pnt.X
            TestOSD.Top = Pnt.Y
        End If
        isCheckChanging = True
        Me.rbManual.Checked = False
        Me.rbTopLeft.Checked = False
        Me.rbTopCenter.Checked = False
        Me.rbTopRight.Checked = False
        Me.rbCenter.Checked = False
        Me.rbBottomLeft.Checked = False
        Me.rbBottomCenter.Checked = False
        Me.rbBottomRight.Checked = False
        sender.Checked = True
        isCheckChanging = False
    End Sub

    Private Sub txtX_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtX.TextChanged
        ' A numeric X moves the preview straight away. Any other text re-centres it horizontally
        ' over the dialog, as Shown does.
        If IsNumeric(Me.txtX.Text) Then
            TestOSD.Left = Me.txtX.Text
        Else
            TestOSD.Left = Me.Left + (Me.Width / 2) - (TestOSD.Width / 2)
        End If
    End Sub
    Private Sub txtY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtY.TextChanged
        ' A numeric Y moves the preview. Otherwise the preview goes back to sitting just above the
        ' dialog.
        If IsNumeric(Me.txtY.Text) Then
            TestOSD.Top = Me.txtY.Text
        Else
            TestOSD.Top = Me.Top - TestOSD.Height
        End If
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        ' Any exception raised while showing or applying the font ends in the TrueType message,
        ' and the label is left unchanged.
        Try
            Dim Result As DialogResult = Me.FontDialog1.ShowDialog(Me)
            If Result = Windows.Forms.DialogResult.Cancel Then Exit Sub
            Me.CurrentLabel.Font = Me.FontDialog1.Font
            ' The height is recomputed with the same font height + 3 rule used when labels are
            ' built.
            Me.CurrentLabel.Height = Me.CurrentLabel.Font.GetHeight + 3
        Catch ex As Exception
            MsgBox("Error: this font is not supported. Only TrueType fonts are supported.", MsgBoxStyle.Information, "VoiceMacro - Error")
        End Try
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        Me.ColorDialog1.FullOpen = True
        Dim Result As DialogResult = Me.ColorDialog1.ShowDialog(Me)
        If Result = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Me.CurrentLabel.ForeColor = Me.ColorDialog1.Color

        ' Dark text gets a light grey background so it stays visible. RGB (40, 60, 100) has all
        ' channels under 128 and gets LightGray; (200, 10, 10) gets black.
        If Me.CurrentLabel.ForeColor.R < 128 And Me.CurrentLabel.ForeColor.G < 128 And Me.CurrentLabel.ForeColor.B < 128 Then
            Me.CurrentLabel.BackColor = Drawing.Color.LightGray

        Else
            Me.CurrentLabel.BackColor = Drawing.Color.Black

        End If
    End Sub

    Private Sub btnAlignLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlignLeft.Click
        ' All three alignments centre the text vertically and change only its horizontal side.
        Me.CurrentLabel.TextAlign = ContentAlignment.MiddleLeft

    End Sub

    Private Sub btnAlignCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlignCenter.Click
        Me.CurrentLabel.TextAlign = ContentAlignment.MiddleCenter

    End Sub

    Private Sub btnAlignRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlignRight.Click
        Me.CurrentLabel.TextAlign = ContentAlignment.MiddleRight
    End Sub

    Private Sub btnAddLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddLine.Click
        Dim LBL As New OutlineLabel
        LBL.Text = "New text"
        LBL.Name = "LblOSD"
        ' The new tag is one past the current control count, which is unique because deletions
        ' renumber the tags.
        LBL.Tag = "Text " & TestOSD.Controls.Count + 1
        ' The new line takes the last colour in ColorDialog1, and its size, anchor, alignment and
        ' font from the current label.
        LBL.ForeColor = Me.ColorDialog1.Color
        LBL.Anchor = CurrentLabel.Anchor
        LBL.Size = CurrentLabel.Size
        LBL.TextAlign = CurrentLabel.TextAlign
        LBL.Font = CurrentLabel.Font
        LBL.Height = LBL.Font.GetHeight + 3
        ' Placed 5 pixels below the last control. A last label at Top 10 with Height 24 puts the
        ' new one at 39.
        LBL.Top = TestOSD.Controls(TestOSD.Controls.Count - 1).Top + TestOSD.Controls(TestOSD.Controls.Count - 1).Height + 5
        AddHandler LBL.MouseDown, AddressOf TestOSD.OSD_MouseDown
        AddHandler LBL.MouseMove, AddressOf TestOSD.OSD_MouseMove

        TestOSD.Controls.Add(LBL)
        ' Passes the new label to the preview's mouse-down handler with no event args, the same
        ' call used whenever the current label changes.
        TestOSD.OSD_MouseDown(LBL, Nothing)

        Me.cbSelectedText.Items.Add(LBL.Tag & " (" & LBL.Text & ")")
        ' Selecting the new entry raises SelectedIndexChanged, which makes the new label current
        ' because its tag differs from the old one.
        Me.cbSelectedText.SelectedIndex = Me.cbSelectedText.Items.Count - 1
    End Sub

    Private Sub cbPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPreview.CheckedChanged
        ' Preview mode: a borderless form whose gray background is the transparency key, with
        ' transparent labels, so only the text shows.
        If Me.cbPreview.Checked = True Then
            TestOSD.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            TestOSD.BackColor = Color.Gray
            TestOSD.TransparencyKey = Color.Gray
            For Each LBL As OutlineLabel In TestOSD.Controls
                LBL.BackColor = Color.Transparent
            Next

        Else

            ' Edit mode: a sizable tool window with green label backgrounds, so each line's extent
            ' is visible for dragging.
            TestOSD.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
            TestOSD.BackColor = Color.DarkGreen
            TestOSD.TransparencyKey = Nothing

            For Each LBL As OutlineLabel In TestOSD.Controls
                LBL.BackColor = Color.Green
            Next
            TestOSD.OSD_MouseDown(Me.CurrentLabel, Nothing)
        End If
    End Sub

    Private Sub btnDeleteLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteLine.Click
        ' The last remaining line cannot be deleted, because OK and Shown expect at least one
        ' label.
        If TestOSD.Controls.Count = 1 Then Exit Sub
        ' Disposing the label also removes it from the preview's Controls. The loop then renumbers
        ' the tags without gaps: deleting Text 2 of 3 turns the old Text 3 into Text 2.
        Me.CurrentLabel.Dispose()
        Me.cbSelectedText.Items.Clear()
        For I = 0 To TestOSD.Controls.Count - 1
            TestOSD.Controls(I).Tag = "Text " & I + 1
            Me.cbSelectedText.Items.Add(TestOSD.Controls(I).Tag & " (" & TestOSD.Controls(I).Text & ")")
        Next
        ' The last line becomes current, and the list is left with no entry selected.
        Me.CurrentLabel = TestOSD.Controls(TestOSD.Controls.Count - 1)
        TestOSD.OSD_MouseDown(Me.CurrentLabel, Nothing)
    End Sub

    Private Sub tbTransparency_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTransparency.ValueChanged
        Me.lblTransp.Text = "Transparency (" & Me.tbTransparency.Value & "%)"
        ' For example, 30 gives an opacity of 0.7.
        TestOSD.Opacity = (1 - (Me.tbTransparency.Value / 100))
    End Sub

    Private Sub nudOSDWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudOSDWidth.ValueChanged
        ' In preview mode the form has no border, so outer size equals client size. Otherwise the
        ' border width is added: a value of 300 with a 16-pixel border difference sets Width to
        ' 316.
        If Me.cbPreview.Checked = True Then
            TestOSD.Width = Me.nudOSDWidth.Value
        Else
            TestOSD.Width = Me.nudOSDWidth.Value + (TestOSD.Width - TestOSD.ClientRectangle.Width)
        End If
    End Sub
    Private Sub nudOSDHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudOSDHeight.ValueChanged
        ' Same rule as for width: the value is applied to the client area, and the border height
        ' is added only when a border is shown.
        If Me.cbPreview.Checked = True Then
            TestOSD.Height = Me.nudOSDHeight.Value
        Else
            TestOSD.Height = Me.nudOSDHeight.Value + (TestOSD.Height - TestOSD.ClientRectangle.Height)
        End If
    End Sub

    Private Sub cbSelectedText_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectedText.SelectedIndexChanged
        If Me.CurrentLabel Is Nothing Then Exit Sub
        ' The " (" in the prefix stops "Text 1" from matching "Text 11". The method returns if the
        ' entry already names the current label.
        If Me.cbSelectedText.Text.StartsWith(Me.CurrentLabel.Tag & " (") Then Exit Sub
        For I = 0 To TestOSD.Controls.Count - 1
            If Me.cbSelectedText.Text.StartsWith(TestOSD.Controls(I).Tag & " (") Then
                Me.CurrentLabel = TestOSD.Controls(I)
                TestOSD.OSD_MouseDown(Me.CurrentLabel, Nothing)
                Exit For
            End If
        Next
    End Sub

End Class
