<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AddOSD
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.ctmPlaceHolders = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAlignLeft = New System.Windows.Forms.Button()
        Me.btnAlignCenter = New System.Windows.Forms.Button()
        Me.btnAlignRight = New System.Windows.Forms.Button()
        Me.nudDisplayTime = New System.Windows.Forms.NumericUpDown()
        Me.cbSelectedText = New System.Windows.Forms.ComboBox()
        Me.cbOSDName = New System.Windows.Forms.ComboBox()
        Me.rbTopLeft = New System.Windows.Forms.RadioButton()
        Me.rbBottomRight = New System.Windows.Forms.RadioButton()
        Me.rbBottomCenter = New System.Windows.Forms.RadioButton()
        Me.rbBottomLeft = New System.Windows.Forms.RadioButton()
        Me.rbCenter = New System.Windows.Forms.RadioButton()
        Me.rbTopRight = New System.Windows.Forms.RadioButton()
        Me.rbTopCenter = New System.Windows.Forms.RadioButton()
        Me.cbScreen = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbManual = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.btnAddLine = New System.Windows.Forms.Button()
        Me.btnDeleteLine = New System.Windows.Forms.Button()
        Me.cbPreview = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTransp = New System.Windows.Forms.Label()
        Me.tbTransparency = New System.Windows.Forms.TrackBar()
        Me.nudOSDHeight = New System.Windows.Forms.NumericUpDown()
        Me.nudOSDWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.nudDisplayTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        CType(Me.tbTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOSDHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOSDWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel12.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(84, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.AutoSize = True
        Me.btnOk.Location = New System.Drawing.Point(3, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 27
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'txtText
        '
        Me.txtText.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.txtText.ContextMenuStrip = Me.ctmPlaceHolders
        Me.txtText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtText.Location = New System.Drawing.Point(3, 71)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtText.Size = New System.Drawing.Size(386, 77)
        Me.txtText.TabIndex = 6
        '
        'ctmPlaceHolders
        '
        Me.ctmPlaceHolders.Name = "ContextMenuStrip1"
        Me.ctmPlaceHolders.ShowImageMargin = False
        Me.ctmPlaceHolders.Size = New System.Drawing.Size(36, 4)
        '
        'btnAlignLeft
        '
        Me.btnAlignLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAlignLeft.AutoSize = True
        Me.btnAlignLeft.Image = My.Resources.Resources.LeftAlign
        Me.btnAlignLeft.Location = New System.Drawing.Point(3, 3)
        Me.btnAlignLeft.Name = "btnAlignLeft"
        Me.btnAlignLeft.Size = New System.Drawing.Size(29, 23)
        Me.btnAlignLeft.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnAlignLeft, "Left align")
        Me.btnAlignLeft.UseVisualStyleBackColor = True
        '
        'btnAlignCenter
        '
        Me.btnAlignCenter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAlignCenter.AutoSize = True
        Me.btnAlignCenter.Image = My.Resources.Resources.CenterAlign
        Me.btnAlignCenter.Location = New System.Drawing.Point(38, 3)
        Me.btnAlignCenter.Name = "btnAlignCenter"
        Me.btnAlignCenter.Size = New System.Drawing.Size(29, 23)
        Me.btnAlignCenter.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnAlignCenter, "Center")
        Me.btnAlignCenter.UseVisualStyleBackColor = True
        '
        'btnAlignRight
        '
        Me.btnAlignRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAlignRight.AutoSize = True
        Me.btnAlignRight.Image = My.Resources.Resources.RightAlign
        Me.btnAlignRight.Location = New System.Drawing.Point(73, 3)
        Me.btnAlignRight.Name = "btnAlignRight"
        Me.btnAlignRight.Size = New System.Drawing.Size(29, 23)
        Me.btnAlignRight.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnAlignRight, "Right align")
        Me.btnAlignRight.UseVisualStyleBackColor = True
        '
        'nudDisplayTime
        '
        Me.nudDisplayTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudDisplayTime.AutoSize = False
        Me.nudDisplayTime.DecimalPlaces = 3
        Me.nudDisplayTime.Increment = New Decimal(New Integer() {5, 0, 0, 196608})
        Me.nudDisplayTime.Location = New System.Drawing.Point(224, 0)
        Me.nudDisplayTime.Margin = New System.Windows.Forms.Padding(0)
        Me.nudDisplayTime.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudDisplayTime.Name = "nudDisplayTime"
        Me.nudDisplayTime.Size = New System.Drawing.Size(69, 21)
        Me.nudDisplayTime.TabIndex = 25
        Me.nudDisplayTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudDisplayTime, "If you set display time < 0.300 the display time is multiplied with ammount of ch" &
        "ars" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(the minimum display time is 0.5 seconds in case there are very few chars " &
        "to display)")
        Me.nudDisplayTime.Value = New Decimal(New Integer() {75, 0, 0, 196608})
        '
        'cbSelectedText
        '
        Me.cbSelectedText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSelectedText.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSelectedText.FormattingEnabled = True
        Me.cbSelectedText.Location = New System.Drawing.Point(3, 4)
        Me.cbSelectedText.Name = "cbSelectedText"
        Me.cbSelectedText.Size = New System.Drawing.Size(218, 21)
        Me.cbSelectedText.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cbSelectedText, "Select text to edit (or click on a text in OSD display)")
        '
        'cbOSDName
        '
        Me.cbOSDName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbOSDName.FormattingEnabled = True
        Me.cbOSDName.Location = New System.Drawing.Point(67, 3)
        Me.cbOSDName.Name = "cbOSDName"
        Me.cbOSDName.Size = New System.Drawing.Size(222, 21)
        Me.cbOSDName.TabIndex = 1
        Me.cbOSDName.Text = "MyOSD"
        Me.ToolTip1.SetToolTip(Me.cbOSDName, "Used to identify multiple OSD elements" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: OSD elements with the" &
        " same name are ""reused"" and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "only disposed if not used for 1 hour to prevent flickering!")
        '
        'rbTopLeft
        '
        Me.rbTopLeft.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbTopLeft.AutoCheck = False
        Me.rbTopLeft.AutoSize = True
        Me.rbTopLeft.BackColor = System.Drawing.SystemColors.Control
        Me.rbTopLeft.Location = New System.Drawing.Point(8, 8)
        Me.rbTopLeft.Name = "rbTopLeft"
        Me.rbTopLeft.Size = New System.Drawing.Size(14, 13)
        Me.rbTopLeft.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.rbTopLeft, "TopLeft")
        Me.rbTopLeft.UseVisualStyleBackColor = False
        '
        'rbBottomRight
        '
        Me.rbBottomRight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbBottomRight.AutoCheck = False
        Me.rbBottomRight.AutoSize = True
        Me.rbBottomRight.BackColor = System.Drawing.SystemColors.Control
        Me.rbBottomRight.Location = New System.Drawing.Point(48, 46)
        Me.rbBottomRight.Name = "rbBottomRight"
        Me.rbBottomRight.Size = New System.Drawing.Size(14, 13)
        Me.rbBottomRight.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.rbBottomRight, "BottomRight")
        Me.rbBottomRight.UseVisualStyleBackColor = False
        '
        'rbBottomCenter
        '
        Me.rbBottomCenter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbBottomCenter.AutoCheck = False
        Me.rbBottomCenter.AutoSize = True
        Me.rbBottomCenter.BackColor = System.Drawing.SystemColors.Control
        Me.rbBottomCenter.Location = New System.Drawing.Point(28, 46)
        Me.rbBottomCenter.Name = "rbBottomCenter"
        Me.rbBottomCenter.Size = New System.Drawing.Size(14, 13)
        Me.rbBottomCenter.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.rbBottomCenter, "BottomCenter")
        Me.rbBottomCenter.UseVisualStyleBackColor = False
        '
        'rbBottomLeft
        '
        Me.rbBottomLeft.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbBottomLeft.AutoCheck = False
        Me.rbBottomLeft.AutoSize = True
        Me.rbBottomLeft.BackColor = System.Drawing.SystemColors.Control
        Me.rbBottomLeft.Location = New System.Drawing.Point(8, 46)
        Me.rbBottomLeft.Name = "rbBottomLeft"
        Me.rbBottomLeft.Size = New System.Drawing.Size(14, 13)
        Me.rbBottomLeft.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.rbBottomLeft, "BottomLeft")
        Me.rbBottomLeft.UseVisualStyleBackColor = False
        '
        'rbCenter
        '
        Me.rbCenter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbCenter.AutoCheck = False
        Me.rbCenter.AutoSize = True
        Me.rbCenter.BackColor = System.Drawing.SystemColors.Control
        Me.rbCenter.Location = New System.Drawing.Point(28, 27)
        Me.rbCenter.Name = "rbCenter"
        Me.rbCenter.Size = New System.Drawing.Size(14, 13)
        Me.rbCenter.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.rbCenter, "Center")
        Me.rbCenter.UseVisualStyleBackColor = False
        '
        'rbTopRight
        '
        Me.rbTopRight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbTopRight.AutoCheck = False
        Me.rbTopRight.AutoSize = True
        Me.rbTopRight.BackColor = System.Drawing.SystemColors.Control
        Me.rbTopRight.Location = New System.Drawing.Point(48, 8)
        Me.rbTopRight.Name = "rbTopRight"
        Me.rbTopRight.Size = New System.Drawing.Size(14, 13)
        Me.rbTopRight.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.rbTopRight, "TopRight")
        Me.rbTopRight.UseVisualStyleBackColor = False
        '
        'rbTopCenter
        '
        Me.rbTopCenter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbTopCenter.AutoCheck = False
        Me.rbTopCenter.AutoSize = True
        Me.rbTopCenter.BackColor = System.Drawing.SystemColors.Control
        Me.rbTopCenter.Checked = True
        Me.rbTopCenter.Location = New System.Drawing.Point(28, 8)
        Me.rbTopCenter.Name = "rbTopCenter"
        Me.rbTopCenter.Size = New System.Drawing.Size(14, 13)
        Me.rbTopCenter.TabIndex = 14
        Me.rbTopCenter.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbTopCenter, "TopCenter")
        Me.rbTopCenter.UseVisualStyleBackColor = False
        '
        'cbScreen
        '
        Me.cbScreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbScreen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbScreen.FormattingEnabled = True
        Me.cbScreen.Location = New System.Drawing.Point(3, 3)
        Me.cbScreen.Name = "cbScreen"
        Me.cbScreen.Size = New System.Drawing.Size(121, 21)
        Me.cbScreen.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.cbScreen, "Select display")
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "X"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Y"
        '
        'rbManual
        '
        Me.rbManual.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbManual.AutoCheck = False
        Me.rbManual.AutoSize = True
        Me.TableLayoutPanel8.SetColumnSpan(Me.rbManual, 2)
        Me.rbManual.Location = New System.Drawing.Point(3, 3)
        Me.rbManual.Name = "rbManual"
        Me.rbManual.Size = New System.Drawing.Size(59, 17)
        Me.rbManual.TabIndex = 20
        Me.rbManual.Text = "Manual"
        Me.rbManual.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel5)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 189)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(386, 125)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "OSD Position"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel8, 2, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel7, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox2, 1, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(380, 105)
        Me.TableLayoutPanel5.TabIndex = 12
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel8.AutoSize = True
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel8.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.rbManual, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.txtX, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.txtY, 1, 2)
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(225, 14)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 3
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(125, 77)
        Me.TableLayoutPanel8.TabIndex = 20
        '
        'txtX
        '
        Me.txtX.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.txtX.ContextMenuStrip = Me.ctmPlaceHolders
        Me.txtX.Location = New System.Drawing.Point(22, 26)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(100, 21)
        Me.txtX.TabIndex = 23
        '
        'txtY
        '
        Me.txtY.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.txtY.ContextMenuStrip = Me.ctmPlaceHolders
        Me.txtY.Location = New System.Drawing.Point(22, 53)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(100, 21)
        Me.txtY.TabIndex = 24
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel7.AutoSize = True
        Me.TableLayoutPanel7.ColumnCount = 1
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.cbScreen, 0, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(29, 4)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 2
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(127, 96)
        Me.TableLayoutPanel7.TabIndex = 12
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel1.Controls.Add(Me.TableLayoutPanel6)
        Me.Panel1.Location = New System.Drawing.Point(27, 27)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(72, 69)
        Me.Panel1.TabIndex = 42
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel6.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel6.ColumnCount = 3
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.Controls.Add(Me.rbBottomRight, 2, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.rbTopLeft, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.rbBottomCenter, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.rbTopCenter, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.rbBottomLeft, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.rbTopRight, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.rbCenter, 1, 1)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.None
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.Padding = New System.Windows.Forms.Padding(5)
        Me.TableLayoutPanel6.RowCount = 3
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(70, 67)
        Me.TableLayoutPanel6.TabIndex = 43
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBox2.Location = New System.Drawing.Point(189, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(2, 99)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'btnFont
        '
        Me.btnFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFont.AutoSize = True
        Me.btnFont.Location = New System.Drawing.Point(212, 3)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(81, 23)
        Me.btnFont.TabIndex = 10
        Me.btnFont.Text = "Select font..."
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'btnColor
        '
        Me.btnColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnColor.AutoSize = True
        Me.btnColor.Location = New System.Drawing.Point(299, 3)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(84, 23)
        Me.btnColor.TabIndex = 11
        Me.btnColor.Text = "Select color..."
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'btnAddLine
        '
        Me.btnAddLine.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddLine.AutoSize = True
        Me.btnAddLine.Location = New System.Drawing.Point(227, 3)
        Me.btnAddLine.Name = "btnAddLine"
        Me.btnAddLine.Size = New System.Drawing.Size(75, 23)
        Me.btnAddLine.TabIndex = 4
        Me.btnAddLine.Text = "Add text"
        Me.btnAddLine.UseVisualStyleBackColor = True
        '
        'btnDeleteLine
        '
        Me.btnDeleteLine.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDeleteLine.AutoSize = True
        Me.btnDeleteLine.Location = New System.Drawing.Point(308, 3)
        Me.btnDeleteLine.Name = "btnDeleteLine"
        Me.btnDeleteLine.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteLine.TabIndex = 5
        Me.btnDeleteLine.Text = "Delete text"
        Me.btnDeleteLine.UseVisualStyleBackColor = True
        '
        'cbPreview
        '
        Me.cbPreview.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbPreview.AutoSize = True
        Me.cbPreview.Location = New System.Drawing.Point(295, 5)
        Me.cbPreview.Name = "cbPreview"
        Me.cbPreview.Size = New System.Drawing.Size(88, 17)
        Me.cbPreview.TabIndex = 2
        Me.cbPreview.Text = "Preview OSD"
        Me.cbPreview.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(218, 13)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Display time (< 0.3 = per char, 0 = no hide)"
        '
        'lblTransp
        '
        Me.lblTransp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTransp.AutoSize = True
        Me.lblTransp.Location = New System.Drawing.Point(206, 17)
        Me.lblTransp.Name = "lblTransp"
        Me.lblTransp.Size = New System.Drawing.Size(101, 13)
        Me.lblTransp.TabIndex = 38
        Me.lblTransp.Text = "Transparency (5%)"
        '
        'tbTransparency
        '
        Me.tbTransparency.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbTransparency.AutoSize = False
        Me.tbTransparency.Location = New System.Drawing.Point(3, 3)
        Me.tbTransparency.Maximum = 100
        Me.tbTransparency.Name = "tbTransparency"
        Me.tbTransparency.Size = New System.Drawing.Size(197, 42)
        Me.tbTransparency.TabIndex = 26
        Me.tbTransparency.TickFrequency = 5
        Me.tbTransparency.Value = 5
        '
        'nudOSDHeight
        '
        Me.nudOSDHeight.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudOSDHeight.AutoSize = False
        Me.nudOSDHeight.Location = New System.Drawing.Point(200, 0)
        Me.nudOSDHeight.Margin = New System.Windows.Forms.Padding(0)
        Me.nudOSDHeight.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nudOSDHeight.Name = "nudOSDHeight"
        Me.nudOSDHeight.Size = New System.Drawing.Size(83, 21)
        Me.nudOSDHeight.TabIndex = 24
        Me.nudOSDHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudOSDHeight.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'nudOSDWidth
        '
        Me.nudOSDWidth.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudOSDWidth.AutoSize = False
        Me.nudOSDWidth.Location = New System.Drawing.Point(63, 0)
        Me.nudOSDWidth.Margin = New System.Windows.Forms.Padding(0)
        Me.nudOSDWidth.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nudOSDWidth.Name = "nudOSDWidth"
        Me.nudOSDWidth.Size = New System.Drawing.Size(83, 21)
        Me.nudOSDWidth.TabIndex = 23
        Me.nudOSDWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudOSDWidth.Value = New Decimal(New Integer() {450, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(159, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Height"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "OSD width"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "OSD Name"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel12, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel11, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel10, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel9, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtText, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(392, 454)
        Me.TableLayoutPanel1.TabIndex = 41
        '
        'TableLayoutPanel12
        '
        Me.TableLayoutPanel12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TableLayoutPanel12.AutoSize = True
        Me.TableLayoutPanel12.ColumnCount = 2
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel12.Controls.Add(Me.btnOk, 0, 0)
        Me.TableLayoutPanel12.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel12.Location = New System.Drawing.Point(115, 425)
        Me.TableLayoutPanel12.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        Me.TableLayoutPanel12.RowCount = 1
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel12.Size = New System.Drawing.Size(162, 29)
        Me.TableLayoutPanel12.TabIndex = 27
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel11.AutoSize = True
        Me.TableLayoutPanel11.ColumnCount = 2
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel11.Controls.Add(Me.lblTransp, 1, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.tbTransparency, 0, 0)
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(3, 374)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 1
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(386, 48)
        Me.TableLayoutPanel11.TabIndex = 26
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel10.AutoSize = True
        Me.TableLayoutPanel10.ColumnCount = 2
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel10.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.nudDisplayTime, 1, 0)
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 347)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 1
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(386, 21)
        Me.TableLayoutPanel10.TabIndex = 25
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel9.AutoSize = True
        Me.TableLayoutPanel9.ColumnCount = 5
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel9.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.nudOSDWidth, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.nudOSDHeight, 4, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Label5, 3, 0)
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 320)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(386, 21)
        Me.TableLayoutPanel9.TabIndex = 23
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 6
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.btnAlignLeft, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnAlignCenter, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnAlignRight, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnFont, 4, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnColor, 5, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 154)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(386, 29)
        Me.TableLayoutPanel4.TabIndex = 7
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.cbSelectedText, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnAddLine, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnDeleteLine, 2, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(386, 29)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbOSDName, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbPreview, 2, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(386, 27)
        Me.TableLayoutPanel2.TabIndex = 42
        '
        'AddOSD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(416, 478)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(413, 485)
        Me.Name = "AddOSD"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add OSD"
        CType(Me.nudDisplayTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        CType(Me.tbTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOSDHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOSDWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel12.ResumeLayout(False)
        Me.TableLayoutPanel12.PerformLayout()
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents ctmPlaceHolders As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbTopLeft As System.Windows.Forms.RadioButton
    Friend WithEvents rbManual As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents btnAlignLeft As System.Windows.Forms.Button
    Friend WithEvents btnAlignCenter As System.Windows.Forms.Button
    Friend WithEvents btnAlignRight As System.Windows.Forms.Button
    Friend WithEvents btnAddLine As System.Windows.Forms.Button
    Friend WithEvents btnDeleteLine As System.Windows.Forms.Button
    Friend WithEvents cbPreview As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudDisplayTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTransp As System.Windows.Forms.Label
    Friend WithEvents tbTransparency As System.Windows.Forms.TrackBar
    Friend WithEvents nudOSDHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudOSDWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rbBottomRight As System.Windows.Forms.RadioButton
    Friend WithEvents rbBottomCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rbBottomLeft As System.Windows.Forms.RadioButton
    Friend WithEvents rbCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rbTopRight As System.Windows.Forms.RadioButton
    Friend WithEvents rbTopCenter As System.Windows.Forms.RadioButton
    Friend WithEvents cbSelectedText As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbOSDName As System.Windows.Forms.ComboBox
    Friend WithEvents cbScreen As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
