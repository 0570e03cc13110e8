' Edits one change-window-style macro action and can try its settings out on a live window. Saving
' copies the control states into ChangeDisplayStyleAction, then either appends it to
' AddMacro.CurrentCommand.MacroActions or overwrites the entry at the row selected in
' AddMacro.dgSubComds, and refreshes AddMacro. When the form is shown, an edited action's values
' are loaded into the controls, and the placeholder menu and the target list are filled. AddNew
' and ChangeDisplayStyleAction should be set before showing, because the Shown handler reads both.
' The Test button applies the same settings directly through native window calls.
Imports System.ComponentModel

Public Class AddChangeDisplayStyle
    ''' <summary>
    ''' True appends a new action on save; False overwrites the action at the row selected in
    ''' AddMacro.dgSubComds.
    ''' </summary>
    Public AddNew As Boolean
    Public ChangeDisplayStyleAction As ChangeWindowStyleAction

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Style codes are 1 normal, 2 minimized and 3 maximized, with normal used when neither
        ' other option is checked. The same numbers are decoded in the Shown handler and passed
        ' unchanged to ShowWindow when testing.
        Dim WinStyle As Integer = 1

        If rbMaximized.Checked Then
            WinStyle = 3
        ElseIf rbMinimized.Checked Then
            WinStyle = 2
        End If

        With ChangeDisplayStyleAction

            .WindowTitle = cbTarget.Text
            .SetStyle = cbSetWindowStyle.Checked
            .Style = WinStyle
            .SetTransparency = cbSetTransparency.Checked
            ' The raw trackbar value is stored here, and testing applies 255 minus it as alpha, so
            ' a larger value is more transparent; for example, 55 gives alpha 200.
            .Transparency = tbTrancparency.Value
            .SetTopMost = cbSetTopMost.Checked
            .TopMost = rbSet.Checked

            ' Border
            WinStyle = 1

            ' WinStyle is reused for the border code (1 hide, 2 unhide, 3 toggle) only after
            ' .Style has already taken the window style value.
            If Me.rbBUnhide.Checked Then
                WinStyle = 2
            ElseIf Me.rbBToggle.Checked Then
                WinStyle = 3
            End If

            .SetBorder = cbSetBorder.Checked
            .Border = WinStyle

        End With


        If AddNew Then
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                ' Growing the array by one: Nothing becomes a one-element array, and otherwise the
                ' upper bound is set to the old length, so 3 elements become 4 and the new action
                ' lands at index 3.
                ReDim AddMacro.CurrentCommand.MacroActions(0)
            Else
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).ChangeDisplayStyle = ChangeDisplayStyleAction

            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = MacroActionType.ChangeWinStyle

            AddMacro.UpdateMe(True, False)
        Else
            With AddMacro
                ' This needs a selected row in dgSubComds, because SelectedRows(0) throws if the
                ' selection is empty.
                .CurrentCommand.MacroActions(.dgSubComds.SelectedRows(0).Index).ChangeDisplayStyle = ChangeDisplayStyleAction
                .CurrentCommand.MacroActions(.dgSubComds.SelectedRows(0).Index).MacroType = MacroActionType.ChangeWinStyle
                .UpdateMe(False, False)
            End With
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddChangeDisplayStyle_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        SetWindowTitle()
        If AddNew = False Then
            cbSetWindowStyle.Checked = ChangeDisplayStyleAction.SetStyle
            ' There is no Case Else, so a style outside 1 to 3 leaves the radio buttons at their
            ' designer defaults.
            Select Case ChangeDisplayStyleAction.Style
                Case 1
                    rbNormal.Checked = True
                Case 3
                    rbMaximized.Checked = True
                Case 2
                    rbMinimized.Checked = True
            End Select

            cbSetTransparency.Checked = ChangeDisplayStyleAction.SetTransparency
            ' TrackBar.Value throws if the saved value falls outside the trackbar's Minimum to
            ' Maximum range.
            tbTrancparency.Value = ChangeDisplayStyleAction.Transparency
            cbSetTopMost.Checked = ChangeDisplayStyleAction.SetTopMost
            If ChangeDisplayStyleAction.TopMost Then rbSet.Checked = True Else rbUnset.Checked = True

            cbSetBorder.Checked = ChangeDisplayStyleAction.SetBorder
            Select Case ChangeDisplayStyleAction.Border
                Case 1
                    rbBHide.Checked = True
                Case 2
                    rbBUnhide.Checked = True
                Case 3
                    rbBToggle.Checked = True
            End Select

        End If

        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)

        ' Passing Me as the sender means no typed text is restored, so the saved title or the
        ' first entry becomes the selection.
        cbTarget_DropDown(Me, Nothing)
    End Sub

    Private Sub SetWindowTitle()
        If AddNew Then
            Me.Text = "Add Change display style action"
        Else
            Me.Text = "Edit Change display style action"
        End If
    End Sub

    Private Sub btnTest_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        Dim handle As IntPtr
        Dim WinStyle As Integer = 1
        Dim Counter As Integer

        ' The button also serves as a stop switch: clicking it during the countdown sets the text
        ' back to "Test", which the loop sees after DoEvents and then ends.
        If btnTest.Text = "Stop!" Then
            btnTest.Text = "Test"
            Exit Sub
        End If

        If Me.cbTarget.Text = "" Then
            Exit Sub
        End If

        If Not Me.cbSetWindowStyle.Checked And Not Me.cbSetTransparency.Checked And
            Not Me.cbSetTopMost.Checked And
            Not Me.cbSetBorder.Checked Then
            Exit Sub
        End If

        If Me.cbTarget.Text = "*" Or Me.cbTarget.Text = "[Active window]" Then
            ' 60 passes of 50 ms give about three seconds for the user to bring the target window
            ' to the front; the title shows Counter / 20, so Counter 40 reads "2.0".
            Counter = 60
            btnTest.Text = "Stop!"
            Do While Counter > 0 And btnTest.Text = "Stop!"
                Counter -= 1
                Me.Text = "Resize/Moving in " & Format(Math.Round(Counter / 20, 1), "0.0") & " seconds..."
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop

            ' The test stops if the user cancelled or this dialog is still the foreground window,
            ' so the editor never restyles itself.
            If btnTest.Text = "Test" Or NativeMethods.GetForegroundWindow = Me.Handle Then
                btnTest.Text = "Test"
                SetWindowTitle()
                Exit Sub
            End If
        End If

        If rbMaximized.Checked Then
            WinStyle = 3
        ElseIf rbMinimized.Checked Then
            WinStyle = 2
        End If

        handle = GetWindowHandleByTitle(Me.cbTarget.Text, "")

        ' WinStyle goes in as the ShowWindow command, where 1, 2 and 3 are SW_SHOWNORMAL,
        ' SW_SHOWMINIMIZED and SW_SHOWMAXIMIZED.
        If cbSetWindowStyle.Checked Then NativeMethods.ShowWindow(handle, WinStyle)

        If cbSetTransparency.Checked Then
            ' add the layered extended style (&H80000)
            NativeMethods.SetWindowLong(handle, WindowLongFlags.GWL_EXSTYLE,
                                        NativeMethods.GetWindowLong(handle, WindowLongFlags.GWL_EXSTYLE) Or
                                                                    WS_EX_LAYERED)
            ' alpha blending (2)
            NativeMethods.SetLayeredWindowAttributes(handle, 0, 255 - tbTrancparency.Value, LWA_ALPHA)
        End If

        ' New IntPtr(-1) and New IntPtr(-2) are HWND_TOPMOST and HWND_NOTOPMOST; the flags keep
        ' the position and size and leave activation unchanged.
        If cbSetTopMost.Checked Then
            If rbSet.Checked Then
                'sets window to be always on top
                NativeMethods.SetWindowPos(handle, New IntPtr(-1), 0, 0, 0, 0,
                                           SPF.SWP_NOMOVE Or SPF.SWP_NOSIZE Or SPF.SWP_NOACTIVATE Or SPF.SWP_SHOWWINDOW)
            Else
                'returns normal z-order
                NativeMethods.SetWindowPos(handle, New IntPtr(-2), 0, 0, 0, 0,
                                           SPF.SWP_NOMOVE Or SPF.SWP_NOSIZE Or SPF.SWP_NOACTIVATE Or SPF.SWP_SHOWWINDOW)
            End If
        End If

        ' Presence of the caption bits (&HC00000) decides the branch. Hiding or showing then
        ' clears or adds the caption and sizing-frame bits (&HC40000) together.
        If cbSetBorder.Checked Then
            Dim style As Long = NativeMethods.GetWindowLong(handle, WindowLongFlags.GWL_STYLE)

            If Me.rbBHide.Checked Then
                If (style And &HC00000L) Then
                    style = style And Not &HC40000L
                    NativeMethods.SetWindowLongPtr(handle, WindowLongFlags.GWL_STYLE, style)
                End If

            ElseIf Me.rbBUnhide.Checked Then
                ' Not binds tighter than And, so this branch runs when at least one of the two
                ' caption bits is clear.
                If (Not style And &HC00000L) Then
                    style += &HC40000L
                    NativeMethods.SetWindowLongPtr(handle, WindowLongFlags.GWL_STYLE, style)
                End If
            ElseIf Me.rbBToggle.Checked Then
                ' Toggle uses the same test as hide, and the window gets the unhide change when no
                ' caption bit is set.
                If (style And &HC00000L) Then
                    style = style And Not &HC40000L
                    NativeMethods.SetWindowLongPtr(handle, WindowLongFlags.GWL_STYLE, style)
                Else
                    style += &HC40000L
                    NativeMethods.SetWindowLongPtr(handle, WindowLongFlags.GWL_STYLE, style)
                End If
            End If

        End If

        ' This restores the button and the title after a countdown test that ran to the end.
        If btnTest.Text = "Stop!" Then
            btnTest.Text = "Test"
            SetWindowTitle()
        End If
    End Sub

    ''' <summary>
    ''' The list is rebuilt on every open; a typed text stays. In edit mode the saved title is added
    ''' first and skipped later, so it appears only once.
    ''' </summary>
    Private Sub cbTarget_DropDown(sender As Object, e As System.EventArgs) Handles cbTarget.DropDown
        Dim typed As String = Me.cbTarget.Text
        Me.cbTarget.Items.Clear()
        Me.cbTarget.Text = ""
        Dim ActiveTitle As String = ""

        If Not AddNew Then
            ' In edit mode the saved title is read from the action at the selected grid row, which
            ' is the same index that save will overwrite.
            ActiveTitle = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ChangeDisplayStyle.WindowTitle
            cbTarget.Items.Add(ActiveTitle)
        End If

        If ActiveTitle <> "[Active window]" Then
            cbTarget.Items.Add("[Active window]")
        End If

        'get a list of visible windows
        Dim list As List(Of OpenWins)
        list = getAllVisibleWindows(True, False)

        For Each w As OpenWins In list
            ' Untitled windows are skipped, along with any window whose title matches the saved
            ' title already listed at the top.
            If w.Title <> "" And w.Title <> ActiveTitle Then cbTarget.Items.Add(w.Title)
        Next

        ' Typed text is brought back only when the user opens the list; when called from Shown the
        ' sender is Me, so the saved title or the first entry is used instead.
        If sender Is cbTarget AndAlso typed <> "" Then
            cbTarget.Text = typed
        ElseIf Not AddNew And ActiveTitle <> "" Then
            ' The text was cleared above, so setting SelectedText puts the saved title into the
            ' edit box.
            cbTarget.SelectedText = AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).ChangeDisplayStyle.WindowTitle
        Else
            ' In add mode, index 0 is "[Active window]".
            cbTarget.SelectedIndex = 0
        End If
    End Sub

    Private Sub tbTrancparency_ValueChanged(sender As Object, e As System.EventArgs) Handles tbTrancparency.ValueChanged
        ' The checkbox caption shows the raw trackbar value, not the alpha that is applied.
        cbSetTransparency.Text = "Set transparency (" & tbTrancparency.Value & ")"
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        ' Both click paths pass the item's Tag and Text to HandleComboBoxCTM, which acts on
        ' cbTarget.
        HandleComboBoxCTM(Me.cbTarget, e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' The placeholder menu is rebuilt each time it opens, as well as once in Shown.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As System.EventArgs)
        ' sender is late-bound here, so Tag and Text are resolved at run time on the clicked
        ' submenu item.
        HandleComboBoxCTM(Me.cbTarget, sender.Tag, sender.Text)
    End Sub

End Class
