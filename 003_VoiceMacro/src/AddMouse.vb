''' <summary>
''' Dialog that edits one mouse step made of any mix of move, click, scroll and return to the old
''' place. MouseAction is the shared state: before an edit the caller fills it and calls UpdateMe,
''' and for a new step the Shown handler builds a default. UpdateMe copies MouseAction into the
''' controls, and Ok builds a fresh one from them. Ok then stores it in
''' AddMacro.CurrentCommand.MacroActions, as a new last element or over the selected row, and calls
''' AddMacro.UpdateMe. EnableControls leaves only the options of the checked parts usable.
''' </summary>
Public Class AddMouse
    Public AddNew As Boolean
    Public MouseAction As Main.MouseAction

    ''' <summary>
    ''' Loads the controls from MouseAction. The buttons share one action: the first button that
    ''' has one gives it (-1 click, 1 down, 2 up).
    ''' </summary>
    Public Sub UpdateMe()
        With MouseAction
            cbMove.Checked = .Move
            txtX.Text = .Position.X
            txtY.Text = .Position.Y
            ' The position choice is one list index but is stored as three flags; if more than one
            ' is set, the first in this order wins: window 1, current 2, last set 3, otherwise 0.
            If .RelativeToWindowPos Then
                cbPosition.SelectedIndex = 1
            ElseIf .RelativeToCurrentPos Then
                cbPosition.SelectedIndex = 2
            ElseIf .RelativeToLastSetPos Then
                cbPosition.SelectedIndex = 3
            Else
                cbPosition.SelectedIndex = 0
            End If
            ' An out-of-range corner, such as -1 or one past the last item, falls back to the
            ' first item rather than letting SelectedIndex throw.
            If .RelativePosCorner >= 0 And .RelativePosCorner < cbWindowCorner.Items.Count Then cbWindowCorner.SelectedIndex = .RelativePosCorner Else cbWindowCorner.SelectedIndex = 0
            cbClick.Checked = .Click
            cbLeft.Checked = .lButton <> 0
            cbRight.Checked = .rButton <> 0
            cbMiddle.Checked = .mButton <> 0
            cbX1.Checked = .xButton1 <> 0
            cbX2.Checked = .xButton2 <> 0
            ' Worked case: lButton 0 and rButton 2 give action 2 and index 2; with no button set
            ' it stays -1 and shows as index 0.
            Dim action As Short = -1
            For Each b As Short In {.lButton, .rButton, .mButton, .xButton1, .xButton2}
                If b <> 0 Then action = b : Exit For
            Next
            cbButtonAction.SelectedIndex = If(action = 1, 1, If(action = 2, 2, 0))
            ' Clamped so a stored value outside the control's range shows as the nearest limit
            ' rather than making Value throw.
            nudClicks.Value = Math.Max(nudClicks.Minimum, Math.Min(nudClicks.Maximum, .Clicks))
            nudClickDuration.Value = Math.Max(nudClickDuration.Minimum, Math.Min(nudClickDuration.Maximum, .ClickDuration))
            cbScroll.Checked = .Scroll
            nudScrollDistance.Value = Math.Max(nudScrollDistance.Minimum, Math.Min(nudScrollDistance.Maximum, .ScrollDistance))
            cbReturn.Checked = .ReturnToOldLocation
        End With
    End Sub

    Private Sub AddMouse_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AddNew Then
            Me.Text = "Add Mouse action"
            ' A new action moves to 0,0 and clicks the left button once.
            MouseAction = New Main.MouseAction With {.Move = True, .Click = True, .lButton = -1, .Clicks = 1, .ClickDuration = 30,
                                                     .ScrollDistance = 120, .Position = New Main.TextPoint With {.X = "0", .Y = "0"}}
            UpdateMe()
        Else
            ' The caller has called UpdateMe.
            Me.Text = "Edit Mouse action"
        End If
        EnableControls()
        ' Mono's text box shows its own Cut/Copy/Paste menu, not the placeholder menu, while it
        ' has one.
        txtX.ContextMenu = Nothing
        txtY.ContextMenu = Nothing
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Nothing to do: the dialog stays open.
        If Not (cbMove.Checked Or cbClick.Checked Or cbScroll.Checked Or cbReturn.Checked) Then Exit Sub
        ' Positions may also hold variables, so only empty ones are refused.
        If cbMove.Checked And (txtX.Text.Trim = "" Or txtY.Text.Trim = "") Then Exit Sub

        ' Every checked button gets this same action and unchecked ones get 0, which is why
        ' UpdateMe can read the action back from the first nonzero button.
        Dim action As Short = If(cbButtonAction.SelectedIndex = 1, 1, If(cbButtonAction.SelectedIndex = 2, 2, -1))
        ' A new structure, so nothing from the edited action survives besides what the controls
        ' hold.
        MouseAction = New Main.MouseAction
        With MouseAction
            .Move = cbMove.Checked
            .Position.X = txtX.Text.Trim
            .Position.Y = txtY.Text.Trim
            .RelativeToWindowPos = cbPosition.SelectedIndex = 1
            .RelativeToCurrentPos = cbPosition.SelectedIndex = 2
            .RelativeToLastSetPos = cbPosition.SelectedIndex = 3
            .RelativePosCorner = CShort(cbWindowCorner.SelectedIndex)
            .Click = cbClick.Checked
            .lButton = If(cbLeft.Checked, action, 0)
            .rButton = If(cbRight.Checked, action, 0)
            .mButton = If(cbMiddle.Checked, action, 0)
            .xButton1 = If(cbX1.Checked, action, 0)
            .xButton2 = If(cbX2.Checked, action, 0)
            .Clicks = nudClicks.Value
            .ClickDuration = nudClickDuration.Value
            .Scroll = cbScroll.Checked
            .ScrollDistance = nudScrollDistance.Value
            .ReturnToOldLocation = cbReturn.Checked
        End With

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
        ' When editing, only Mouse and MacroType of the selected row are replaced; its other
        ' fields stay as they were.
        AddMacro.CurrentCommand.MacroActions(index).Mouse = MouseAction
        AddMacro.CurrentCommand.MacroActions(index).MacroType = Main.MacroType.Mouse
        AddMacro.UpdateMe(AddNew, False)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub EnableControls() Handles cbMove.CheckedChanged, cbClick.CheckedChanged, cbScroll.CheckedChanged, cbPosition.SelectedIndexChanged
        txtX.Enabled = cbMove.Checked
        txtY.Enabled = cbMove.Checked
        cbPosition.Enabled = cbMove.Checked
        ' The corner applies only to positions relative to the window, index 1.
        cbWindowCorner.Enabled = cbMove.Checked And cbPosition.SelectedIndex = 1
        For Each c As Control In {cbLeft, cbRight, cbMiddle, cbX1, cbX2, cbButtonAction, nudClicks, nudClickDuration}
            c.Enabled = cbClick.Checked
        Next
        nudScrollDistance.Enabled = cbScroll.Checked
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        HandleTextBoxCTM(ActiveTextBox(), e.ClickedItem.Tag, e.ClickedItem.Text)
    End Sub

    Private Sub PlaceHoldersSubMenu_clicked(sender As Object, e As EventArgs)
        HandleTextBoxCTM(ActiveTextBox(), sender.Tag, sender.Text)
    End Sub

    Private Function ActiveTextBox() As TextBox
        ' One menu serves both boxes: it inserts into the box it was opened on, and any other
        ' source counts as txtX.
        If ctmPlaceHolders.SourceControl Is txtY Then Return txtY
        Return txtX
    End Function

    Private Sub ctmPlaceHolders_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' Cleared and refilled on each opening so entries are never doubled.
        ctmPlaceHolders.Items.Clear()
        FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub
End Class
