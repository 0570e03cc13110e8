<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddMouse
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
        Me.cbMove = New System.Windows.Forms.CheckBox()
        Me.lblX = New System.Windows.Forms.Label()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.lblY = New System.Windows.Forms.Label()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.cbPosition = New System.Windows.Forms.ComboBox()
        Me.cbWindowCorner = New System.Windows.Forms.ComboBox()
        Me.cbClick = New System.Windows.Forms.CheckBox()
        Me.cbButtonAction = New System.Windows.Forms.ComboBox()
        Me.lblClicks = New System.Windows.Forms.Label()
        Me.nudClicks = New System.Windows.Forms.NumericUpDown()
        Me.cbLeft = New System.Windows.Forms.CheckBox()
        Me.cbRight = New System.Windows.Forms.CheckBox()
        Me.cbMiddle = New System.Windows.Forms.CheckBox()
        Me.cbX1 = New System.Windows.Forms.CheckBox()
        Me.cbX2 = New System.Windows.Forms.CheckBox()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.nudClickDuration = New System.Windows.Forms.NumericUpDown()
        Me.cbScroll = New System.Windows.Forms.CheckBox()
        Me.lblScroll = New System.Windows.Forms.Label()
        Me.nudScrollDistance = New System.Windows.Forms.NumericUpDown()
        Me.cbReturn = New System.Windows.Forms.CheckBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ctmPlaceHolders = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.nudClicks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudClickDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudScrollDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbMove
        '
        Me.cbMove.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbMove.Name = "cbMove"
        Me.cbMove.Size = New System.Drawing.Size(66, 17)
        Me.cbMove.Text = "Move to"
        Me.cbMove.AutoSize = True
        Me.cbMove.TabIndex = 0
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
        Me.txtX.TabIndex = 1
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
        Me.txtY.TabIndex = 2
        Me.txtY.ContextMenuStrip = Me.ctmPlaceHolders
        Me.ToolTip1.SetToolTip(Me.txtY, "A number, or a variable (right-click)")
        '
        'cbPosition
        '
        Me.cbPosition.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbPosition.Name = "cbPosition"
        Me.cbPosition.Size = New System.Drawing.Size(150, 21)
        Me.cbPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPosition.FormattingEnabled = True
        Me.cbPosition.Items.AddRange(New Object() {"Screen position", "Relative to window", "Relative to pointer", "Relative to last set position"})
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbPosition, 2)
        Me.cbPosition.TabIndex = 3
        '
        'cbWindowCorner
        '
        Me.cbWindowCorner.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbWindowCorner.Name = "cbWindowCorner"
        Me.cbWindowCorner.Size = New System.Drawing.Size(100, 21)
        Me.cbWindowCorner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWindowCorner.FormattingEnabled = True
        Me.cbWindowCorner.Items.AddRange(New Object() {"Top left", "Top right", "Bottom left", "Bottom right", "Center"})
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbWindowCorner, 2)
        Me.cbWindowCorner.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cbWindowCorner, "Corner of the active window the position is measured from")
        '
        'cbClick
        '
        Me.cbClick.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbClick.Name = "cbClick"
        Me.cbClick.Size = New System.Drawing.Size(50, 17)
        Me.cbClick.Text = "Click"
        Me.cbClick.AutoSize = True
        Me.cbClick.TabIndex = 5
        '
        'cbButtonAction
        '
        Me.cbButtonAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbButtonAction.Name = "cbButtonAction"
        Me.cbButtonAction.Size = New System.Drawing.Size(100, 21)
        Me.cbButtonAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbButtonAction.FormattingEnabled = True
        Me.cbButtonAction.Items.AddRange(New Object() {"Click", "Button down", "Button up"})
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbButtonAction, 2)
        Me.cbButtonAction.TabIndex = 6
        '
        'lblClicks
        '
        Me.lblClicks.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblClicks.Name = "lblClicks"
        Me.lblClicks.Size = New System.Drawing.Size(35, 13)
        Me.lblClicks.Text = "Times"
        Me.lblClicks.AutoSize = True
        '
        'nudClicks
        '
        Me.nudClicks.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudClicks.Name = "nudClicks"
        Me.nudClicks.Size = New System.Drawing.Size(60, 21)
        Me.nudClicks.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudClicks.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudClicks.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudClicks.TabIndex = 7
        Me.nudClicks.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cbLeft
        '
        Me.cbLeft.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbLeft.Name = "cbLeft"
        Me.cbLeft.Size = New System.Drawing.Size(55, 17)
        Me.cbLeft.Text = "Left"
        Me.cbLeft.AutoSize = True
        Me.cbLeft.TabIndex = 8
        '
        'cbRight
        '
        Me.cbRight.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbRight.Name = "cbRight"
        Me.cbRight.Size = New System.Drawing.Size(55, 17)
        Me.cbRight.Text = "Right"
        Me.cbRight.AutoSize = True
        Me.cbRight.TabIndex = 9
        '
        'cbMiddle
        '
        Me.cbMiddle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbMiddle.Name = "cbMiddle"
        Me.cbMiddle.Size = New System.Drawing.Size(55, 17)
        Me.cbMiddle.Text = "Middle"
        Me.cbMiddle.AutoSize = True
        Me.cbMiddle.TabIndex = 10
        '
        'cbX1
        '
        Me.cbX1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbX1.Name = "cbX1"
        Me.cbX1.Size = New System.Drawing.Size(55, 17)
        Me.cbX1.Text = "X1"
        Me.cbX1.AutoSize = True
        Me.cbX1.TabIndex = 11
        '
        'cbX2
        '
        Me.cbX2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbX2.Name = "cbX2"
        Me.cbX2.Size = New System.Drawing.Size(55, 17)
        Me.cbX2.Text = "X2"
        Me.cbX2.AutoSize = True
        Me.cbX2.TabIndex = 12
        Me.cbLeft.Checked = True
        Me.cbLeft.CheckState = System.Windows.Forms.CheckState.Checked
        '
        'lblDuration
        '
        Me.lblDuration.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(100, 13)
        Me.lblDuration.Text = "Click duration (ms)"
        Me.lblDuration.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblDuration, 3)
        '
        'nudClickDuration
        '
        Me.nudClickDuration.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudClickDuration.Name = "nudClickDuration"
        Me.nudClickDuration.Size = New System.Drawing.Size(60, 21)
        Me.nudClickDuration.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudClickDuration.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.nudClickDuration.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudClickDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudClickDuration.TabIndex = 13
        '
        'cbScroll
        '
        Me.cbScroll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbScroll.Name = "cbScroll"
        Me.cbScroll.Size = New System.Drawing.Size(55, 17)
        Me.cbScroll.Text = "Scroll"
        Me.cbScroll.AutoSize = True
        Me.cbScroll.TabIndex = 14
        '
        'lblScroll
        '
        Me.lblScroll.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblScroll.Name = "lblScroll"
        Me.lblScroll.Size = New System.Drawing.Size(200, 13)
        Me.lblScroll.Text = "Distance (+/-120 per notch)"
        Me.lblScroll.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblScroll, 3)
        '
        'nudScrollDistance
        '
        Me.nudScrollDistance.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudScrollDistance.Name = "nudScrollDistance"
        Me.nudScrollDistance.Size = New System.Drawing.Size(60, 21)
        Me.nudScrollDistance.Minimum = New Decimal(New Integer() {12000, 0, 0, -2147483648})
        Me.nudScrollDistance.Maximum = New Decimal(New Integer() {12000, 0, 0, 0})
        Me.nudScrollDistance.Increment = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudScrollDistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudScrollDistance.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.nudScrollDistance, "Positive scrolls up, negative down")
        '
        'cbReturn
        '
        Me.cbReturn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbReturn.Name = "cbReturn"
        Me.cbReturn.Size = New System.Drawing.Size(250, 17)
        Me.cbReturn.Text = "Return the pointer to where it was before"
        Me.cbReturn.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbReturn, 5)
        Me.cbReturn.TabIndex = 16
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
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cbLeft, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRight, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbMiddle, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbX1, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbX2, 4, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(280, 23)
        Me.TableLayoutPanel2.TabIndex = 38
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
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 5)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnOk, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(162, 29)
        Me.TableLayoutPanel3.TabIndex = 39
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cbMove, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblX, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtX, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblY, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtY, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbPosition, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbWindowCorner, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbClick, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cbButtonAction, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblClicks, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.nudClicks, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDuration, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.nudClickDuration, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cbScroll, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblScroll, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.nudScrollDistance, 4, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cbReturn, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 7)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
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
        Me.TableLayoutPanel1.TabIndex = 50
        '
        'AddMouse
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(340, 240)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddMouse"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 12, 12)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Mouse action"
        CType(Me.nudClicks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudClickDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudScrollDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbMove As System.Windows.Forms.CheckBox
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents cbPosition As System.Windows.Forms.ComboBox
    Friend WithEvents cbWindowCorner As System.Windows.Forms.ComboBox
    Friend WithEvents cbClick As System.Windows.Forms.CheckBox
    Friend WithEvents cbButtonAction As System.Windows.Forms.ComboBox
    Friend WithEvents lblClicks As System.Windows.Forms.Label
    Friend WithEvents nudClicks As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbLeft As System.Windows.Forms.CheckBox
    Friend WithEvents cbRight As System.Windows.Forms.CheckBox
    Friend WithEvents cbMiddle As System.Windows.Forms.CheckBox
    Friend WithEvents cbX1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbX2 As System.Windows.Forms.CheckBox
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents nudClickDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbScroll As System.Windows.Forms.CheckBox
    Friend WithEvents lblScroll As System.Windows.Forms.Label
    Friend WithEvents nudScrollDistance As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbReturn As System.Windows.Forms.CheckBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ctmPlaceHolders As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
End Class
