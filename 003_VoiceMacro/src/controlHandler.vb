' Turns a set of controls into a design surface where each control can be selected, moved and
' resized with the mouse or arrow keys. bindControls hooks mouse, paint, move and resize events on
' every bound control. A left press selects a control, shows it in the property grid and the
' control list, and builds a dotted border, eight resize handles and a move square on the
' control's parent. Every later move, resize or repaint of the selected control rebuilds the
' border and repositions the handles. deselectAll tears that overlay down and selects the
' containing window again.
Imports System.ComponentModel
Imports System.CodeDom
Imports VoiceMacro.ControlHelpers
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class controlHandler
    ''' <summary>
    ''' Midpoints of the selected control's edges, rewritten on every GetLocations call and used to
    ''' centre the middle handles.
    ''' </summary>
    Private horizontalMidPoint As Integer
    Private verticalMidPoint As Integer
    ''' <summary>
    ''' Nine overlay positions from GetLocations. Indexes 0 to 7 run clockwise from the top-left
    ''' corner to match pb and sizeCursor, and index 8 is the move square.
    ''' </summary>
    Private locations As Point()

    ''' <summary>
    ''' Supplied by bindControls; every selection, drag and key move refreshes this grid.
    ''' </summary>
    Protected propgrid As FilteredPropertyGrid
    Protected controlcb As ComboBox
    Protected toolbox As AddShowUI

    ''' <summary>
    ''' The selected control; Nothing means no overlay is shown, and several handlers return early
    ''' on that.
    ''' </summary>
    Private activeControl As Control = Nothing
    ''' <summary>
    ''' Container that receives the border and handle boxes, taken from the selected control's
    ''' boundControl entry.
    ''' </summary>
    Private activeControlParent As Control = Nothing

    ''' <summary>
    ''' Pairs a designable control with the container its selection overlay is added to.
    ''' </summary>
    Public Structure boundControl
        Public mControl As Control
        Public mParent As Control
        Public Sub New(ByVal parent As Control, ByVal control As Control)
            mParent = parent
            mControl = control
        End Sub
    End Structure

    ''' <summary>
    ''' Controls must be added here before bindControls runs, since only the entries present at that
    ''' moment get their handlers.
    ''' </summary>
    Private _boundControls As New List(Of boundControl)
    Public ReadOnly Property boundControls() As List(Of boundControl)
        Get
            Return _boundControls
        End Get
    End Property

    ''' <summary>
    ''' Selected control's bounds grown by one pixel on each side; the four border boxes are placed
    ''' and sized from it.
    ''' </summary>
    Private _boundingRectangle As Rectangle
    Public Property boundingRectangle() As Rectangle
        Get
            Return _boundingRectangle
        End Get
        Set(ByVal value As Rectangle)
            _boundingRectangle = value
        End Set
    End Property

    ''' <summary>
    ''' When False, deselectAll keeps the current selection and overlay and only does the optional
    ''' property grid refresh.
    ''' </summary>
    Private _canDeselect As Boolean = True
    Public Property canDeselect As Boolean
        Get
            Return _canDeselect
        End Get
        Set(value As Boolean)
            _canDeselect = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the property grid, control list and toolbox, then wires every bound control to this
    ''' class's handlers. A second call without unbindControls in between attaches each handler
    ''' twice.
    ''' </summary>
    Public Sub bindControls(ByRef pgrid As FilteredPropertyGrid, ByRef ctrlcb As ComboBox, ByRef toolb As AddShowUI)
        propgrid = pgrid
        controlcb = ctrlcb
        toolbox = toolb

        For x As Integer = 0 To _boundControls.Count - 1
            Dim ctrl = _boundControls.Item(x).mControl
            AddHandler ctrl.MouseUp, New MouseEventHandler(AddressOf mControl_mouseup)
            AddHandler ctrl.MouseDown, New MouseEventHandler(AddressOf mControl_mousedown)
            AddHandler ctrl.Paint, New PaintEventHandler(AddressOf mControl_Paint)
            AddHandler ctrl.Resize, New EventHandler(AddressOf mControl_Resize)
            AddHandler ctrl.Move, New EventHandler(AddressOf mControl_Move)
            AddHandler ctrl.MouseMove, New MouseEventHandler(AddressOf ctmove_mousemove)

            Dim parent = _boundControls.Item(x).mParent
            ' Each control gets its own new menu, so right-clicking any bound control offers the
            ' same two z-order commands.
            AddContextMenu(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' Detaching with freshly built delegates still works, because VB delegate equality compares
    ''' the target method and instance.
    ''' </summary>
    Public Sub unbindControls()

        For x As Integer = 0 To _boundControls.Count - 1
            Dim ctrl = _boundControls.Item(x).mControl
            RemoveHandler ctrl.MouseUp, New MouseEventHandler(AddressOf mControl_mouseup)
            RemoveHandler ctrl.MouseDown, New MouseEventHandler(AddressOf mControl_mousedown)
            RemoveHandler ctrl.Paint, New PaintEventHandler(AddressOf mControl_Paint)
            RemoveHandler ctrl.Resize, New EventHandler(AddressOf mControl_Resize)
            RemoveHandler ctrl.Move, New EventHandler(AddressOf mControl_Move)
            RemoveHandler ctrl.MouseMove, New MouseEventHandler(AddressOf ctmove_mousemove)
        Next

        ' Replaces the list instead of clearing it, so a reference obtained earlier through
        ' boundControls keeps the old entries.
        _boundControls = New List(Of boundControl)
    End Sub

    ''' <summary>
    ''' Builds a two-item menu: item 0 brings the selected control to the front and item 1 sends it
    ''' to the back. deselectAll relies on that order when detaching handlers from the move square's
    ''' menu.
    ''' </summary>
    Private Sub AddContextMenu(ByRef pb As Control)

        'Add contextmenu
        Dim newctmPbCtrl As New ContextMenuStrip
        Dim menuItemPbCtrl As New ToolStripMenuItem
        Dim menuItemPbCtrlBack As New ToolStripMenuItem

        menuItemPbCtrlBack.Name = "BringToBackToolStripMenuItem"
        menuItemPbCtrlBack.Size = New Size(152, 22)
        menuItemPbCtrlBack.Text = "Send to back"
        AddHandler menuItemPbCtrlBack.Click, New EventHandler(AddressOf SendToBack)
        menuItemPbCtrl.Name = "BringToFrontToolStripMenuItem"
        menuItemPbCtrl.Size = New Size(152, 22)
        menuItemPbCtrl.Text = "Bring to front"
        AddHandler menuItemPbCtrl.Click, New EventHandler(AddressOf BringToFront)

        newctmPbCtrl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {menuItemPbCtrl, menuItemPbCtrlBack})
        newctmPbCtrl.Name = "ctmControl"
        newctmPbCtrl.Size = New Size(139, 48)

        pb.ContextMenuStrip = newctmPbCtrl
    End Sub

    ''' <summary>
    ''' Clears the move flag because the click ends any move-square drag. It then raises all nine
    ''' overlay boxes again, so handles stay above the control just brought forward.
    ''' </summary>
    Private Sub BringToFront(sender As Object, e As EventArgs)
        mouseOnMove = False
        activeControl.BringToFront()
        For i As Integer = 0 To 8
            If Not pb(i) Is Nothing Then pb(i).BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' Only the control is sent back; the overlay boxes keep their place in the z-order.
    ''' </summary>
    Private Sub SendToBack(sender As Object, e As EventArgs)
        mouseOnMove = False
        activeControl.SendToBack()
    End Sub

    ''' <summary>
    ''' Disposes the border, handles and move square and clears the selection. With dorefresh True
    ''' it also shows the container above the first bound control's parent in the property grid and
    ''' selects the window in the control list.
    ''' </summary>
    Public Sub deselectAll(Optional dorefresh As Boolean = True)
        If Not activeControl Is Nothing And canDeselect Then
            If Not activeControl.ContextMenu Is Nothing Then
                RemoveHandler activeControl.ContextMenu.MenuItems(0).Click, New EventHandler(AddressOf SendToBack)
                RemoveHandler activeControl.ContextMenu.MenuItems(1).Click, New EventHandler(AddressOf BringToFront)
                activeControl.ContextMenu.Dispose()
            End If

            activeControl = Nothing
            ' Assigning Nothing to a Rectangle gives the empty rectangle, with zero location and
            ' size.
            boundingRectangle = Nothing

            ' Resize handles have only the three mouse handlers, unlike the move square, so they
            ' are detached and disposed separately.
            For i As Integer = 0 To 7
                If Not pb(i) Is Nothing Then
                    RemoveHandler pb(i).MouseDown, New MouseEventHandler(AddressOf pbsMouseDown)
                    RemoveHandler pb(i).MouseUp, New MouseEventHandler(AddressOf pbsMouseUp)
                    RemoveHandler pb(i).MouseMove, New MouseEventHandler(AddressOf pbsMouseMove)
                    pb(i).Dispose()
                End If
            Next

            ' The move square also carries a context menu whose click handlers are detached before
            ' the menu is disposed.
            If Not pb(8) Is Nothing Then
                RemoveHandler pb(8).MouseDown, New MouseEventHandler(AddressOf move_mousedown)
                RemoveHandler pb(8).MouseMove, New MouseEventHandler(AddressOf move_mousemove)
                RemoveHandler pb(8).MouseUp, New MouseEventHandler(AddressOf pbsMouseUp)

                If Not pb(8).ContextMenuStrip Is Nothing Then
                    RemoveHandler pb(8).ContextMenuStrip.Items(0).Click, New EventHandler(AddressOf BringToFront)
                    RemoveHandler pb(8).ContextMenuStrip.Items(1).Click, New EventHandler(AddressOf SendToBack)
                    pb(8).ContextMenuStrip.Dispose()
                End If

                If Not pb(8).ContextMenu Is Nothing Then pb(8).ContextMenu.Dispose()
                pb(8).Dispose()
            End If

            ' Border bitmaps are disposed before their boxes because each box holds a bitmap
            ' created for it.
            For i As Integer = 0 To 3
                If Not pbl(i) Is Nothing AndAlso Not pbl(i).Image Is Nothing Then pbl(i).Image.Dispose()
                If Not pbl(i) Is Nothing Then pbl(i).Dispose()
            Next
        End If

        ' A call with dorefresh False leaves the property grid and control list as they are.
        If Not dorefresh Then Return

        If boundControls.Count > 0 Then propgrid.SelectedObject = boundControls(0).mParent.Parent

        If Not propgrid Is Nothing Then
            propgrid.Refresh()
            SetActiveItem(My.Forms.UIWindow)
        End If
    End Sub

    ''' <summary>
    ''' Windows hit-test codes. HTTOPLEFT to HTLEFT tag the eight handles so pbsMouseMove knows
    ''' which edges to drag. HTBOTTOM (15) and HTLEFT (10) are also used as pixel sizes and offsets
    ''' for the move square.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = 161
    Private Const HTBOTTOM As Integer = 15
    Private Const HTBOTTOMLEFT As Integer = 16
    Private Const HTBOTTOMRIGHT As Integer = 17
    Private Const HTCAPTION As Integer = 2
    Private Const HTLEFT As Integer = 10
    Private Const HTRIGHT As Integer = 11
    Private Const HTTOP As Integer = 12
    Private Const HTTOPLEFT As Integer = 13
    Private Const HTTOPRIGHT As Integer = 14
    Private Const HTBORDER As Integer = 18

    ''' <summary>
    ''' Border boxes: 0 left, 1 top, 2 right, 3 bottom. Only indexes 0 to 3 are ever filled.
    ''' </summary>
    Private pbl(4) As PictureBox 'border
    ''' <summary>
    ''' Indexes 0 to 7 are resize handles in the order of sizeCursor and the handles array in
    ''' addDragHandles; index 8 is the move square.
    ''' </summary>
    Private pb(8) As PictureBox
    ''' <summary>
    ''' Cursor for each handle index: opposite corners share the diagonal cursors, and top and
    ''' bottom share the vertical one.
    ''' </summary>
    Private sizeCursor() As Cursor = {Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, Cursors.SizeWE, _
                                      Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, Cursors.SizeWE}
    ''' <summary>
    ''' True between a left press on a resize handle and the release; pbsMouseMove resizes only
    ''' while it is set.
    ''' </summary>
    Private mouseOnHandle As Boolean = False
    ''' <summary>
    ''' Move-square drag flag, paired with mouseDownTime.
    ''' </summary>
    Private mouseOnMove As Boolean = False
    ''' <summary>
    ''' Drag flag for grabbing the control itself, set in mControl_mousedown.
    ''' </summary>
    Private ctmouseOnMove As Boolean = False
    ''' <summary>
    ''' Cursor offset from the control's top-left at the moment of the press, so a body drag keeps
    ''' the grabbed point under the cursor.
    ''' </summary>
    Private ctmouseMoveInitPoint As Point
    ''' <summary>
    ''' DateTime ticks (100 ns units) at the press; moves begin only 5,000,000 ticks (half a second)
    ''' later.
    ''' </summary>
    Private mouseDownTime As Long
    Private ctmouseDownTime As Long

    ''' <summary>
    ''' Builds the overlay for activeControl on activeControlParent. boundingRectangle and locations
    ''' must already be current, as mControl_mousedown ensures by calling GetLocations and
    ''' drawBoundingRectangle first.
    ''' </summary>
    Private Sub addDragHandles()

        Dim [handles] As Integer() = {HTTOPLEFT, HTTOP, HTTOPRIGHT, HTRIGHT, HTBOTTOMRIGHT, HTBOTTOM, HTBOTTOMLEFT, HTLEFT}
        Dim aPen As New Pen(Color.Black, 1)
        aPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

        Dim img As Bitmap = Nothing
        Dim g As Graphics
        ' Each border box is one pixel thick and holds a bitmap with a dotted line the full length
        ' of its side. For bounds (10,20,100,30), the rectangle is (9,19,102,32), so the right
        ' line sits at x 111 and the bottom line at y 51.
        For u As Integer = 0 To 3
            pbl(u) = New PictureBox
            With pbl(u)
                .BackColor = Color.Transparent
                .BringToFront()
                activeControlParent.Controls.Add(pbl(u))

                Select Case u
                    Case Is = 0
                        .Size = New Size(1, boundingRectangle.Height)
                        .BorderStyle = BorderStyle.None
                        .Location = New Point(boundingRectangle.Left, boundingRectangle.Top)
                        img = New Bitmap(1, boundingRectangle.Height)
                        g = Graphics.FromImage(img)
                        g.DrawLine(aPen, 0, 0, 0, boundingRectangle.Height)
                    Case Is = 1
                        .Size = New Size(boundingRectangle.Width, 1)
                        .BorderStyle = BorderStyle.None
                        .Location = New Point(boundingRectangle.Left, boundingRectangle.Top)
                        img = New Bitmap(boundingRectangle.Width, 1)
                        g = Graphics.FromImage(img)
                        g.DrawLine(aPen, 0, 0, boundingRectangle.Width, 0)
                    Case Is = 2
                        .Size = New Size(1, boundingRectangle.Height)
                        .BorderStyle = BorderStyle.None
                        .Location = New Point(boundingRectangle.Right, boundingRectangle.Top)
                        img = New Bitmap(1, boundingRectangle.Height)
                        g = Graphics.FromImage(img)
                        g.DrawLine(aPen, 0, 0, 0, boundingRectangle.Height)
                    Case Is = 3
                        .Size = New Size(boundingRectangle.Width, 1)
                        .BorderStyle = BorderStyle.None
                        .Location = New Point(boundingRectangle.Left, boundingRectangle.Bottom)
                        img = New Bitmap(boundingRectangle.Width, 1)
                        g = Graphics.FromImage(img)
                        g.DrawLine(aPen, 0, 0, boundingRectangle.Width, 0)
                End Select

                ' The Graphics is released once the line is drawn, while the bitmap stays with the
                ' box until deselection or a resize replaces it.
                .Image = img
                g.Dispose()
            End With
        Next
        aPen.Dispose()

        Dim mType As Type = activeControl.GetType
        For i As Integer = 1 To 8
            ' Auto-sized controls, other than panels and those whose tag mode is WidthOnlyOnTrue,
            ' get no resize handles at all and keep only the move square.
            Dim multiSize As Boolean = (activeControl.AutoSize AndAlso DirectCast(activeControl.Tag, AddShowUI.ControlTag).AutoSizeMode <> "WidthOnlyOnTrue" AndAlso mType.Name <> "Panel")
            If multiSize Then Continue For
            ' Auto-sized combo boxes, date pickers, numeric spinners and track bars, plus
            ' single-line text boxes, may only change width.
            Dim SingleSize As Boolean = ((mType.Name = "ComboBox" OrElse mType.Name = "DateTimePicker" OrElse mType.Name = "NumericUpDown" OrElse mType.Name = "TrackBar") And activeControl.AutoSize) _
                                            OrElse ((mType.Name = "TextBox" AndAlso Not DirectCast(activeControl, TextBox).Multiline) AndAlso mType.Name <> "Panel")
            If SingleSize Then
                ' Skips every corner and the top and bottom handles, leaving index 3 (right) and
                ' index 7 (left).
                Dim isSize = (i = 1 Or i = 2 Or i = 3 Or i = 5 Or i = 6 Or i = 7)
                If isSize Then Continue For
            End If
            ' Handle boxes are 7 pixels square, matching the -4 and -3 offsets in GetLocations
            ' that centre them on edges and midpoints.
            pb(i - 1) = New PictureBox
            With pb(i - 1)
                .BackColor = Color.White
                .Size = New Size(7, 7)
                .BorderStyle = BorderStyle.FixedSingle
                .Location = locations(i - 1)
                .Cursor = sizeCursor(i - 1)
                ' The hit-test code in Tag is how pbsMouseMove tells which edges a drag changes.
                .Tag = [handles](i - 1)
                activeControlParent.Controls.Add(pb(i - 1))
                .BringToFront()
                AddHandler .MouseDown, New MouseEventHandler(AddressOf pbsMouseDown)
                AddHandler .MouseUp, New MouseEventHandler(AddressOf pbsMouseUp)
                AddHandler .MouseMove, New MouseEventHandler(AddressOf pbsMouseMove)
            End With
        Next

        'The move square
        pb(8) = New PictureBox
        ' The move square is 15 by 15 (the value of HTBOTTOM) and has its own context menu, so
        ' z-order commands still work when it covers the control.
        With pb(8)
            pb(8).Size = New Size(HTBOTTOM, HTBOTTOM)
            pb(8).BorderStyle = BorderStyle.None
            pb(8).Location = locations(8)
            pb(8).Cursor = Cursors.SizeAll
            pb(8).Image = My.Resources.move
            activeControlParent.Controls.Add(pb(8))
            pb(8).BringToFront()
            AddContextMenu(pb(8))
            AddHandler pb(8).MouseDown, New MouseEventHandler(AddressOf move_mousedown)
            AddHandler pb(8).MouseMove, New MouseEventHandler(AddressOf move_mousemove)
            AddHandler pb(8).MouseUp, New MouseEventHandler(AddressOf pbsMouseUp)
        End With
    End Sub

    ''' <summary>
    ''' Only a left press starts a resize; a right press leaves the flag unset so the handle does
    ''' not drag.
    ''' </summary>
    Private Sub pbsMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        mouseOnHandle = True
    End Sub

    ''' <summary>
    ''' Shared by resize handles and the move square: it ends both drags and restores the cursors
    ''' that pbsMouseMove or move_mousemove may have set to No.
    ''' </summary>
    Private Sub pbsMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        mouseOnHandle = False
        mouseOnMove = False
        ResetCursor()
        pb(8).Cursor = Cursors.SizeAll
        ' A list box's integral height is switched off during a resize so its height follows the
        ' mouse exactly, and turned back on here at the end.
        If activeControl.GetType.Name = "ListBox" Then CType(activeControl, ListBox).IntegralHeight = True
    End Sub

    ''' <summary>
    ''' Restores each handle's own resize cursor from sizeCursor by index.
    ''' </summary>
    Private Sub ResetCursor()
        For i As Integer = 0 To 7
            If Not pb(i) Is Nothing Then pb(i).Cursor = sizeCursor(i)
        Next
    End Sub

    ''' <summary>
    ''' Resizes activeControl from the dragged handle. The sender's position plus e.X and e.Y gives
    ''' the cursor's location in the parent's coordinates.
    ''' </summary>
    Private Sub pbsMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not mouseOnHandle Then Exit Sub
        ' If the screen cursor leaves the window's client area, allowing for the frame width and a
        ' few pixels of slack, the handle shows No and the resize pauses until it comes back.
        If Cursor.Position.X() < My.Forms.UIWindow.Left + (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width - 5) _
        Or (Cursor.Position.X() > My.Forms.UIWindow.Right - (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width) + 5) _
        Or (Cursor.Position.Y() < My.Forms.UIWindow.Top + (My.Forms.UIWindow.Height - My.Forms.UIWindow.ClientRectangle.Height) - 2) _
        Or (Cursor.Position.Y() > My.Forms.UIWindow.Bottom - 2) Then
            sender.Cursor = Cursors.No
            Return
        Else
            ResetCursor()
        End If

        ' Tag holds the hit-test code set in addDragHandles.
        Dim handle As Object = sender.Tag

        If handle = HTTOPLEFT Then
            If activeControl.GetType.Name = "ListBox" Then CType(activeControl, ListBox).IntegralHeight = False
            ' For edges on the top or left, the new edge is the snapped cursor position and the
            ' size is the fixed opposite edge minus it. With Right 150 and the cursor at x 30,
            ' Left becomes 30 and Width 120.
            activeControl.SetBounds(SnapTo(sender.left + e.X()), SnapTo(sender.top + e.Y()), SnapTo(activeControl.Right - SnapTo(sender.left + e.X())), SnapTo(activeControl.Bottom - SnapTo(sender.top + e.Y())))
        ElseIf handle = HTTOP Then
            If activeControl.GetType.Name = "ListBox" Then CType(activeControl, ListBox).IntegralHeight = False
            activeControl.SetBounds(activeControl.Left, SnapTo(sender.top + e.Y()), activeControl.Width, SnapTo(activeControl.Bottom - SnapTo(sender.top + e.Y())))
        ElseIf handle = HTTOPRIGHT Then
            If activeControl.GetType.Name = "ListBox" Then CType(activeControl, ListBox).IntegralHeight = False
            ' For edges on the right or bottom, the size is the cursor position minus the
            ' control's own Left or Top, so the top-left stays fixed unless the top edge is also
            ' dragged.
            activeControl.SetBounds(activeControl.Left, SnapTo(sender.top + e.Y()), SnapTo(sender.Left - activeControl.Left + e.X()), SnapTo(activeControl.Bottom - SnapTo(sender.top + e.Y())))
        ElseIf handle = HTRIGHT Then
            activeControl.Width = SnapTo(sender.Left - activeControl.Left + e.X())
        ElseIf handle = HTBOTTOMRIGHT Then
            activeControl.Width = SnapTo(sender.Left - activeControl.Left + e.X())
            activeControl.Height = SnapTo(sender.top - activeControl.Top + e.Y())
        ElseIf handle = HTBOTTOM Then
            activeControl.Height = SnapTo(sender.top - activeControl.Top + e.Y())
        ElseIf handle = HTBOTTOMLEFT Then
            activeControl.SetBounds(SnapTo(sender.left + e.X()), activeControl.Top, SnapTo(activeControl.Right - SnapTo(sender.left + e.X())), SnapTo(sender.top - activeControl.Top + e.Y()))
        ElseIf handle = HTLEFT Then
            activeControl.SetBounds(SnapTo(sender.left + e.X()), activeControl.Top, SnapTo(activeControl.Right - SnapTo(sender.left + e.X())), activeControl.Height)
        End If

        ' Refreshing the parent repaints the control, and its Paint handler then moves the border
        ' and handles to the new bounds.
        activeControl.Parent.Refresh()
        propgrid.Refresh()

        ' GetCapture returns 0 when no window holds the mouse capture, so a release missed outside
        ' the handle still ends the resize.
        If GetCapture = 0 Then
            mouseOnHandle = False
        End If
    End Sub

    ''' <summary>
    ''' Snaps one coordinate to the 5-pixel move grid when snapping is on: 47 becomes 45 and 48
    ''' becomes 50. With snapping off, the value is returned as given.
    ''' </summary>
    Private Function SnapTo(ByVal xy As Integer) As Integer
        If Not toolbox.cbSnapToGrid.Checked Then Return xy
        Dim vec2 As New Point
        vec2.X = xy
        vec2 = SnapToGrid(vec2, SnapMode.Move)
        Return vec2.X
    End Function

    ''' <summary>
    ''' Keeps the overlay in step with the selected control. It moves the four border boxes to
    ''' boundingRectangle and then moves every existing handle to fresh GetLocations points.
    ''' </summary>
    Private Sub paintresize()

        Dim aPen As New Pen(Color.Black, 1)
        aPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

        For u As Integer = 0 To 3
            Dim pBox = pbl(u)
            If pbl(u) Is Nothing Then Continue For
            pBox.BringToFront()
            Dim sz As Size = pBox.Size
            Select Case u
                Case Is = 0
                    pBox.Size = New Size(1, boundingRectangle.Height)
                    pBox.Location = New Point(boundingRectangle.Left, boundingRectangle.Top)
                    ' A new dotted bitmap is drawn only when the box's size changed, and the old
                    ' one is disposed after it is replaced so the box never shows a disposed
                    ' image.
                    If sz <> pBox.Size Then
                        Dim img As New Bitmap(1, boundingRectangle.Height)
                        Dim g = Graphics.FromImage(img)
                        g.DrawLine(aPen, 0, 0, 0, boundingRectangle.Height)
                        g.Dispose()
                        Dim oldImg = pBox.Image
                        pBox.Image = img
                        If Not oldImg Is Nothing Then oldImg.Dispose()
                    End If
                Case Is = 1
                    pBox.Size = New Size(boundingRectangle.Width, 1)
                    pBox.Location = New Point(boundingRectangle.Left, boundingRectangle.Top)
                    If sz <> pBox.Size Then
                        Dim img As New Bitmap(boundingRectangle.Width, 1)
                        Dim g = Graphics.FromImage(img)
                        g.DrawLine(aPen, 0, 0, boundingRectangle.Width, 0)
                        g.Dispose()
                        Dim oldImg = pBox.Image
                        pBox.Image = img
                        If Not oldImg Is Nothing Then oldImg.Dispose()
                    End If
                Case Is = 2
                    pBox.Size = New Size(1, boundingRectangle.Height)
                    pBox.Location = New Point(boundingRectangle.Right, boundingRectangle.Top)
                    If sz <> pBox.Size Then
                        Dim img As New Bitmap(1, boundingRectangle.Height)
                        Dim g = Graphics.FromImage(img)
                        g.DrawLine(aPen, 0, 0, 0, boundingRectangle.Height)
                        g.Dispose()
                        Dim oldImg = pBox.Image
                        pBox.Image = img
                        If Not oldImg Is Nothing Then oldImg.Dispose()
                    End If
                Case Is = 3
                    pBox.Size = New Size(boundingRectangle.Width, 1)
                    pBox.Location = New Point(boundingRectangle.Left, boundingRectangle.Bottom)
                    If sz <> pBox.Size Then
                        Dim img As New Bitmap(boundingRectangle.Width, 1)
                        Dim g = Graphics.FromImage(img)
                        g.DrawLine(aPen, 0, 0, boundingRectangle.Width, 0)
                        g.Dispose()
                        Dim oldImg = pBox.Image
                        pBox.Image = img
                        If Not oldImg Is Nothing Then oldImg.Dispose()
                    End If
            End Select
            pBox = Nothing
        Next
        aPen.Dispose()

        ' Handles skipped for auto-sized controls stay Nothing and are simply not moved.
        locations = GetLocations(activeControl)
        For i As Integer = 0 To 8
            If Not pb(i) Is Nothing Then
                pb(i).Location = locations(i)
                pb(i).BringToFront()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Records the press time so move_mousemove can ignore the first half second and brief clicks
    ''' do not move the control.
    ''' </summary>
    Private Sub move_mousedown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        mouseOnMove = True
        mouseDownTime = Now().Ticks
    End Sub

    ''' <summary>
    ''' Moves activeControl by the move square after a half-second hold, placing it from the screen
    ''' cursor position.
    ''' </summary>
    Private Sub move_mousemove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not mouseOnMove Then Exit Sub
        ' Ticks are 100 ns, so 5,000,000 ticks is half a second.
        If Now.Ticks - mouseDownTime < 5000000 Then Exit Sub

        ' Outside the client area, allowing for the frame and 8 pixels at the top and bottom, the
        ' square shows No and the control is not moved.
        If Cursor.Position.X() < My.Forms.UIWindow.Left + (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width - 5) _
        Or (Cursor.Position.X() > My.Forms.UIWindow.Right - (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width)) _
        Or (Cursor.Position.Y() < My.Forms.UIWindow.Top + (My.Forms.UIWindow.Height - My.Forms.UIWindow.ClientRectangle.Height) - 8) _
        Or (Cursor.Position.Y() > My.Forms.UIWindow.Bottom - 8) Then
            pb(8).Cursor = Cursors.No
            Exit Sub
        Else
            pb(8).Cursor = Cursors.SizeAll
        End If

        Dim pnt As New Point
        ' Converts the screen cursor to client coordinates by removing the window position and
        ' frame size. It then offsets by -10 (HTLEFT) and +9 (HTBOTTOM minus 6), so the move
        ' square, drawn at Left+9, Top-10, lands just under the cursor.
        pnt.X = Cursor.Position.X() - My.Forms.UIWindow.Left - (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width) - HTLEFT
        pnt.Y = Cursor.Position.Y() - My.Forms.UIWindow.Top - (My.Forms.UIWindow.Height - My.Forms.UIWindow.ClientRectangle.Height) + HTBOTTOM - 6
        If toolbox.cbSnapToGrid.Checked Then pnt = SnapToGrid(pnt, SnapMode.Move)

        activeControl.Left = pnt.X
        activeControl.Top = pnt.Y

        activeControl.Parent.Refresh()
        propgrid.Refresh()

        ' If the release happened where this box cannot see it, the lost capture ends the drag and
        ' the handles are raised above the moved control.
        If GetCapture = 0 Then
            mouseOnMove = False

            For i As Integer = 0 To 8
                If Not pb(i) Is Nothing Then
                    pb(i).BringToFront()
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Drags the selected control by its body, keeping the point grabbed at mousedown under the
    ''' cursor.
    ''' </summary>
    Private Sub ctmove_mousemove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If activeControl Is Nothing Then 'prevents mouse error
            ctmouseOnMove = False
            Return
        End If

        If Not ctmouseOnMove Then Exit Sub
        ' The same half-second hold applies as for the move square, timed from the press on the
        ' control.
        If Now.Ticks - ctmouseDownTime < 5000000 Then Exit Sub

        If Cursor.Position.X() < My.Forms.UIWindow.Left + (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width) _
        Or (Cursor.Position.X() > My.Forms.UIWindow.Right - (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width)) _
        Or (Cursor.Position.Y() < My.Forms.UIWindow.Top + (My.Forms.UIWindow.Height - My.Forms.UIWindow.ClientRectangle.Height)) _
        Or (Cursor.Position.Y() > My.Forms.UIWindow.Bottom) Then
            activeControl.Cursor = Cursors.No
            Exit Sub
        Else
            activeControl.Cursor = Cursors.SizeAll
        End If

        Dim pnt As New Point
        ' Subtracting the grab offset keeps the grabbed point fixed. With the cursor at client x
        ' 120 over a control at Left 100, the offset is 20, so a cursor at 200 gives Left 180.
        pnt.X = Cursor.Position.X() - My.Forms.UIWindow.Left - (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width) - ctmouseMoveInitPoint.X
        pnt.Y = Cursor.Position.Y() - My.Forms.UIWindow.Top - (My.Forms.UIWindow.Height - My.Forms.UIWindow.ClientRectangle.Height) - ctmouseMoveInitPoint.Y
        If toolbox.cbSnapToGrid.Checked Then pnt = SnapToGrid(pnt, SnapMode.Move)

        activeControl.Left = pnt.X
        activeControl.Top = pnt.Y

        activeControl.Parent.Refresh()
        propgrid.Refresh()

        ' Lost capture ends the body drag, as in move_mousemove.
        If GetCapture() = 0 Then
            ctmouseOnMove = False

            For i As Integer = 0 To 8
                If Not pb(i) Is Nothing Then
                    pb(i).BringToFront()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Moves activeControl with the arrow keys and ignores every other key, refreshing only when a
    ''' move happened.
    ''' </summary>
    Public Sub KeyMove(ByVal sender As Object, ByVal e As KeyEventArgs)
        If activeControl Is Nothing Then Return
        Dim vspace As Integer = 1
        If toolbox.cbSnapToGrid.Checked Then vspace = 5
        ' Shift sets a 30-pixel step even when snapping is on; otherwise the step is 5 with
        ' snapping and 1 without, and the result is not snapped to the grid.
        If e.Shift Then vspace = 30
        Select Case e.KeyCode
            Case Keys.Left
                activeControl.Left -= vspace
            Case Keys.Right
                activeControl.Left += vspace
            Case Keys.Up
                activeControl.Top -= vspace
            Case Keys.Down
                activeControl.Top += vspace
            Case Else
                Exit Sub
        End Select
        activeControl.Parent.Refresh()
        propgrid.Refresh()
    End Sub

    ''' <summary>
    ''' Win32 call that returns the handle of the window holding the mouse capture, or 0 if none
    ''' does.
    ''' </summary>
    Public Declare Function GetCapture Lib "user32" Alias "GetCapture" () As Integer

    ''' <summary>
    ''' Repaints of unselected bound controls are ignored; only the selected one moves the overlay.
    ''' </summary>
    Private Sub mControl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If sender Is activeControl Then
            drawBoundingRectangle()
            paintresize()
        End If
    End Sub

    ''' <summary>
    ''' Resizes come through here as well as through the handles, for example from property grid
    ''' edits, so the overlay follows any change.
    ''' </summary>
    Private Sub mControl_Resize(ByVal sender As Object, ByVal e As EventArgs)
        If activeControl Is Nothing Then Return
        sender.Refresh()
        drawBoundingRectangle()
        paintresize()
    End Sub

    ''' <summary>
    ''' During a body drag the control is not refreshed here, because ctmove_mousemove already
    ''' refreshes the parent after each step.
    ''' </summary>
    Private Sub mControl_Move(ByVal sender As Object, ByVal e As EventArgs)
        If activeControl Is Nothing Then Return
        If Not ctmouseOnMove Then sender.Refresh()
        drawBoundingRectangle()
        paintresize()

    End Sub

    ''' <summary>
    ''' Computes the nine overlay positions from the control's bounds. For Left 10, Top 20, Width
    ''' 100, Height 30: top-left handle (6,16), top-middle (57,16), move square (19,10).
    ''' </summary>
    Private Function GetLocations(ByRef ctrl As Control) As Point()
        ' Integer division of an odd width gives .5, which the Integer assignment rounds to the
        ' nearest even number.
        horizontalMidPoint = ctrl.Left + ctrl.Width / 2
        verticalMidPoint = ctrl.Top + ctrl.Height / 2
        Return {New Point(ctrl.Left - 4, ctrl.Top - 4), _
                New Point(horizontalMidPoint - 3, ctrl.Top - 4), _
                New Point(ctrl.Right - 2, ctrl.Top - 4), _
                New Point(ctrl.Right - 2, verticalMidPoint - 3), _
                New Point(ctrl.Right - 2, ctrl.Bottom - 2), _
                New Point(horizontalMidPoint - 3, ctrl.Bottom - 2), _
                New Point(ctrl.Left - 4, ctrl.Bottom - 2), _
                New Point(ctrl.Left - 4, verticalMidPoint - 3), _
                New Point(ctrl.Left + 9, ctrl.Top - 10)}
    End Function

    ''' <summary>
    ''' Selects the clicked bound control. It records the drag start, shows the control in the
    ''' property grid, takes mouse capture, replaces any old overlay and builds a new one.
    ''' </summary>
    Sub mControl_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)


        ' Before bindControls has supplied the grid, clicks do nothing.
        If propgrid Is Nothing Then Return

        ' A call with e Nothing still selects the control but starts no drag and takes no capture.
        If Not e Is Nothing AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            ctmouseOnMove = True
            ctmouseDownTime = Now().Ticks
        End If

        ' Stores where the cursor is inside the control, in client coordinates, so
        ' ctmove_mousemove can keep that offset.
        ctmouseMoveInitPoint = New Point(Cursor.Position.X() - (My.Forms.UIWindow.Left + (My.Forms.UIWindow.Width - My.Forms.UIWindow.ClientRectangle.Width)) - CType(sender, Control).Left, _
                        Cursor.Position.Y() - (My.Forms.UIWindow.Top + (My.Forms.UIWindow.Height - My.Forms.UIWindow.ClientRectangle.Height)) - CType(sender, Control).Top)
        propgrid.SelectedObject = sender
        propgrid.Refresh()

        Dim ctrl As Control = sender
        sender.Parent.Focus()
        ' Capture keeps mouse events flowing to this control while the cursor leaves it during a
        ' drag.
        If Not e Is Nothing Then sender.Capture = True

        locations = GetLocations(ctrl)
        ' The previous overlay is disposed before activeControl changes, so only one set of
        ' handles exists at a time.
        If Not activeControl Is Nothing Then
            If Not pb(8) Is Nothing AndAlso Not pb(8).ContextMenuStrip Is Nothing Then pb(8).ContextMenuStrip.Dispose()
            For i As Integer = 0 To 8
                If Not pb(i) Is Nothing Then pb(i).Dispose()
            Next

            For u As Integer = 0 To 3
                If Not pbl(u) Is Nothing AndAlso Not pbl(u).Image Is Nothing Then pbl(u).Image.Dispose()
                If Not pbl(u) Is Nothing Then pbl(u).Dispose()
            Next
        End If

        activeControl = ctrl

        'try narrow down on which toolbox group each control is found on
        For i As Integer = 0 To _boundControls.Count - 1
            ' The control's entry gives the container for the overlay; without a match,
            ' activeControlParent keeps its previous value.
            If _boundControls(i).mControl Is activeControl Then
                activeControlParent = _boundControls(i).mParent
                ' The combo box's Tag is set to "nouser" only while the selection is changed from
                ' code, then cleared.
                controlcb.Tag = "nouser"
                SetActiveItem(activeControl)
                controlcb.Tag = Nothing
                Exit For
            End If
        Next

        ' The rectangle must be computed before addDragHandles, which sizes the border boxes from
        ' it.
        drawBoundingRectangle()
        addDragHandles()
    End Sub

    ''' <summary>
    ''' A left release ends both move drags and raises the overlay boxes above the control again.
    ''' </summary>
    Private Sub mControl_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        mouseOnMove = False
        ctmouseOnMove = False
        For i As Integer = 0 To 8
            If Not pb(i) Is Nothing Then
                pb(i).BringToFront()
            End If
        Next
        activeControl.Cursor = Cursors.SizeAll
    End Sub

    ''' <summary>
    ''' Sets boundingRectangle to the selected control's bounds grown by one pixel on each side;
    ''' with no selection it leaves the rectangle unchanged.
    ''' </summary>
    <DebuggerStepThrough()> _
    Private Sub drawBoundingRectangle()
        If activeControl Is Nothing Then Return
        Dim bounds As System.Drawing.Rectangle = activeControl.Bounds
        bounds.Inflate(1, 1)
        boundingRectangle = bounds
    End Sub

    ''' <summary>
    ''' Selects the first list entry whose key has the same Name as the control; with no match the
    ''' selection stays as it was.
    ''' </summary>
    Private Sub SetActiveItem(ByRef control As Control)
        For i As Integer = 0 To controlcb.Items.Count - 1
            If controlcb.Items(i).Key.Name = control.Name Then
                controlcb.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Create uses the 30-pixel grid and Move the 5-pixel grid.
    ''' </summary>
    Private Enum SnapMode
        Create
        Move
    End Enum
    Dim gridSizeModeCreate As New Size(30, 30)
    Dim gridSizeModeMove As New Size(5, 5)
    ''' <summary>
    ''' Rounds each coordinate to the nearest multiple of the grid size; the arithmetic reduces to
    ''' Math.Round(p.X / s.Width) * s.Width. With p.X 12 and width 5, 12 + (2 - 2.4) * 5 = 10.
    ''' </summary>
    Private Function SnapCalculate(ByVal p As Point, ByVal s As Size) As Point
        Dim vec As Point
        ' Math.Round rounds halves to even, so on the 30-pixel grid 15 snaps to 0 and 45 to 60.
        Dim x As Double = p.X + (Math.Round((p.X / s.Width)) - (p.X / s.Width)) * s.Width
        Dim y As Double = p.Y + (Math.Round((p.Y / s.Height)) - (p.Y / s.Height)) * s.Height
        vec = New Point(x, y)
        Return vec
    End Function

    Private Function SnapToGrid(ByVal p As Point, ByVal mode As SnapMode) As Point
        Dim snaped As Point
        If mode = SnapMode.Create Then
            snaped = SnapCalculate(p, gridSizeModeCreate)
        ElseIf mode = SnapMode.Move Then
            snaped = SnapCalculate(p, gridSizeModeMove)
        Else
            ' Unreachable for the two defined modes, but any other value would snap to the origin.
            snaped = New Point(0, 0)
        End If
        Return snaped
    End Function

End Class
