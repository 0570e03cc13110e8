<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetHotkey
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnKeypress = New System.Windows.Forms.Button()
        Me.lblWheel = New System.Windows.Forms.Label()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cbShift = New System.Windows.Forms.CheckBox()
        Me.cbCTRL = New System.Windows.Forms.CheckBox()
        Me.cbAlt = New System.Windows.Forms.CheckBox()
        Me.cbWin = New System.Windows.Forms.CheckBox()
        Me.cbRShift = New System.Windows.Forms.CheckBox()
        Me.cbRCTRL = New System.Windows.Forms.CheckBox()
        Me.cbRAlt = New System.Windows.Forms.CheckBox()
        Me.cbRWin = New System.Windows.Forms.CheckBox()
        Me.cbLeftMouse = New System.Windows.Forms.CheckBox()
        Me.cbRightMouse = New System.Windows.Forms.CheckBox()
        Me.cbMiddleMouse = New System.Windows.Forms.CheckBox()
        Me.cbX1 = New System.Windows.Forms.CheckBox()
        Me.cbX2 = New System.Windows.Forms.CheckBox()
        Me.cbMouseWheelUp = New System.Windows.Forms.CheckBox()
        Me.cbMouseWheelDown = New System.Windows.Forms.CheckBox()
        Me.cbMouseWheelLeft = New System.Windows.Forms.CheckBox()
        Me.cbMouseWheelRight = New System.Windows.Forms.CheckBox()
        Me.cbPassThrough = New System.Windows.Forms.CheckBox()
        Me.cbIgnoreModifiers = New System.Windows.Forms.CheckBox()
        Me.rbKeyPress = New System.Windows.Forms.RadioButton()
        Me.rbKeyDown = New System.Windows.Forms.RadioButton()
        Me.rbKeyUp = New System.Windows.Forms.RadioButton()
        Me.rbSingleClick = New System.Windows.Forms.RadioButton()
        Me.rbDoubleClick = New System.Windows.Forms.RadioButton()
        Me.rbTrippleClick = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnKeypress
        '
        Me.btnKeypress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnKeypress.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnKeypress, 3)
        Me.btnKeypress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKeypress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnKeypress.Location = New System.Drawing.Point(4, 26)
        Me.btnKeypress.Name = "btnKeypress"
        Me.btnKeypress.Size = New System.Drawing.Size(300, 25)
        Me.btnKeypress.TabIndex = 0
        Me.btnKeypress.Text = "Please press a key"
        Me.btnKeypress.UseVisualStyleBackColor = False
        '
        'lblWheel
        '
        Me.lblWheel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblWheel.AutoSize = True
        Me.lblWheel.Location = New System.Drawing.Point(3, 5)
        Me.lblWheel.Name = "lblWheel"
        Me.lblWheel.Size = New System.Drawing.Size(40, 13)
        Me.lblWheel.Text = "Wheel"
        '
        'btnClearAll
        '
        Me.btnClearAll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnClearAll.AutoSize = True
        Me.btnClearAll.Location = New System.Drawing.Point(3, 220)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(84, 28)
        Me.btnClearAll.TabIndex = 12
        Me.btnClearAll.Text = "Clear All"
        Me.ToolTip1.SetToolTip(Me.btnClearAll, "No shortcut")
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.AutoSize = True
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(112, 220)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(84, 28)
        Me.btnOk.TabIndex = 11
        Me.btnOk.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(220, 220)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 28)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        '
        'rbKeyPress
        '
        Me.rbKeyPress.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbKeyPress.AutoSize = True
        Me.rbKeyPress.Checked = True
        Me.rbKeyPress.Location = New System.Drawing.Point(20, 3)
        Me.rbKeyPress.Name = "rbKeyPress"
        Me.rbKeyPress.Size = New System.Drawing.Size(60, 17)
        Me.rbKeyPress.TabIndex = 1
        Me.rbKeyPress.Text = "Key press"
        Me.ToolTip1.SetToolTip(Me.rbKeyPress, "The macro starts when the key (or button) is pressed and released")
        '
        'rbKeyDown
        '
        Me.rbKeyDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbKeyDown.AutoSize = True
        Me.rbKeyDown.Location = New System.Drawing.Point(120, 3)
        Me.rbKeyDown.Name = "rbKeyDown"
        Me.rbKeyDown.Size = New System.Drawing.Size(60, 17)
        Me.rbKeyDown.TabIndex = 2
        Me.rbKeyDown.Text = "Key down"
        Me.ToolTip1.SetToolTip(Me.rbKeyDown, "The macro starts when the key (or button) goes down")
        '
        'rbKeyUp
        '
        Me.rbKeyUp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbKeyUp.AutoSize = True
        Me.rbKeyUp.Location = New System.Drawing.Point(220, 3)
        Me.rbKeyUp.Name = "rbKeyUp"
        Me.rbKeyUp.Size = New System.Drawing.Size(60, 17)
        Me.rbKeyUp.TabIndex = 3
        Me.rbKeyUp.Text = "Key up"
        Me.ToolTip1.SetToolTip(Me.rbKeyUp, "The macro starts when the key (or button) is released")
        '
        'cbShift
        '
        Me.cbShift.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbShift.AutoSize = True
        Me.cbShift.Location = New System.Drawing.Point(14, 3)
        Me.cbShift.Name = "cbShift"
        Me.cbShift.Size = New System.Drawing.Size(60, 17)
        Me.cbShift.TabIndex = 4
        Me.cbShift.Text = "lShift"
        '
        'cbCTRL
        '
        Me.cbCTRL.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbCTRL.AutoSize = True
        Me.cbCTRL.Location = New System.Drawing.Point(84, 3)
        Me.cbCTRL.Name = "cbCTRL"
        Me.cbCTRL.Size = New System.Drawing.Size(60, 17)
        Me.cbCTRL.TabIndex = 4
        Me.cbCTRL.Text = "lCTRL"
        '
        'cbAlt
        '
        Me.cbAlt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbAlt.AutoSize = True
        Me.cbAlt.Location = New System.Drawing.Point(154, 3)
        Me.cbAlt.Name = "cbAlt"
        Me.cbAlt.Size = New System.Drawing.Size(60, 17)
        Me.cbAlt.TabIndex = 4
        Me.cbAlt.Text = "lAlt"
        '
        'cbWin
        '
        Me.cbWin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbWin.AutoSize = True
        Me.cbWin.Location = New System.Drawing.Point(224, 3)
        Me.cbWin.Name = "cbWin"
        Me.cbWin.Size = New System.Drawing.Size(60, 17)
        Me.cbWin.TabIndex = 4
        Me.cbWin.Text = "lWin"
        '
        'cbRShift
        '
        Me.cbRShift.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRShift.AutoSize = True
        Me.cbRShift.Location = New System.Drawing.Point(14, 26)
        Me.cbRShift.Name = "cbRShift"
        Me.cbRShift.Size = New System.Drawing.Size(60, 17)
        Me.cbRShift.TabIndex = 5
        Me.cbRShift.Text = "rShift"
        '
        'cbRCTRL
        '
        Me.cbRCTRL.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRCTRL.AutoSize = True
        Me.cbRCTRL.Location = New System.Drawing.Point(84, 26)
        Me.cbRCTRL.Name = "cbRCTRL"
        Me.cbRCTRL.Size = New System.Drawing.Size(60, 17)
        Me.cbRCTRL.TabIndex = 5
        Me.cbRCTRL.Text = "rCTRL"
        '
        'cbRAlt
        '
        Me.cbRAlt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRAlt.AutoSize = True
        Me.cbRAlt.Location = New System.Drawing.Point(154, 26)
        Me.cbRAlt.Name = "cbRAlt"
        Me.cbRAlt.Size = New System.Drawing.Size(60, 17)
        Me.cbRAlt.TabIndex = 5
        Me.cbRAlt.Text = "rAlt"
        '
        'cbRWin
        '
        Me.cbRWin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRWin.AutoSize = True
        Me.cbRWin.Location = New System.Drawing.Point(224, 26)
        Me.cbRWin.Name = "cbRWin"
        Me.cbRWin.Size = New System.Drawing.Size(60, 17)
        Me.cbRWin.TabIndex = 5
        Me.cbRWin.Text = "rWin"
        '
        'cbLeftMouse
        '
        Me.cbLeftMouse.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbLeftMouse.AutoSize = True
        Me.cbLeftMouse.Location = New System.Drawing.Point(6, 3)
        Me.cbLeftMouse.Name = "cbLeftMouse"
        Me.cbLeftMouse.Size = New System.Drawing.Size(60, 17)
        Me.cbLeftMouse.TabIndex = 6
        Me.cbLeftMouse.Text = "Left"
        '
        'cbRightMouse
        '
        Me.cbRightMouse.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRightMouse.AutoSize = True
        Me.cbRightMouse.Location = New System.Drawing.Point(66, 3)
        Me.cbRightMouse.Name = "cbRightMouse"
        Me.cbRightMouse.Size = New System.Drawing.Size(60, 17)
        Me.cbRightMouse.TabIndex = 6
        Me.cbRightMouse.Text = "Right"
        '
        'cbMiddleMouse
        '
        Me.cbMiddleMouse.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbMiddleMouse.AutoSize = True
        Me.cbMiddleMouse.Location = New System.Drawing.Point(126, 3)
        Me.cbMiddleMouse.Name = "cbMiddleMouse"
        Me.cbMiddleMouse.Size = New System.Drawing.Size(60, 17)
        Me.cbMiddleMouse.TabIndex = 6
        Me.cbMiddleMouse.Text = "Middle"
        '
        'cbX1
        '
        Me.cbX1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbX1.AutoSize = True
        Me.cbX1.Location = New System.Drawing.Point(186, 3)
        Me.cbX1.Name = "cbX1"
        Me.cbX1.Size = New System.Drawing.Size(60, 17)
        Me.cbX1.TabIndex = 6
        Me.cbX1.Text = "X1"
        '
        'cbX2
        '
        Me.cbX2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbX2.AutoSize = True
        Me.cbX2.Location = New System.Drawing.Point(246, 3)
        Me.cbX2.Name = "cbX2"
        Me.cbX2.Size = New System.Drawing.Size(60, 17)
        Me.cbX2.TabIndex = 6
        Me.cbX2.Text = "X2"
        '
        'cbMouseWheelUp
        '
        Me.cbMouseWheelUp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbMouseWheelUp.AutoSize = True
        Me.cbMouseWheelUp.Location = New System.Drawing.Point(6, 3)
        Me.cbMouseWheelUp.Name = "cbMouseWheelUp"
        Me.cbMouseWheelUp.Size = New System.Drawing.Size(60, 17)
        Me.cbMouseWheelUp.TabIndex = 7
        Me.cbMouseWheelUp.Text = "Up"
        '
        'cbMouseWheelDown
        '
        Me.cbMouseWheelDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbMouseWheelDown.AutoSize = True
        Me.cbMouseWheelDown.Location = New System.Drawing.Point(81, 3)
        Me.cbMouseWheelDown.Name = "cbMouseWheelDown"
        Me.cbMouseWheelDown.Size = New System.Drawing.Size(60, 17)
        Me.cbMouseWheelDown.TabIndex = 7
        Me.cbMouseWheelDown.Text = "Down"
        '
        'cbMouseWheelLeft
        '
        Me.cbMouseWheelLeft.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbMouseWheelLeft.AutoSize = True
        Me.cbMouseWheelLeft.Location = New System.Drawing.Point(156, 3)
        Me.cbMouseWheelLeft.Name = "cbMouseWheelLeft"
        Me.cbMouseWheelLeft.Size = New System.Drawing.Size(60, 17)
        Me.cbMouseWheelLeft.TabIndex = 7
        Me.cbMouseWheelLeft.Text = "Left"
        '
        'cbMouseWheelRight
        '
        Me.cbMouseWheelRight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbMouseWheelRight.AutoSize = True
        Me.cbMouseWheelRight.Location = New System.Drawing.Point(231, 3)
        Me.cbMouseWheelRight.Name = "cbMouseWheelRight"
        Me.cbMouseWheelRight.Size = New System.Drawing.Size(60, 17)
        Me.cbMouseWheelRight.TabIndex = 7
        Me.cbMouseWheelRight.Text = "Right"
        '
        'rbSingleClick
        '
        Me.rbSingleClick.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbSingleClick.AutoSize = True
        Me.rbSingleClick.Checked = True
        Me.rbSingleClick.Location = New System.Drawing.Point(10, 3)
        Me.rbSingleClick.Name = "rbSingleClick"
        Me.rbSingleClick.Size = New System.Drawing.Size(60, 17)
        Me.rbSingleClick.TabIndex = 8
        Me.rbSingleClick.Text = "Single click"
        '
        'rbDoubleClick
        '
        Me.rbDoubleClick.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbDoubleClick.AutoSize = True
        Me.rbDoubleClick.Location = New System.Drawing.Point(110, 3)
        Me.rbDoubleClick.Name = "rbDoubleClick"
        Me.rbDoubleClick.Size = New System.Drawing.Size(60, 17)
        Me.rbDoubleClick.TabIndex = 9
        Me.rbDoubleClick.Text = "Double click"
        '
        'rbTrippleClick
        '
        Me.rbTrippleClick.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbTrippleClick.AutoSize = True
        Me.rbTrippleClick.Location = New System.Drawing.Point(210, 3)
        Me.rbTrippleClick.Name = "rbTrippleClick"
        Me.rbTrippleClick.Size = New System.Drawing.Size(60, 17)
        Me.rbTrippleClick.TabIndex = 10
        Me.rbTrippleClick.Text = "Triple click"
        '
        'cbPassThrough
        '
        Me.cbPassThrough.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbPassThrough.AutoSize = True
        Me.cbPassThrough.Location = New System.Drawing.Point(20, 3)
        Me.cbPassThrough.Name = "cbPassThrough"
        Me.cbPassThrough.Size = New System.Drawing.Size(60, 17)
        Me.cbPassThrough.TabIndex = 11
        Me.cbPassThrough.Text = "Pass through"
        Me.ToolTip1.SetToolTip(Me.cbPassThrough, "The key (or button) also reaches the active program")
        '
        'cbIgnoreModifiers
        '
        Me.cbIgnoreModifiers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbIgnoreModifiers.AutoSize = True
        Me.cbIgnoreModifiers.Location = New System.Drawing.Point(160, 3)
        Me.cbIgnoreModifiers.Name = "cbIgnoreModifiers"
        Me.cbIgnoreModifiers.Size = New System.Drawing.Size(60, 17)
        Me.cbIgnoreModifiers.TabIndex = 12
        Me.cbIgnoreModifiers.Text = "Ignore other modifiers"
        Me.ToolTip1.SetToolTip(Me.cbIgnoreModifiers, "The shortcut also fires while other modifier keys are held")
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.rbKeyPress, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rbKeyDown, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rbKeyUp, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnKeypress, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel6, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClearAll, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 7)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(308, 256)
        Me.TableLayoutPanel1.TabIndex = 30
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cbShift, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbCTRL, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbAlt, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbWin, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRShift, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRCTRL, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRAlt, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRWin, 3, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 57)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(302, 46)
        Me.TableLayoutPanel2.TabIndex = 30
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 5
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 3)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.cbLeftMouse, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbRightMouse, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbMiddleMouse, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbX1, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbX2, 4, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 109)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(302, 23)
        Me.TableLayoutPanel3.TabIndex = 30
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 5
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel4, 3)
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.lblWheel, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cbMouseWheelUp, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cbMouseWheelDown, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cbMouseWheelLeft, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cbMouseWheelRight, 4, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 138)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(302, 23)
        Me.TableLayoutPanel4.TabIndex = 30
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel5, 3)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.rbSingleClick, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.rbDoubleClick, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.rbTrippleClick, 2, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 167)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(302, 23)
        Me.TableLayoutPanel5.TabIndex = 30
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel6, 3)
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.Controls.Add(Me.cbPassThrough, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.cbIgnoreModifiers, 1, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 196)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(302, 23)
        Me.TableLayoutPanel6.TabIndex = 30
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'SetHotkey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(332, 280)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetHotkey"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 12, 12)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set shortcut"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnKeypress As System.Windows.Forms.Button
    Friend WithEvents lblWheel As System.Windows.Forms.Label
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbShift As System.Windows.Forms.CheckBox
    Friend WithEvents cbCTRL As System.Windows.Forms.CheckBox
    Friend WithEvents cbAlt As System.Windows.Forms.CheckBox
    Friend WithEvents cbWin As System.Windows.Forms.CheckBox
    Friend WithEvents cbRShift As System.Windows.Forms.CheckBox
    Friend WithEvents cbRCTRL As System.Windows.Forms.CheckBox
    Friend WithEvents cbRAlt As System.Windows.Forms.CheckBox
    Friend WithEvents cbRWin As System.Windows.Forms.CheckBox
    Friend WithEvents cbLeftMouse As System.Windows.Forms.CheckBox
    Friend WithEvents cbRightMouse As System.Windows.Forms.CheckBox
    Friend WithEvents cbMiddleMouse As System.Windows.Forms.CheckBox
    Friend WithEvents cbX1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbX2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbMouseWheelUp As System.Windows.Forms.CheckBox
    Friend WithEvents cbMouseWheelDown As System.Windows.Forms.CheckBox
    Friend WithEvents cbMouseWheelLeft As System.Windows.Forms.CheckBox
    Friend WithEvents cbMouseWheelRight As System.Windows.Forms.CheckBox
    Friend WithEvents cbPassThrough As System.Windows.Forms.CheckBox
    Friend WithEvents cbIgnoreModifiers As System.Windows.Forms.CheckBox
    Friend WithEvents rbKeyPress As System.Windows.Forms.RadioButton
    Friend WithEvents rbKeyDown As System.Windows.Forms.RadioButton
    Friend WithEvents rbKeyUp As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingleClick As System.Windows.Forms.RadioButton
    Friend WithEvents rbDoubleClick As System.Windows.Forms.RadioButton
    Friend WithEvents rbTrippleClick As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
