<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SetDXInput
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tlpExecuteOnButton = New System.Windows.Forms.TableLayoutPanel()
        Me.rbKeyUp = New System.Windows.Forms.RadioButton()
        Me.rbKeyDown = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.rbSingleClick = New System.Windows.Forms.RadioButton()
        Me.rbDoubleClick = New System.Windows.Forms.RadioButton()
        Me.rbTrippleClick = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAssignModifier = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblModifier = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblButton = New System.Windows.Forms.Label()
        Me.btnAssignButton = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.cbIgnoreModifiers = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout
        Me.tlpExecuteOnButton.SuspendLayout
        Me.TableLayoutPanel3.SuspendLayout
        Me.TableLayoutPanel4.SuspendLayout
        Me.TableLayoutPanel5.SuspendLayout
        Me.SuspendLayout
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = true
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tlpExecuteOnButton, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbIgnoreModifiers, 0, 5)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(413, 216)
        Me.TableLayoutPanel1.TabIndex = 30
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(3, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(407, 2)
        Me.Label4.TabIndex = 28
        '
        'tlpExecuteOnButton
        '
        Me.tlpExecuteOnButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tlpExecuteOnButton.AutoSize = true
        Me.tlpExecuteOnButton.ColumnCount = 3
        Me.tlpExecuteOnButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpExecuteOnButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpExecuteOnButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpExecuteOnButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20!))
        Me.tlpExecuteOnButton.Controls.Add(Me.rbKeyUp, 2, 0)
        Me.tlpExecuteOnButton.Controls.Add(Me.rbKeyDown, 1, 0)
        Me.tlpExecuteOnButton.Controls.Add(Me.Label1, 0, 0)
        Me.tlpExecuteOnButton.Location = New System.Drawing.Point(97, 71)
        Me.tlpExecuteOnButton.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpExecuteOnButton.Name = "tlpExecuteOnButton"
        Me.tlpExecuteOnButton.RowCount = 1
        Me.tlpExecuteOnButton.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpExecuteOnButton.Size = New System.Drawing.Size(218, 23)
        Me.tlpExecuteOnButton.TabIndex = 0
        '
        'rbKeyUp
        '
        Me.rbKeyUp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbKeyUp.AutoSize = true
        Me.rbKeyUp.Location = New System.Drawing.Point(177, 3)
        Me.rbKeyUp.Name = "rbKeyUp"
        Me.rbKeyUp.Size = New System.Drawing.Size(38, 17)
        Me.rbKeyUp.TabIndex = 5
        Me.rbKeyUp.Text = "Up"
        Me.ToolTip1.SetToolTip(Me.rbKeyUp, "The macro is triggered when the button is released")
        Me.rbKeyUp.UseVisualStyleBackColor = true
        '
        'rbKeyDown
        '
        Me.rbKeyDown.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbKeyDown.AutoSize = true
        Me.rbKeyDown.Checked = true
        Me.rbKeyDown.Location = New System.Drawing.Point(119, 3)
        Me.rbKeyDown.Name = "rbKeyDown"
        Me.rbKeyDown.Size = New System.Drawing.Size(52, 17)
        Me.rbKeyDown.TabIndex = 4
        Me.rbKeyDown.TabStop = true
        Me.rbKeyDown.Text = "Down"
        Me.ToolTip1.SetToolTip(Me.rbKeyDown, "The macro is triggered when the button is pressed")
        Me.rbKeyDown.UseVisualStyleBackColor = true
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Execute on button"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.AutoSize = true
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 74!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.Controls.Add(Me.btnClearAll, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnOk, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 179)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(407, 34)
        Me.TableLayoutPanel3.TabIndex = 25
        '
        'btnClearAll
        '
        Me.btnClearAll.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnClearAll.AutoSize = true
        Me.btnClearAll.Location = New System.Drawing.Point(0, 3)
        Me.btnClearAll.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(71, 28)
        Me.btnClearAll.TabIndex = 31
        Me.btnClearAll.TabStop = false
        Me.btnClearAll.Text = "Clear All"
        Me.btnClearAll.UseVisualStyleBackColor = true
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOk.AutoSize = true
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnOk.Location = New System.Drawing.Point(197, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(87, 28)
        Me.btnOk.TabIndex = 30
        Me.btnOk.TabStop = false
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel4.AutoSize = true
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.Controls.Add(Me.rbSingleClick, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.rbDoubleClick, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.rbTrippleClick, 2, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(77, 102)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(258, 23)
        Me.TableLayoutPanel4.TabIndex = 26
        '
        'rbSingleClick
        '
        Me.rbSingleClick.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbSingleClick.AutoSize = true
        Me.rbSingleClick.Checked = true
        Me.rbSingleClick.Location = New System.Drawing.Point(5, 3)
        Me.rbSingleClick.Name = "rbSingleClick"
        Me.rbSingleClick.Size = New System.Drawing.Size(75, 17)
        Me.rbSingleClick.TabIndex = 10
        Me.rbSingleClick.TabStop = true
        Me.rbSingleClick.Text = "Single click"
        Me.rbSingleClick.UseVisualStyleBackColor = true
        '
        'rbDoubleClick
        '
        Me.rbDoubleClick.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbDoubleClick.AutoSize = true
        Me.rbDoubleClick.Location = New System.Drawing.Point(89, 3)
        Me.rbDoubleClick.Name = "rbDoubleClick"
        Me.rbDoubleClick.Size = New System.Drawing.Size(80, 17)
        Me.rbDoubleClick.TabIndex = 11
        Me.rbDoubleClick.Text = "Double click"
        Me.rbDoubleClick.UseVisualStyleBackColor = true
        '
        'rbTrippleClick
        '
        Me.rbTrippleClick.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbTrippleClick.AutoSize = true
        Me.rbTrippleClick.Location = New System.Drawing.Point(178, 3)
        Me.rbTrippleClick.Name = "rbTrippleClick"
        Me.rbTrippleClick.Size = New System.Drawing.Size(73, 17)
        Me.rbTrippleClick.TabIndex = 12
        Me.rbTrippleClick.Text = "Triple click"
        Me.rbTrippleClick.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.AutoSize = true
        Me.TableLayoutPanel5.ColumnCount = 4
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 228!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.Controls.Add(Me.btnAssignModifier, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.lblModifier, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.lblButton, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnAssignButton, 3, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnRemove, 3, 1)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(413, 61)
        Me.TableLayoutPanel5.TabIndex = 27
        '
        'btnAssignModifier
        '
        Me.btnAssignModifier.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnAssignModifier.AutoSize = true
        Me.btnAssignModifier.Location = New System.Drawing.Point(290, 33)
        Me.btnAssignModifier.Name = "btnAssignModifier"
        Me.btnAssignModifier.Size = New System.Drawing.Size(57, 23)
        Me.btnAssignModifier.TabIndex = 2
        Me.btnAssignModifier.Text = "Assign"
        Me.ToolTip1.SetToolTip(Me.btnAssignModifier, "Click to assign a controller modifier"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Note: this is a button you set to act as a modifier "& _ 
                "button")
        Me.btnAssignModifier.UseVisualStyleBackColor = true
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Modifier"
        '
        'lblModifier
        '
        Me.lblModifier.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblModifier.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModifier.Location = New System.Drawing.Point(62, 32)
        Me.lblModifier.Margin = New System.Windows.Forms.Padding(3)
        Me.lblModifier.Name = "lblModifier"
        Me.lblModifier.Size = New System.Drawing.Size(222, 26)
        Me.lblModifier.TabIndex = 2
        Me.lblModifier.Text = "None"
        Me.lblModifier.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Button"
        '
        'lblButton
        '
        Me.lblButton.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblButton.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel5.SetColumnSpan(Me.lblButton, 2)
        Me.lblButton.Location = New System.Drawing.Point(62, 3)
        Me.lblButton.Margin = New System.Windows.Forms.Padding(3)
        Me.lblButton.Name = "lblButton"
        Me.lblButton.Size = New System.Drawing.Size(285, 23)
        Me.lblButton.TabIndex = 2
        Me.lblButton.Text = "None"
        Me.lblButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAssignButton
        '
        Me.btnAssignButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAssignButton.AutoSize = true
        Me.btnAssignButton.Location = New System.Drawing.Point(353, 3)
        Me.btnAssignButton.Name = "btnAssignButton"
        Me.btnAssignButton.Size = New System.Drawing.Size(57, 23)
        Me.btnAssignButton.TabIndex = 1
        Me.btnAssignButton.Text = "Assign"
        Me.ToolTip1.SetToolTip(Me.btnAssignButton, "Click to assign a controller button")
        Me.btnAssignButton.UseVisualStyleBackColor = true
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnRemove.AutoSize = true
        Me.btnRemove.Location = New System.Drawing.Point(353, 33)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(57, 23)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.btnRemove, "Remove modifier button")
        Me.btnRemove.UseVisualStyleBackColor = true
        '
        'cbIgnoreModifiers
        '
        Me.cbIgnoreModifiers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbIgnoreModifiers.AutoSize = true
        Me.cbIgnoreModifiers.Location = New System.Drawing.Point(143, 134)
        Me.cbIgnoreModifiers.Name = "cbIgnoreModifiers"
        Me.cbIgnoreModifiers.Size = New System.Drawing.Size(127, 17)
        Me.cbIgnoreModifiers.TabIndex = 20
        Me.cbIgnoreModifiers.Text = "Ignore other buttons"
        Me.ToolTip1.SetToolTip(Me.cbIgnoreModifiers, "If checked, other buttons are ignored"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"If unchecked, the macro is only triggered if no other buttons are"& _ 
                " pressed")
        Me.cbIgnoreModifiers.UseVisualStyleBackColor = true
        '
        'SetDXInput
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = true
        Me.ClientSize = New System.Drawing.Size(436, 240)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "SetDXInput"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Joystick or Gamepad trigger"
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.tlpExecuteOnButton.ResumeLayout(false)
        Me.tlpExecuteOnButton.PerformLayout
        Me.TableLayoutPanel3.ResumeLayout(false)
        Me.TableLayoutPanel3.PerformLayout
        Me.TableLayoutPanel4.ResumeLayout(false)
        Me.TableLayoutPanel4.PerformLayout
        Me.TableLayoutPanel5.ResumeLayout(false)
        Me.TableLayoutPanel5.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents tlpExecuteOnButton As TableLayoutPanel
    Friend WithEvents rbKeyUp As RadioButton
    Friend WithEvents rbKeyDown As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents btnOk As Button
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents rbSingleClick As RadioButton
    Friend WithEvents rbDoubleClick As RadioButton
    Friend WithEvents rbTrippleClick As RadioButton
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents btnAssignButton As Button
    Friend WithEvents lblButton As Label
    Friend WithEvents btnAssignModifier As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents lblModifier As Label
    Friend WithEvents cbIgnoreModifiers As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnRemove As Button
    Friend WithEvents btnClearAll As Button
    Friend WithEvents Label4 As Label
End Class
