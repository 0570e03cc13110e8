<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddKeyboard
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
        Me.btnKeyCodeList = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnKeypress = New System.Windows.Forms.Button()
        Me.cbLShift = New System.Windows.Forms.CheckBox()
        Me.cbLCTRL = New System.Windows.Forms.CheckBox()
        Me.cbLAlt = New System.Windows.Forms.CheckBox()
        Me.cbLWin = New System.Windows.Forms.CheckBox()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.rbClick = New System.Windows.Forms.RadioButton()
        Me.rbKeyDown = New System.Windows.Forms.RadioButton()
        Me.rbKeyUp = New System.Windows.Forms.RadioButton()
        Me.cbRWin = New System.Windows.Forms.CheckBox()
        Me.cbRAlt = New System.Windows.Forms.CheckBox()
        Me.cbRCTRL = New System.Windows.Forms.CheckBox()
        Me.cbRShift = New System.Windows.Forms.CheckBox()
        Me.cbKeyCodes = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudClicksDelay = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.nudClicksDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnKeyCodeList
        '
        Me.btnKeyCodeList.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnKeyCodeList, 2)
        Me.btnKeyCodeList.Location = New System.Drawing.Point(3, 143)
        Me.btnKeyCodeList.Name = "btnKeyCodeList"
        Me.btnKeyCodeList.Size = New System.Drawing.Size(130, 31)
        Me.btnKeyCodeList.TabIndex = 10
        Me.btnKeyCodeList.TabStop = False
        Me.btnKeyCodeList.Text = "Keycodelist"
        Me.btnKeyCodeList.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOk.AutoSize = True
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(91, 189)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(88, 28)
        Me.btnOk.TabIndex = 11
        Me.btnOk.TabStop = False
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnKeypress
        '
        Me.btnKeypress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnKeypress.BackColor = System.Drawing.SystemColors.Window
        Me.btnKeypress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKeypress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnKeypress.Location = New System.Drawing.Point(4, 4)
        Me.btnKeypress.Name = "btnKeypress"
        Me.btnKeypress.Size = New System.Drawing.Size(260, 25)
        Me.btnKeypress.TabIndex = 0
        Me.btnKeypress.TabStop = False
        Me.btnKeypress.Text = "Please press a key"
        Me.btnKeypress.UseVisualStyleBackColor = False
        '
        'cbLShift
        '
        Me.cbLShift.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbLShift.AutoSize = True
        Me.cbLShift.Location = New System.Drawing.Point(14, 3)
        Me.cbLShift.Name = "cbLShift"
        Me.cbLShift.Size = New System.Drawing.Size(50, 17)
        Me.cbLShift.TabIndex = 3
        Me.cbLShift.TabStop = False
        Me.cbLShift.Text = "lShift"
        Me.cbLShift.UseVisualStyleBackColor = True
        '
        'cbLCTRL
        '
        Me.cbLCTRL.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbLCTRL.AutoSize = True
        Me.cbLCTRL.Location = New System.Drawing.Point(82, 3)
        Me.cbLCTRL.Name = "cbLCTRL"
        Me.cbLCTRL.Size = New System.Drawing.Size(53, 17)
        Me.cbLCTRL.TabIndex = 4
        Me.cbLCTRL.TabStop = False
        Me.cbLCTRL.Text = "lCTRL"
        Me.cbLCTRL.UseVisualStyleBackColor = True
        '
        'cbLAlt
        '
        Me.cbLAlt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbLAlt.AutoSize = True
        Me.cbLAlt.Location = New System.Drawing.Point(143, 3)
        Me.cbLAlt.Name = "cbLAlt"
        Me.cbLAlt.Size = New System.Drawing.Size(41, 17)
        Me.cbLAlt.TabIndex = 5
        Me.cbLAlt.TabStop = False
        Me.cbLAlt.Text = "lAlt"
        Me.cbLAlt.UseVisualStyleBackColor = True
        '
        'cbLWin
        '
        Me.cbLWin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbLWin.AutoSize = True
        Me.cbLWin.Location = New System.Drawing.Point(204, 3)
        Me.cbLWin.Name = "cbLWin"
        Me.cbLWin.Size = New System.Drawing.Size(46, 17)
        Me.cbLWin.TabIndex = 6
        Me.cbLWin.TabStop = False
        Me.cbLWin.Text = "lWin"
        Me.cbLWin.UseVisualStyleBackColor = True
        '
        'btnClearAll
        '
        Me.btnClearAll.AutoSize = True
        Me.btnClearAll.Location = New System.Drawing.Point(185, 143)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(84, 31)
        Me.btnClearAll.TabIndex = 12
        Me.btnClearAll.TabStop = False
        Me.btnClearAll.Text = "Clear All"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'rbClick
        '
        Me.rbClick.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbClick.AutoSize = True
        Me.rbClick.Checked = True
        Me.rbClick.Location = New System.Drawing.Point(21, 3)
        Me.rbClick.Name = "rbClick"
        Me.rbClick.Size = New System.Drawing.Size(46, 17)
        Me.rbClick.TabIndex = 13
        Me.rbClick.TabStop = True
        Me.rbClick.Text = "Click"
        Me.ToolTip1.SetToolTip(Me.rbClick, "Sends a Key press, (Key down and Key up event)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: Use this if you are not sure what to select")
        Me.rbClick.UseVisualStyleBackColor = True
        '
        'rbKeyDown
        '
        Me.rbKeyDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbKeyDown.AutoSize = True
        Me.rbKeyDown.Location = New System.Drawing.Point(99, 3)
        Me.rbKeyDown.Name = "rbKeyDown"
        Me.rbKeyDown.Size = New System.Drawing.Size(72, 17)
        Me.rbKeyDown.TabIndex = 14
        Me.rbKeyDown.Text = "Key down"
        Me.ToolTip1.SetToolTip(Me.rbKeyDown, "Send Key down event (use Key up, or press the Key to canel it)")
        Me.rbKeyDown.UseVisualStyleBackColor = True
        '
        'rbKeyUp
        '
        Me.rbKeyUp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbKeyUp.AutoSize = True
        Me.rbKeyUp.Location = New System.Drawing.Point(198, 3)
        Me.rbKeyUp.Name = "rbKeyUp"
        Me.rbKeyUp.Size = New System.Drawing.Size(58, 17)
        Me.rbKeyUp.TabIndex = 15
        Me.rbKeyUp.Text = "Key up"
        Me.ToolTip1.SetToolTip(Me.rbKeyUp, "Send Key up event (to cancel Key down event)")
        Me.rbKeyUp.UseVisualStyleBackColor = True
        '
        'cbRWin
        '
        Me.cbRWin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRWin.AutoSize = True
        Me.cbRWin.Location = New System.Drawing.Point(203, 26)
        Me.cbRWin.Name = "cbRWin"
        Me.cbRWin.Size = New System.Drawing.Size(48, 17)
        Me.cbRWin.TabIndex = 19
        Me.cbRWin.TabStop = False
        Me.cbRWin.Text = "rWin"
        Me.cbRWin.UseVisualStyleBackColor = True
        '
        'cbRAlt
        '
        Me.cbRAlt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRAlt.AutoSize = True
        Me.cbRAlt.Location = New System.Drawing.Point(142, 26)
        Me.cbRAlt.Name = "cbRAlt"
        Me.cbRAlt.Size = New System.Drawing.Size(43, 17)
        Me.cbRAlt.TabIndex = 18
        Me.cbRAlt.TabStop = False
        Me.cbRAlt.Text = "rAlt"
        Me.cbRAlt.UseVisualStyleBackColor = True
        '
        'cbRCTRL
        '
        Me.cbRCTRL.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRCTRL.AutoSize = True
        Me.cbRCTRL.Location = New System.Drawing.Point(81, 26)
        Me.cbRCTRL.Name = "cbRCTRL"
        Me.cbRCTRL.Size = New System.Drawing.Size(55, 17)
        Me.cbRCTRL.TabIndex = 17
        Me.cbRCTRL.TabStop = False
        Me.cbRCTRL.Text = "rCTRL"
        Me.cbRCTRL.UseVisualStyleBackColor = True
        '
        'cbRShift
        '
        Me.cbRShift.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbRShift.AutoSize = True
        Me.cbRShift.Location = New System.Drawing.Point(13, 26)
        Me.cbRShift.Name = "cbRShift"
        Me.cbRShift.Size = New System.Drawing.Size(52, 17)
        Me.cbRShift.TabIndex = 16
        Me.cbRShift.TabStop = False
        Me.cbRShift.Text = "rShift"
        Me.cbRShift.UseVisualStyleBackColor = True
        '
        'cbKeyCodes
        '
        Me.cbKeyCodes.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbKeyCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKeyCodes.FormattingEnabled = True
        Me.cbKeyCodes.Location = New System.Drawing.Point(5, 6)
        Me.cbKeyCodes.Name = "cbKeyCodes"
        Me.cbKeyCodes.Size = New System.Drawing.Size(258, 21)
        Me.cbKeyCodes.TabIndex = 20
        Me.cbKeyCodes.TabStop = False
        Me.cbKeyCodes.Visible = False
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(46, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Click duration(s)"
        '
        'nudClicksDelay
        '
        Me.nudClicksDelay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudClicksDelay.AutoSize = False
        Me.nudClicksDelay.DecimalPlaces = 3
        Me.nudClicksDelay.Increment = New Decimal(New Integer() {5, 0, 0, 196608})
        Me.nudClicksDelay.Location = New System.Drawing.Point(133, 0)
        Me.nudClicksDelay.Margin = New System.Windows.Forms.Padding(0)
        Me.nudClicksDelay.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudClicksDelay.Name = "nudClicksDelay"
        Me.nudClicksDelay.Size = New System.Drawing.Size(79, 21)
        Me.nudClicksDelay.TabIndex = 24
        Me.nudClicksDelay.TabStop = False
        Me.nudClicksDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudClicksDelay, "Duration between Key down and Key up for ""Click"" event")
        Me.nudClicksDelay.Value = New Decimal(New Integer() {20, 0, 0, 196608})
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.99999!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.00001!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClearAll, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnKeyCodeList, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.rbClick, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rbKeyDown, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rbKeyUp, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(272, 220)
        Me.TableLayoutPanel1.TabIndex = 26
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cbLShift, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbLCTRL, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbLAlt, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbLWin, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRWin, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRShift, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRAlt, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRCTRL, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 64)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(266, 46)
        Me.TableLayoutPanel2.TabIndex = 27
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Controls.Add(Me.cbKeyCodes)
        Me.Panel1.Controls.Add(Me.btnKeypress)
        Me.Panel1.Location = New System.Drawing.Point(3, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(266, 32)
        Me.Panel1.TabIndex = 16
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 3)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.nudClicksDelay, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 116)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(266, 21)
        Me.TableLayoutPanel3.TabIndex = 28
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'AddKeyboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(296, 244)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddKeyboard"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Keyboard action"
        CType(Me.nudClicksDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnKeyCodeList As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnKeypress As System.Windows.Forms.Button
    Friend WithEvents cbLShift As System.Windows.Forms.CheckBox
    Friend WithEvents cbLCTRL As System.Windows.Forms.CheckBox
    Friend WithEvents cbLAlt As System.Windows.Forms.CheckBox
    Friend WithEvents cbLWin As System.Windows.Forms.CheckBox
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents rbClick As System.Windows.Forms.RadioButton
    Friend WithEvents rbKeyDown As System.Windows.Forms.RadioButton
    Friend WithEvents rbKeyUp As System.Windows.Forms.RadioButton
    Friend WithEvents cbRWin As System.Windows.Forms.CheckBox
    Friend WithEvents cbRAlt As System.Windows.Forms.CheckBox
    Friend WithEvents cbRCTRL As System.Windows.Forms.CheckBox
    Friend WithEvents cbRShift As System.Windows.Forms.CheckBox
    Friend WithEvents cbKeyCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudClicksDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
