' Edits a ShowUI action through two forms: this dialog, with the control list and two property
' grids, and the UIWindow canvas, whose ctrlsPanel holds the live controls. On Shown, the canvas
' is filled from ShowUIAction through UIElementToControl and is then shown from a posted call.
' Adding, deleting and selecting go through the canvas worker, and RebindCanvas keeps the control
' list in step after each change. OK turns the canvas back into data with ControlToUIElement and
' stores the action in AddMacro.CurrentCommand.MacroActions. Each control's ControlTag, edited in
' the second grid, carries the variable settings that the plain control has no property for.
Imports System.ComponentModel

''' <summary>
''' Designer of a ShowUI action: UIWindow is the canvas, this form holds the list of its controls,
''' the property grid and the settings that only the macro uses (result and override variables).
''' </summary>
Public Class AddShowUI
    Public AddNew As Boolean
    Public ShowUIAction As Main.ShowUIAction
    ''' <summary>
    ''' Set in Shown and cleared in FormClosing; ShowCanvas and FormClosing return early while it is
    ''' Nothing.
    ''' </summary>
    Private canvas As UIWindow

    ''' <summary>
    ''' Kept in each control's Tag. ResultVariable receives the control's value when the window
    ''' closes; each Var*, when not blank, is a text whose placeholders ({name_g}) are resolved at run
    ''' time and whose result replaces the designed value.
    ''' </summary>
    Public Class ControlTag
        ''' <summary>"WidthOnlyOnTrue": an auto-sized control that can still be made wider.</summary>
        <Browsable(False)> Public Property AutoSizeMode As String = ""
        <Description("Variable that receives the value of the control when the window closes (buttons: True for the clicked one).")>
        Public Property ResultVariable As String = ""
        <Description("Text, with placeholders such as {name_g}, that replaces the text.")> Public Property VarText As String = ""
        <Description("Text, with placeholders such as {name_g}, whose result (True/False) replaces Checked.")> Public Property VarChecked As String = ""
        <Description("Text, with placeholders such as {name_g}, whose result False disables the control.")> Public Property VarEnabled As String = ""
        <Description("Text, with placeholders such as {name_g}, that replaces the ToolTip.")> Public Property VarToolTip As String = ""
        <Description("Text, with placeholders such as {name_g}, that replaces the value (NumericUpDown, DateTimePicker).")> Public Property VarValue As String = ""
        <Description("Text, with placeholders such as {name_g}, that replaces the list items, one per line.")> Public Property VarItems As String = ""
        <Description("Text, with placeholders such as {name_g}, whose first character replaces PasswordChar.")> Public Property VarPasswordChar As String = ""
    End Class

    ''' <summary>
    ''' Builds the control for one element. The run time (ExecuteMacro.ShowUI) uses it as well, on
    ''' its own thread, so it is Shared and reads only e.
    ''' </summary>
    Public Shared Function UIElementToControl(e As Main.UIElement) As Control
        Dim c As Control
        ' Any type not listed, "Panel" included, becomes a plain Panel.
        Select Case e.Type
            Case "Button" : c = New UIButton
            Case "Label" : c = New UILabel
            Case "CheckBox" : c = New UICheckBox With {.Checked = e.Checked}
            ' AutoCheck is off so that the run time's click handler groups the buttons by
            ' ButtonGroup instead of by container.
            Case "RadioButton" : c = New UIRadioButton With {.Checked = e.Checked, .ButtonGroup = e.ButtonGroup, .AutoCheck = False}
            Case "TextBox"
                c = New UITextBox With {.Multiline = e.Multiline}
                If e.PasswordChar <> "" Then CType(c, TextBox).PasswordChar = CChar(e.PasswordChar)
            Case "ListBox"
                c = New UIListBox
                ' CRLF is turned into LF before splitting, so text written with either line ending
                ' gives one item per line.
                If e.Items <> "" Then CType(c, ListBox).Items.AddRange(e.Items.Replace(vbCrLf, vbLf).Split(CChar(vbLf)))
            Case "DateTimePicker"
                c = New UIDateTimePicker
                ' Format holds the enum member's name, the form ControlToUIElement writes with
                ' Format.ToString.
                If e.Format <> "" Then CType(c, DateTimePicker).Format = [Enum].Parse(GetType(DateTimePickerFormat), e.Format)
                If e.CustomFormat <> "" Then CType(c, DateTimePicker).CustomFormat = e.CustomFormat
            Case "NumericUpDown"
                Dim n As New UINumericUpDown
                ' The limits come before the value, which must lie between them.
                If e.Maximum <> "" Then n.Maximum = CDec(e.Maximum)
                If e.Minimum <> "" Then n.Minimum = CDec(e.Minimum)
                If e.Increment <> "" Then n.Increment = CDec(e.Increment)
                ' The value is clamped to the limits: with Minimum 0, Maximum 100 and Value "150",
                ' the control starts at 100.
                If e.Value <> "" Then n.Value = Math.Min(n.Maximum, Math.Max(n.Minimum, CDec(e.Value)))
                c = n
            Case Else
                c = New Panel
        End Select

        ' The same control typed as Object, so BorderStyle, TextAlign and ToolTip, which belong to
        ' different classes, can be set late-bound.
        Dim o As Object = c
        c.Name = e.Name
        If e.Text <> "" Then c.Text = e.Text
        c.AutoSize = e.AutoSize
        ' Only X and Width are tested, so whenever they are filled, Y and Height must hold numbers
        ' too, as their CInt runs unguarded.
        If e.Location.X <> "" Then c.Location = New Point(CInt(e.Location.X), CInt(e.Location.Y))
        If e.Size.Width <> "" Then c.Size = New Size(CInt(e.Size.Width), CInt(e.Size.Height))
        c.Enabled = e.Enabled
        c.TabStop = e.TabStop
        c.TabIndex = e.TabIndex
        c.Anchor = CType(e.Anchor, AnchorStyles)
        c.Dock = CType(e.Dock, DockStyle)
        ' Nothing means unset, so the control keeps the colour it takes from its parent.
        If e.BackColor <> Nothing Then c.BackColor = e.BackColor.ToColor
        If e.ForeColor <> Nothing Then c.ForeColor = e.ForeColor.ToColor
        If e.Font <> Nothing Then c.Font = New Font(e.Font.Name, e.Font.Size, CType(e.Font.Style, FontStyle), GraphicsUnit.Point, e.Font.GDICharset)
        If HasBorderStyle(c) Then o.BorderStyle = e.BorderStyle
        ' A TextAlign of 0 counts as unset and keeps the control's default.
        If HasTextAlign(c) AndAlso e.TextAlign <> 0 Then o.TextAlign = e.TextAlign
        ' Panel has no ToolTip property and is skipped; every other type built here receives one
        ' late-bound.
        If Not TypeOf c Is Panel Then o.ToolTip = e.ToolTip
        If TypeOf c Is ButtonBase Then
            Dim b As ButtonBase = c
            b.FlatStyle = CType(e.FlatStyle, FlatStyle)
            If e.FlatAppearance IsNot Nothing Then
                With e.FlatAppearance
                    If .BorderColor <> Nothing Then b.FlatAppearance.BorderColor = .BorderColor.ToColor
                    b.FlatAppearance.BorderSize = .BorderSize
                    If .CheckedBackColor <> Nothing Then b.FlatAppearance.CheckedBackColor = .CheckedBackColor.ToColor
                    If .MouseDownBackColor <> Nothing Then b.FlatAppearance.MouseDownBackColor = .MouseDownBackColor.ToColor
                    If .MouseOverBackColor <> Nothing Then b.FlatAppearance.MouseOverBackColor = .MouseOverBackColor.ToColor
                End With
            End If
        End If

        ' AutoSizeMode is derived from the control type, not read from e, which is why
        ' ControlToUIElement never stores it.
        c.Tag = New ControlTag With {.ResultVariable = e.ResultVariable, .VarText = e.VarText, .VarChecked = e.VarChecked,
            .VarEnabled = e.VarEnabled, .VarToolTip = e.VarToolTip, .VarValue = e.VarValue, .VarItems = e.VarItems,
            .VarPasswordChar = e.VarPasswordChar,
            .AutoSizeMode = If(TypeOf c Is TextBox Or TypeOf c Is NumericUpDown Or TypeOf c Is DateTimePicker, "WidthOnlyOnTrue", "")}
        Return c
    End Function

    ''' <summary>
    ''' The reverse of UIElementToControl. Colours and the font are stored only where they differ
    ''' from the window's, so unset ones keep following the window.
    ''' </summary>
    Private Shared Function ControlToUIElement(c As Control) As Main.UIElement
        Dim o As Object = c
        ' A control without a ControlTag is saved with empty variable settings.
        Dim t As ControlTag = TryCast(c.Tag, ControlTag)
        If t Is Nothing Then t = New ControlTag
        Dim e As New Main.UIElement With {.Type = c.GetType.Name, .Name = c.Name, .Text = c.Text, .AutoSize = c.AutoSize,
            .Enabled = c.Enabled, .TabStop = c.TabStop, .TabIndex = c.TabIndex, .Anchor = c.Anchor, .Dock = c.Dock,
            .Location = New Main.TextPoint With {.X = CStr(c.Left), .Y = CStr(c.Top)},
            .Size = New Main.TextSize With {.Width = CStr(c.Width), .Height = CStr(c.Height)},
            .ResultVariable = t.ResultVariable, .VarText = t.VarText, .VarChecked = t.VarChecked, .VarEnabled = t.VarEnabled,
            .VarToolTip = t.VarToolTip, .VarValue = t.VarValue, .VarItems = t.VarItems, .VarPasswordChar = t.VarPasswordChar}
        ' UIButton is stored as "Button" and so on.
        If e.Type.StartsWith("UI") Then e.Type = e.Type.Substring(2)
        ' c.Parent is ctrlsPanel, so colours and font are compared with the panel, and a control
        ' must be parented when it is saved.
        If c.BackColor <> c.Parent.BackColor Then e.BackColor = ToUIColor(c.BackColor)
        If c.ForeColor <> c.Parent.ForeColor Then e.ForeColor = ToUIColor(c.ForeColor)
        If Not c.Font.Equals(c.Parent.Font) Then e.Font = ToUIFont(c.Font)
        If HasBorderStyle(c) Then e.BorderStyle = o.BorderStyle
        If HasTextAlign(c) Then e.TextAlign = o.TextAlign
        If Not TypeOf c Is Panel Then e.ToolTip = o.ToolTip
        If TypeOf c Is ButtonBase Then
            Dim b As ButtonBase = c
            e.FlatStyle = b.FlatStyle
            ' FlatAppearance is saved only for Flat buttons; otherwise it stays Nothing and
            ' UIElementToControl leaves the defaults.
            If b.FlatStyle = FlatStyle.Flat Then
                e.FlatAppearance = New Main.UIFlatAppearance With {.BorderColor = ToUIColor(b.FlatAppearance.BorderColor),
                    .BorderSize = b.FlatAppearance.BorderSize, .CheckedBackColor = ToUIColor(b.FlatAppearance.CheckedBackColor),
                    .MouseDownBackColor = ToUIColor(b.FlatAppearance.MouseDownBackColor), .MouseOverBackColor = ToUIColor(b.FlatAppearance.MouseOverBackColor)}
            End If
        End If
        ' Type already has its "UI" prefix removed, so these cases use the same names
        ' UIElementToControl reads.
        Select Case e.Type
            Case "CheckBox" : e.Checked = CType(c, CheckBox).Checked
            Case "RadioButton"
                e.Checked = CType(c, RadioButton).Checked
                e.ButtonGroup = CType(c, UIRadioButton).ButtonGroup
            Case "TextBox"
                e.Multiline = CType(c, TextBox).Multiline
                ' Chr(0) means no password character, so only a set one is stored.
                If CType(c, TextBox).PasswordChar <> Chr(0) Then e.PasswordChar = CType(c, TextBox).PasswordChar
            Case "ListBox"
                ' These types keep their data in Items, Format or Value. Their Text is saved
                ' empty, and UIElementToControl skips empty text on load.
                e.Text = ""
                e.Items = String.Join(vbCrLf, CType(c, ListBox).Items.Cast(Of Object).Select(Function(i) i.ToString))
            Case "DateTimePicker"
                e.Text = ""
                e.Format = CType(c, DateTimePicker).Format.ToString
                e.CustomFormat = CType(c, DateTimePicker).CustomFormat
            Case "NumericUpDown"
                Dim n As NumericUpDown = c
                e.Text = ""
                ' The numbers are written with CStr and read back with CDec, both using the
                ' current culture.
                e.Value = CStr(n.Value)
                e.Minimum = CStr(n.Minimum)
                e.Maximum = CStr(n.Maximum)
                e.Increment = CStr(n.Increment)
        End Select
        Return e
    End Function

    Private Shared Function HasBorderStyle(c As Control) As Boolean
        Return TypeOf c Is Label OrElse TypeOf c Is TextBox OrElse TypeOf c Is ListBox OrElse TypeOf c Is Panel OrElse TypeOf c Is NumericUpDown
    End Function

    Private Shared Function HasTextAlign(c As Control) As Boolean
        Return TypeOf c Is ButtonBase OrElse TypeOf c Is Label OrElse TypeOf c Is TextBox OrElse TypeOf c Is NumericUpDown
    End Function

    Private Shared Function ToUIColor(c As Color) As Main.UIColor
        Return New Main.UIColor With {.A = c.A, .R = c.R, .G = c.G, .B = c.B}
    End Function

    Private Shared Function ToUIFont(f As Font) As Main.UIFont
        Return New Main.UIFont With {.Name = f.Name, .Size = f.Size, .Style = f.Style, .GDICharset = f.GdiCharSet}
    End Function

    Private Sub AddShowUI_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' My.Forms gives the default UIWindow instance; its controls are cleared so no earlier
        ' design remains on it.
        canvas = My.Forms.UIWindow
        canvas.canClose = False
        canvas.ctrlsPanel.Controls.Clear()
        ' The window's own Tag uses only VarText, which is the variable form of the title.
        canvas.Tag = New ControlTag
        If AddNew Then
            Me.Text = "Add Show UI action"
            ShowUIAction = New Main.ShowUIAction
        Else
            Me.Text = "Edit Show UI action"
            With ShowUIAction
                canvas.Text = .UIText
                CType(canvas.Tag, ControlTag).VarText = .VarUIText
                canvas.StartPosition = CType(.UIStartPosition, FormStartPosition)
                canvas.AutoSize = .AutoSize
                ' A stored font without a name leaves the canvas on its default font.
                If .Font.Name <> "" Then canvas.Font = New Font(.Font.Name, .Font.Size, CType(.Font.Style, FontStyle), GraphicsUnit.Point, .Font.GDICharset)
                If .BackColor <> Nothing Then canvas.BackColor = .BackColor.ToColor
                If .ForeColor <> Nothing Then canvas.ForeColor = .ForeColor.ToColor
                If .Size.Width <> "" Then canvas.Size = New Size(CInt(.Size.Width), CInt(.Size.Height))
                If .Location.X <> "" Then canvas.Location = New Point(CInt(.Location.X), CInt(.Location.Y))
                If .UIElements IsNot Nothing Then
                    For Each el As Main.UIElement In .UIElements
                        ' Controls are added in the stored order, which restores the z-order they
                        ' were saved in.
                        canvas.ctrlsPanel.Controls.Add(UIElementToControl(el))
                    Next
                End If
            End With
        End If
        ' The new-control list starts on its first entry when nothing is chosen.
        If cbNewControl.SelectedIndex < 0 Then cbNewControl.SelectedIndex = 0
        ' The canvas opens from a posted call, inside this dialog's modal loop: a window shown
        ' before the loop starts may be disabled with the other windows and take no input.
        BeginInvoke(New MethodInvoker(AddressOf ShowCanvas))
    End Sub

    Private Sub ShowCanvas()
        If canvas Is Nothing Then Return
        ' Showing the canvas loads it, which creates its worker.
        canvas.Show(Me)
        ' RebindCanvas and SelectWindow both use canvas.worker, so they must come after Show.
        RebindCanvas()
        SelectWindow()
    End Sub

    ''' <summary>
    ''' Re-attaches the worker to every control on the canvas and refills the control list. The
    ''' selection overlay is removed first, so its handles are not taken for controls.
    ''' </summary>
    Private Sub RebindCanvas()
        canvas.worker.deselectAll(False)
        canvas.BindControls()
        ' The "nouser" tag keeps cbControls_SelectedIndexChanged from acting while the items are
        ' refilled.
        cbControls.Tag = "nouser"
        cbControls.Items.Clear()
        ' Entry 0 is the window itself. Each item pairs a control with its display text, and Key
        ' hands the control back on selection.
        cbControls.Items.Add(New KeyValuePair(Of Control, String)(canvas, "(Window)"))
        For Each c As Control In canvas.ctrlsPanel.Controls
            cbControls.Items.Add(New KeyValuePair(Of Control, String)(c, c.Name))
        Next
        cbControls.Tag = Nothing
    End Sub

    Private Sub SelectWindow()
        cbControls.Tag = "nouser"
        PropGrid.SelectedObject = canvas
        canvas.worker.deselectAll(True)
        cbControls.Tag = Nothing
    End Sub

    Private Sub cbControls_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbControls.SelectedIndexChanged
        ' Changes made by the worker itself are marked "nouser" and need no answer.
        If cbControls.Tag = "nouser" OrElse cbControls.SelectedIndex < 0 Then Return
        Dim c As Control = cbControls.SelectedItem.Key
        If c Is canvas Then
            SelectWindow()
        Else
            ' A control picked from the list is handed to the worker's mControl_mousedown with no
            ' event arguments.
            canvas.worker.mControl_mousedown(c, Nothing)
        End If
    End Sub

    Private Sub PropGrid_SelectedObjectsChanged(sender As Object, e As EventArgs) Handles PropGrid.SelectedObjectsChanged
        Dim c As Control = TryCast(PropGrid.SelectedObject, Control)
        ' The second grid edits the ControlTag of whatever the first grid shows, or is emptied
        ' when that is not a control.
        PropGridTag.SelectedObject = If(c Is Nothing, Nothing, c.Tag)
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Dropping the selection first removes its handles, so Controls holds only the elements.
        canvas.worker.deselectAll(False)
        Dim t As String = cbNewControl.Text
        Dim n As Integer = 1
        ' The name is the type plus the lowest free number from 1. With Button1 and Button3
        ' present, the new control is Button2.
        While canvas.ctrlsPanel.Controls.ContainsKey(t & n)
            n += 1
        End While
        Dim el As New Main.UIElement With {.Type = t, .Name = t & n, .Enabled = True, .TabStop = True, .TabIndex = canvas.ctrlsPanel.Controls.Count,
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left, .Location = New Main.TextPoint With {.X = "12", .Y = CStr(12 + 26 * (canvas.ctrlsPanel.Controls.Count Mod 12))}}
        Select Case t
            Case "Button" : el.Text = el.Name : el.FlatStyle = FlatStyle.Standard
            Case "Label", "CheckBox", "RadioButton"
                el.Text = el.Name : el.AutoSize = True : el.FlatStyle = FlatStyle.Standard
            Case "TextBox" : el.AutoSize = True : el.BorderStyle = BorderStyle.Fixed3D
            Case "ListBox" : el.BorderStyle = BorderStyle.Fixed3D
            Case "NumericUpDown" : el.BorderStyle = BorderStyle.Fixed3D
            Case "Panel" : el.BorderStyle = BorderStyle.FixedSingle : el.Size = New Main.TextSize With {.Width = "200", .Height = "100"}
        End Select
        Dim c As Control = UIElementToControl(el)
        canvas.ctrlsPanel.Controls.Add(c)
        ' A panel goes behind the other controls so that it does not cover them.
        If TypeOf c Is Panel Then c.SendToBack() Else c.BringToFront()
        RebindCanvas()
        ' The new control ends up selected, ready for the grid.
        canvas.worker.mControl_mousedown(c, Nothing)
    End Sub

    ''' <summary>
    ''' Removes the selected control. Public because the canvas calls it for the Delete key.
    ''' </summary>
    Public Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim c As Control = TryCast(PropGrid.SelectedObject, Control)
        ' Only children of ctrlsPanel are removed, so the window itself can never be deleted.
        If c Is Nothing OrElse c.Parent IsNot canvas.ctrlsPanel Then Return
        canvas.worker.deselectAll(False)
        ' Dispose also takes the control out of ctrlsPanel.Controls, so RebindCanvas no longer
        ' lists it.
        c.Dispose()
        RebindCanvas()
        SelectWindow()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        canvas.worker.deselectAll(False)
        With ShowUIAction
            .UIText = canvas.Text
            .VarUIText = CType(canvas.Tag, ControlTag).VarText
            .UIStartPosition = canvas.StartPosition
            .AutoSize = canvas.AutoSize
            .Font = ToUIFont(canvas.Font)
            ' The default colours are not stored, so the run time uses its own (dark mode).
            .BackColor = If(canvas.BackColor = SystemColors.Control, Nothing, ToUIColor(canvas.BackColor))
            .ForeColor = If(canvas.ForeColor = SystemColors.ControlText, Nothing, ToUIColor(canvas.ForeColor))
            .Location = New Main.TextPoint With {.X = CStr(canvas.Left), .Y = CStr(canvas.Top)}
            .Size = New Main.TextSize With {.Width = CStr(canvas.Width), .Height = CStr(canvas.Height)}
            ' Elements are saved in ctrlsPanel order, which Shown re-adds unchanged, so the
            ' stacking survives a round trip.
            .UIElements = New List(Of Main.UIElement)
            For Each c As Control In canvas.ctrlsPanel.Controls
                .UIElements.Add(ControlToUIElement(c))
            Next
        End With

        ' The same one-slot append or selected-row index as in the other action dialogs.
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
        AddMacro.CurrentCommand.MacroActions(index).ShowUI = ShowUIAction
        AddMacro.CurrentCommand.MacroActions(index).MacroType = Main.MacroType.ShowUI
        AddMacro.UpdateMe(AddNew, False)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AddShowUI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The canvas refuses to close until canClose is set.
        If canvas Is Nothing Then Return
        ' The control list is emptied under "nouser" and the grids are released before the canvas,
        ' whose controls they reference, closes.
        cbControls.Tag = "nouser"
        cbControls.Items.Clear()
        cbControls.Tag = Nothing
        PropGrid.SelectedObject = Nothing
        canvas.canClose = True
        canvas.Close()
        ' Dropping the reference makes any later ShowCanvas or FormClosing call return at once.
        canvas = Nothing
    End Sub
End Class
