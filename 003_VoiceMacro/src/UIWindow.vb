''' <summary>
''' A design surface whose panel holds the controls being edited; it passes mouse and key input to a
''' controlHandler and keeps the AddShowUI property grid and control list in step. Load must create
''' worker before BindControls, which wraps each panel child and binds worker to AddShowUI. canClose
''' blocks closing while False, and once True it stops clicks, resizes and moves from touching the
''' editor. Tab steps the selection in cbControls, wrapping from the last entry to the first.
''' </summary>
Public Class UIWindow
    Public worker As controlHandler

    Public canClose As Boolean = False

    Private Sub UIWindow_Load(sender As Object, e As EventArgs) Handles Me.Load
        worker = New controlHandler
    End Sub

    Private Sub ctrlsPanel_MouseDown(sender As Object, e As MouseEventArgs) Handles ctrlsPanel.MouseDown
        ' A click on a disabled control reaches the panel instead, so the control under the cursor
        ' is looked up and handed to worker.
        Dim disabledControl As Control = FindControlAtCursor(Me)
        If disabledControl IsNot Nothing AndAlso Not disabledControl.Enabled Then
            worker.mControl_mousedown(disabledControl, Nothing)
        Else
            If canClose Then Return
            ' The tag is set only for the deselectAll call and cleared right after, so code
            ' reading it can tell this change from a user's.
            AddShowUI.cbControls.Tag = "nouser"
            worker.deselectAll(True)
            AddShowUI.cbControls.Tag = Nothing
            Me.Invalidate()
        End If
    End Sub

    Public Sub BindControls()
        ' Existing bindings are dropped first, so the list is rebuilt from the panel's current
        ' children only.
        If worker Is Nothing = False Then worker.unbindControls()
        For Each ctrl As Control In ctrlsPanel.Controls
            worker.boundControls.Add(New controlHandler.boundControl(ctrlsPanel, ctrl))
        Next


        worker.bindControls(AddShowUI.PropGrid, AddShowUI.cbControls, AddShowUI)
    End Sub

    Private Sub UIWindow_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If canClose Then Return
        AddShowUI.PropGrid.Refresh()
    End Sub

    Private Sub UIWindow_Move(sender As Object, e As EventArgs) Handles Me.Move
        If Me.Visible = False Or canClose = True Then Return
        AddShowUI.PropGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Every key is marked handled; Delete deletes through AddShowUI, and any other key goes to
    ''' KeyMove.
    ''' </summary>
    Private Sub UIWindow_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            e.SuppressKeyPress = True
            AddShowUI.btnDelete_Click(Me, Nothing)
            Return
        Else
            e.Handled = True
            e.SuppressKeyPress = True
            worker.KeyMove(sender, e)
        End If
    End Sub

    Private Sub UIWindow_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The form is never closed by the user; only code that first sets canClose can close it.
        If canClose = False Then e.Cancel = True
    End Sub

    Private Sub UIWindow_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(19) Then
            If AddShowUI.cbControls.SelectedIndex = AddShowUI.cbControls.Items.Count - 1 Then
                AddShowUI.cbControls.SelectedIndex = 0
            Else
                AddShowUI.cbControls.SelectedIndex += 1
            End If
        End If
    End Sub

    Private Sub UIWindow_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles MyBase.PreviewKeyDown
        If e.KeyCode = Keys.Tab Then
            If AddShowUI.cbControls.SelectedIndex = AddShowUI.cbControls.Items.Count - 1 Then
                AddShowUI.cbControls.SelectedIndex = 0
            Else
                AddShowUI.cbControls.SelectedIndex += 1
            End If
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' WParam is the bare key code, so Shift+Tab also cycles. Tab and the arrow keys skip the
        ' base call, which keeps focus from moving, and arrows then reach KeyDown.
        Select Case CType(msg.WParam.ToInt32(), Keys)
            Case Keys.Tab
                If AddShowUI.cbControls.SelectedIndex = AddShowUI.cbControls.Items.Count - 1 Then
                    AddShowUI.cbControls.SelectedIndex = 0
                Else
                    AddShowUI.cbControls.SelectedIndex += 1
                End If
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
            Case Else


                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function

    Public Shared Function FindControlAtCursor(form As Form) As Control
        Dim pos As Point = Cursor.Position
        ' Bounds is in screen coordinates, so the raw cursor is tested first and converted to
        ' client coordinates only for the search.
        Return If(form.Bounds.Contains(pos), FindControlAtPoint(form, form.PointToClient(pos)), Nothing)
    End Function

    Public Shared Function FindControlAtPoint(container As Control, pos As Point) As Control
        ' Returns the deepest visible control under the point, or Nothing. The point is shifted
        ' into each child's coordinates, e.g. (50,40) in a child at (30,20) becomes (20,20).
        For Each child As Control In container.Controls
            If Not child.Visible OrElse Not child.Bounds.Contains(pos) Then Continue For
            Dim deeper As Control = FindControlAtPoint(child, New Point(pos.X - child.Left, pos.Y - child.Top))
            Return If(deeper, child)
        Next
        Return Nothing
    End Function

End Class
