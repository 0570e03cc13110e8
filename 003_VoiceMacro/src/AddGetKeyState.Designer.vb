<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddGetKeyState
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
        Me.cbName = New System.Windows.Forms.ComboBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTimeout = New System.Windows.Forms.Label()
        Me.nudTimeout = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbKeyCodes = New System.Windows.Forms.ComboBox()
        Me.cbToggle = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbUpOff = New System.Windows.Forms.RadioButton()
        Me.rbDownOn = New System.Windows.Forms.RadioButton()
        Me.cbWaitForKey = New System.Windows.Forms.CheckBox()
        Me.lblError = New System.Windows.Forms.Label()
        Me.ctmPlaceHolders = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbName
        '
        Me.cbName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbName.FormattingEnabled = True
        Me.cbName.Location = New System.Drawing.Point(3, 79)
        Me.cbName.Name = "cbName"
        Me.cbName.Size = New System.Drawing.Size(416, 21)
        Me.cbName.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cbName, "Use suffixes to store variables differently:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "_g = global" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "_p = bound to profil" &
        "e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "_l  (or no suffix) = local only" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "_s = saved on disk")
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSave.AutoSize = True
        Me.btnSave.Location = New System.Drawing.Point(3, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(61, 31)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Ok"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(70, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(61, 31)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblTimeout
        '
        Me.lblTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTimeout.AutoSize = True
        Me.lblTimeout.Location = New System.Drawing.Point(3, 4)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(61, 13)
        Me.lblTimeout.TabIndex = 40
        Me.lblTimeout.Text = "Timeout (s)"
        Me.ToolTip1.SetToolTip(Me.lblTimeout, "Use command ""OnTimeOut"" if you want to continue macro after a timeout")
        '
        'nudTimeout
        '
        Me.nudTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudTimeout.AutoSize = False
        Me.nudTimeout.DecimalPlaces = 3
        Me.nudTimeout.Increment = New Decimal(New Integer() {500, 0, 0, 196608})
        Me.nudTimeout.Location = New System.Drawing.Point(67, 0)
        Me.nudTimeout.Margin = New System.Windows.Forms.Padding(0)
        Me.nudTimeout.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.nudTimeout.Minimum = New Decimal(New Integer() {10, 0, 0, 196608})
        Me.nudTimeout.Name = "nudTimeout"
        Me.nudTimeout.Size = New System.Drawing.Size(111, 21)
        Me.nudTimeout.TabIndex = 7
        Me.nudTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudTimeout, "(Use Scrollwheel to adjust then press Enter to accept)")
        Me.nudTimeout.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Select or enter variable name to store key state"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Select Key"
        '
        'cbKeyCodes
        '
        Me.cbKeyCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKeyCodes.FormattingEnabled = True
        Me.cbKeyCodes.Location = New System.Drawing.Point(3, 39)
        Me.cbKeyCodes.Name = "cbKeyCodes"
        Me.cbKeyCodes.Size = New System.Drawing.Size(199, 21)
        Me.cbKeyCodes.TabIndex = 2
        Me.cbKeyCodes.TabStop = False
        '
        'cbToggle
        '
        Me.cbToggle.AutoSize = True
        Me.cbToggle.Location = New System.Drawing.Point(3, 3)
        Me.cbToggle.Name = "cbToggle"
        Me.cbToggle.Size = New System.Drawing.Size(358, 17)
        Me.cbToggle.TabIndex = 1
        Me.cbToggle.Text = "Get toggle state (only CapsLock, NumLock, ScrollLock and Insert key)"
        Me.cbToggle.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(301, 26)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Value stored in variable:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1 = key is down, 0 = key is up (toggl" &
    "e state: 1 = on, 0 = off)"
        '
        'rbUpOff
        '
        Me.rbUpOff.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbUpOff.AutoSize = True
        Me.rbUpOff.Location = New System.Drawing.Point(227, 3)
        Me.rbUpOff.Name = "rbUpOff"
        Me.rbUpOff.Size = New System.Drawing.Size(55, 17)
        Me.rbUpOff.TabIndex = 6
        Me.rbUpOff.Text = "up/off"
        Me.rbUpOff.UseVisualStyleBackColor = True
        '
        'rbDownOn
        '
        Me.rbDownOn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbDownOn.AutoSize = True
        Me.rbDownOn.Checked = True
        Me.rbDownOn.Location = New System.Drawing.Point(154, 3)
        Me.rbDownOn.Name = "rbDownOn"
        Me.rbDownOn.Size = New System.Drawing.Size(67, 17)
        Me.rbDownOn.TabIndex = 5
        Me.rbDownOn.TabStop = True
        Me.rbDownOn.Text = "down/on"
        Me.rbDownOn.UseVisualStyleBackColor = True
        '
        'cbWaitForKey
        '
        Me.cbWaitForKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbWaitForKey.AutoSize = True
        Me.cbWaitForKey.Location = New System.Drawing.Point(3, 3)
        Me.cbWaitForKey.Name = "cbWaitForKey"
        Me.cbWaitForKey.Size = New System.Drawing.Size(145, 17)
        Me.cbWaitForKey.TabIndex = 4
        Me.cbWaitForKey.Text = "Wait for keypress/toggle"
        Me.cbWaitForKey.UseVisualStyleBackColor = True
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.lblError.ForeColor = System.Drawing.Color.Crimson
        Me.lblError.Location = New System.Drawing.Point(3, 103)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(284, 13)
        Me.lblError.TabIndex = 43
        Me.lblError.Text = "Error: variable name already used by internal variable!     "
        Me.lblError.Visible = False
        '
        'ctmPlaceHolders
        '
        Me.ctmPlaceHolders.Name = "ContextMenuStrip1"
        Me.ctmPlaceHolders.ShowImageMargin = False
        Me.ctmPlaceHolders.Size = New System.Drawing.Size(36, 4)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lblError, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cbToggle, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbKeyCodes, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cbName, 0, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(15, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 10
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(422, 253)
        Me.TableLayoutPanel1.TabIndex = 44
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.btnSave, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(285, 213)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(134, 37)
        Me.TableLayoutPanel4.TabIndex = 45
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.lblTimeout, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.nudTimeout, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 174)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(178, 21)
        Me.TableLayoutPanel3.TabIndex = 5
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.cbWaitForKey, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.rbDownOn, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.rbUpOff, 2, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 145)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(285, 23)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'AddGetKeyState
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(452, 277)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddGetKeyState"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Get key state action"
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cbName As ComboBox
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cbKeyCodes As ComboBox
    Friend WithEvents cbToggle As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents rbUpOff As RadioButton
    Friend WithEvents rbDownOn As RadioButton
    Friend WithEvents lblTimeout As Label
    Friend WithEvents nudTimeout As NumericUpDown
    Friend WithEvents cbWaitForKey As CheckBox
    Friend WithEvents lblError As Label
    Friend WithEvents ctmPlaceHolders As ContextMenuStrip
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
End Class
