<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddWaitForPixel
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
        Me.lblX = New System.Windows.Forms.Label()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.lblY = New System.Windows.Forms.Label()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.btnPick = New System.Windows.Forms.Button()
        Me.cbRelative = New System.Windows.Forms.CheckBox()
        Me.cbWindowCorner = New System.Windows.Forms.ComboBox()
        Me.cbOnlyMouse = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudRed = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudGreen = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudBlue = New System.Windows.Forms.NumericUpDown()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbTolerance = New System.Windows.Forms.TrackBar()
        Me.lblToleranceValue = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbRadius = New System.Windows.Forms.TrackBar()
        Me.lblRadiusValue = New System.Windows.Forms.Label()
        Me.cbRestrictX = New System.Windows.Forms.CheckBox()
        Me.cbRestrictY = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NudRestrictRadius = New System.Windows.Forms.NumericUpDown()
        Me.rbAppear = New System.Windows.Forms.RadioButton()
        Me.rbDisappear = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudTimeout = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudPoll = New System.Windows.Forms.NumericUpDown()
        Me.cbExitLoop = New System.Windows.Forms.CheckBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ctmPlaceHolders = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.nudRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbTolerance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudRestrictRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPoll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblX
        '
        Me.lblX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(13, 13)
        Me.lblX.Text = "X"
        Me.lblX.AutoSize = True
        '
        'txtX
        '
        Me.txtX.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(80, 21)
        Me.txtX.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.txtX.TabIndex = 0
        Me.txtX.ContextMenuStrip = Me.ctmPlaceHolders
        Me.ToolTip1.SetToolTip(Me.txtX, "A number, or a variable (right-click)")
        '
        'lblY
        '
        Me.lblY.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(13, 13)
        Me.lblY.Text = "Y"
        Me.lblY.AutoSize = True
        '
        'txtY
        '
        Me.txtY.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(80, 21)
        Me.txtY.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.txtY.TabIndex = 1
        Me.txtY.ContextMenuStrip = Me.ctmPlaceHolders
        Me.ToolTip1.SetToolTip(Me.txtY, "A number, or a variable (right-click)")
        '
        'btnPick
        '
        Me.btnPick.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnPick.Name = "btnPick"
        Me.btnPick.Size = New System.Drawing.Size(75, 23)
        Me.btnPick.Text = "Pick..."
        Me.btnPick.AutoSize = True
        Me.btnPick.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnPick, "Pick the pixel and its colour from a screenshot")
        '
        'cbRelative
        '
        Me.cbRelative.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbRelative.Name = "cbRelative"
        Me.cbRelative.Size = New System.Drawing.Size(120, 17)
        Me.cbRelative.Text = "Relative to window"
        Me.cbRelative.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbRelative, 2)
        Me.cbRelative.TabIndex = 3
        '
        'cbWindowCorner
        '
        Me.cbWindowCorner.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbWindowCorner.Name = "cbWindowCorner"
        Me.cbWindowCorner.Size = New System.Drawing.Size(100, 21)
        Me.cbWindowCorner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWindowCorner.FormattingEnabled = True
        Me.cbWindowCorner.Items.AddRange(New Object() {"Top left", "Top right", "Bottom left", "Bottom right", "Center"})
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbWindowCorner, 3)
        Me.cbWindowCorner.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cbWindowCorner, "Corner of the active window the position is measured from")
        '
        'cbOnlyMouse
        '
        Me.cbOnlyMouse.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbOnlyMouse.Name = "cbOnlyMouse"
        Me.cbOnlyMouse.Size = New System.Drawing.Size(300, 17)
        Me.cbOnlyMouse.Text = "Mouse pointer only (position within the pointer image)"
        Me.cbOnlyMouse.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbOnlyMouse, 5)
        Me.cbOnlyMouse.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.Text = "Color"
        Me.Label1.AutoSize = True
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.Text = "R"
        Me.Label2.AutoSize = True
        '
        'nudRed
        '
        Me.nudRed.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudRed.Name = "nudRed"
        Me.nudRed.Size = New System.Drawing.Size(50, 21)
        Me.nudRed.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRed.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudRed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudRed.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.Text = "G"
        Me.Label3.AutoSize = True
        '
        'nudGreen
        '
        Me.nudGreen.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudGreen.Name = "nudGreen"
        Me.nudGreen.Size = New System.Drawing.Size(50, 21)
        Me.nudGreen.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGreen.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudGreen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudGreen.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 13)
        Me.Label4.Text = "B"
        Me.Label4.AutoSize = True
        '
        'nudBlue
        '
        Me.nudBlue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudBlue.Name = "nudBlue"
        Me.nudBlue.Size = New System.Drawing.Size(50, 21)
        Me.nudBlue.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBlue.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudBlue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudBlue.TabIndex = 8
        '
        'lblColor
        '
        Me.lblColor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(40, 21)
        Me.lblColor.BackColor = System.Drawing.Color.Black
        Me.lblColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.Text = "Tolerance"
        Me.Label5.AutoSize = True
        '
        'tbTolerance
        '
        Me.tbTolerance.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbTolerance.Name = "tbTolerance"
        Me.tbTolerance.Size = New System.Drawing.Size(200, 30)
        Me.tbTolerance.AutoSize = False
        Me.tbTolerance.Minimum = 0
        Me.tbTolerance.Maximum = 765
        Me.tbTolerance.TickFrequency = 50
        Me.tbTolerance.Value = 10
        Me.tbTolerance.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.tbTolerance, "Largest difference of the colour sums (R+G+B) that still matches")
        '
        'lblToleranceValue
        '
        Me.lblToleranceValue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblToleranceValue.Name = "lblToleranceValue"
        Me.lblToleranceValue.Size = New System.Drawing.Size(25, 13)
        Me.lblToleranceValue.Text = "10"
        Me.lblToleranceValue.AutoSize = True
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.Text = "Radius"
        Me.Label6.AutoSize = True
        '
        'tbRadius
        '
        Me.tbRadius.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRadius.Name = "tbRadius"
        Me.tbRadius.Size = New System.Drawing.Size(200, 30)
        Me.tbRadius.AutoSize = False
        Me.tbRadius.Minimum = 1
        Me.tbRadius.Maximum = 100
        Me.tbRadius.TickFrequency = 5
        Me.tbRadius.Value = 1
        Me.tbRadius.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.tbRadius, "Pixels around the position that are searched too (1 = the pixel alone)")
        '
        'lblRadiusValue
        '
        Me.lblRadiusValue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRadiusValue.Name = "lblRadiusValue"
        Me.lblRadiusValue.Size = New System.Drawing.Size(25, 13)
        Me.lblRadiusValue.Text = "1"
        Me.lblRadiusValue.AutoSize = True
        '
        'cbRestrictX
        '
        Me.cbRestrictX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbRestrictX.Name = "cbRestrictX"
        Me.cbRestrictX.Size = New System.Drawing.Size(75, 17)
        Me.cbRestrictX.Text = "Restrict X"
        Me.cbRestrictX.AutoSize = True
        Me.cbRestrictX.TabIndex = 11
        '
        'cbRestrictY
        '
        Me.cbRestrictY.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbRestrictY.Name = "cbRestrictY"
        Me.cbRestrictY.Size = New System.Drawing.Size(75, 17)
        Me.cbRestrictY.Text = "Restrict Y"
        Me.cbRestrictY.AutoSize = True
        Me.cbRestrictY.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.Text = "to"
        Me.Label7.AutoSize = True
        '
        'NudRestrictRadius
        '
        Me.NudRestrictRadius.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NudRestrictRadius.Name = "NudRestrictRadius"
        Me.NudRestrictRadius.Size = New System.Drawing.Size(50, 21)
        Me.NudRestrictRadius.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudRestrictRadius.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudRestrictRadius.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NudRestrictRadius.TabIndex = 13
        Me.NudRestrictRadius.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.NudRestrictRadius, "Search only this far from the position along X (or Y)")
        '
        'rbAppear
        '
        Me.rbAppear.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbAppear.Name = "rbAppear"
        Me.rbAppear.Size = New System.Drawing.Size(130, 17)
        Me.rbAppear.Text = "Wait until it appears"
        Me.rbAppear.AutoSize = True
        Me.rbAppear.TabIndex = 14
        Me.rbAppear.Checked = True
        Me.rbAppear.TabStop = True
        '
        'rbDisappear
        '
        Me.rbDisappear.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbDisappear.Name = "rbDisappear"
        Me.rbDisappear.Size = New System.Drawing.Size(140, 17)
        Me.rbDisappear.Text = "Wait until it disappears"
        Me.rbDisappear.AutoSize = True
        Me.rbDisappear.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.Text = "Timeout (s)"
        Me.Label8.AutoSize = True
        '
        'nudTimeout
        '
        Me.nudTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudTimeout.Name = "nudTimeout"
        Me.nudTimeout.Size = New System.Drawing.Size(60, 21)
        Me.nudTimeout.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudTimeout.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.nudTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudTimeout.DecimalPlaces = 1
        Me.nudTimeout.TabIndex = 16
        Me.nudTimeout.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudTimeout, "After this time the macro goes on at its OnTimeOut step (or ends)")
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.Text = "Poll (ms)"
        Me.Label9.AutoSize = True
        '
        'nudPoll
        '
        Me.nudPoll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudPoll.Name = "nudPoll"
        Me.nudPoll.Size = New System.Drawing.Size(60, 21)
        Me.nudPoll.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPoll.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.nudPoll.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudPoll.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudPoll.TabIndex = 17
        Me.nudPoll.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudPoll, "Time between two checks")
        '
        'cbExitLoop
        '
        Me.cbExitLoop.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbExitLoop.Name = "cbExitLoop"
        Me.cbExitLoop.Size = New System.Drawing.Size(150, 17)
        Me.cbExitLoop.Text = "Exit the loop when found"
        Me.cbExitLoop.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbExitLoop, 5)
        Me.cbExitLoop.TabIndex = 18
        '
        'ctmPlaceHolders
        '
        Me.ctmPlaceHolders.Name = "ContextMenuStrip1"
        Me.ctmPlaceHolders.ShowImageMargin = False
        Me.ctmPlaceHolders.Size = New System.Drawing.Size(36, 4)
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 7
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 4)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.nudRed, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.nudGreen, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.nudBlue, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblColor, 6, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 25)
        Me.TableLayoutPanel2.TabIndex = 45
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 5)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.cbRestrictX, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbRestrictY, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.NudRestrictRadius, 3, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(200, 25)
        Me.TableLayoutPanel3.TabIndex = 45
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel4, 5)
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.rbAppear, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.rbDisappear, 1, 0)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(200, 25)
        Me.TableLayoutPanel4.TabIndex = 45
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.ColumnCount = 4
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel6, 5)
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.nudTimeout, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label9, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.nudPoll, 3, 0)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(200, 25)
        Me.TableLayoutPanel6.TabIndex = 45
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.Location = New System.Drawing.Point(3, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 40
        Me.btnOk.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(84, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 41
        Me.btnCancel.Text = "Cancel"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel5, 5)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.btnOk, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(162, 29)
        Me.TableLayoutPanel5.TabIndex = 39
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblX, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtX, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblY, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtY, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPick, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbRelative, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbWindowCorner, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbOnlyMouse, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbTolerance, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblToleranceValue, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tbRadius, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRadiusValue, 4, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel6, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cbExitLoop, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 10)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 11
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.TabIndex = 50
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbTolerance, 3)
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbRadius, 3)
        '
        'AddWaitForPixel
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(380, 380)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddWaitForPixel"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 12, 12)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Wait for pixel action"
        CType(Me.nudRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbTolerance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbRadius, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudRestrictRadius, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPoll, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents btnPick As System.Windows.Forms.Button
    Friend WithEvents cbRelative As System.Windows.Forms.CheckBox
    Friend WithEvents cbWindowCorner As System.Windows.Forms.ComboBox
    Friend WithEvents cbOnlyMouse As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudRed As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudGreen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudBlue As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbTolerance As System.Windows.Forms.TrackBar
    Friend WithEvents lblToleranceValue As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbRadius As System.Windows.Forms.TrackBar
    Friend WithEvents lblRadiusValue As System.Windows.Forms.Label
    Friend WithEvents cbRestrictX As System.Windows.Forms.CheckBox
    Friend WithEvents cbRestrictY As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NudRestrictRadius As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbAppear As System.Windows.Forms.RadioButton
    Friend WithEvents rbDisappear As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nudTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudPoll As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbExitLoop As System.Windows.Forms.CheckBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ctmPlaceHolders As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
End Class
