<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddSetState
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbProfiles = New System.Windows.Forms.ComboBox()
        Me.dgMacros = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cbSetToggle = New System.Windows.Forms.CheckBox()
        Me.rbToggleOff = New System.Windows.Forms.RadioButton()
        Me.rbToggleOn = New System.Windows.Forms.RadioButton()
        Me.cbSetRotate = New System.Windows.Forms.CheckBox()
        Me.nudRotateIndex = New System.Windows.Forms.NumericUpDown()
        Me.rbToggle = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.dgMacros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRotateIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSave.AutoSize = True
        Me.btnSave.Location = New System.Drawing.Point(3, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(61, 31)
        Me.btnSave.TabIndex = 7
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
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Select Profile and macro"
        '
        'cbProfiles
        '
        Me.cbProfiles.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfiles.FormattingEnabled = True
        Me.cbProfiles.Location = New System.Drawing.Point(3, 62)
        Me.cbProfiles.Name = "cbProfiles"
        Me.cbProfiles.Size = New System.Drawing.Size(247, 21)
        Me.cbProfiles.TabIndex = 5
        '
        'dgMacros
        '
        Me.dgMacros.AllowUserToAddRows = False
        Me.dgMacros.AllowUserToDeleteRows = False
        Me.dgMacros.AllowUserToOrderColumns = True
        Me.dgMacros.AllowUserToResizeRows = False
        Me.dgMacros.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgMacros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMacros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgMacros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMacros.EnableHeadersVisualStyles = False
        Me.dgMacros.GridColor = System.Drawing.SystemColors.Window
        Me.dgMacros.Location = New System.Drawing.Point(3, 89)
        Me.dgMacros.MultiSelect = False
        Me.dgMacros.Name = "dgMacros"
        Me.dgMacros.ReadOnly = True
        Me.dgMacros.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMacros.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMacros.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMacros.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgMacros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMacros.Size = New System.Drawing.Size(379, 164)
        Me.dgMacros.StandardTab = True
        Me.dgMacros.TabIndex = 6
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Command"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 60
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Action(s)"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cbSetToggle
        '
        Me.cbSetToggle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbSetToggle.AutoSize = True
        Me.cbSetToggle.Checked = True
        Me.cbSetToggle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSetToggle.Location = New System.Drawing.Point(3, 3)
        Me.cbSetToggle.Name = "cbSetToggle"
        Me.cbSetToggle.Size = New System.Drawing.Size(105, 17)
        Me.cbSetToggle.TabIndex = 0
        Me.cbSetToggle.Text = "Set Toggle state"
        Me.cbSetToggle.UseVisualStyleBackColor = True
        '
        'rbToggleOff
        '
        Me.rbToggleOff.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbToggleOff.AutoSize = True
        Me.rbToggleOff.Checked = True
        Me.rbToggleOff.Location = New System.Drawing.Point(210, 3)
        Me.rbToggleOff.Name = "rbToggleOff"
        Me.rbToggleOff.Size = New System.Drawing.Size(80, 17)
        Me.rbToggleOff.TabIndex = 2
        Me.rbToggleOff.TabStop = True
        Me.rbToggleOff.Text = "Toggle OFF"
        Me.rbToggleOff.UseVisualStyleBackColor = True
        '
        'rbToggleOn
        '
        Me.rbToggleOn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbToggleOn.AutoSize = True
        Me.rbToggleOn.Location = New System.Drawing.Point(129, 3)
        Me.rbToggleOn.Name = "rbToggleOn"
        Me.rbToggleOn.Size = New System.Drawing.Size(75, 17)
        Me.rbToggleOn.TabIndex = 2
        Me.rbToggleOn.Text = "Toggle ON"
        Me.rbToggleOn.UseVisualStyleBackColor = True
        '
        'cbSetRotate
        '
        Me.cbSetRotate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbSetRotate.AutoSize = True
        Me.cbSetRotate.Location = New System.Drawing.Point(3, 3)
        Me.cbSetRotate.Name = "cbSetRotate"
        Me.cbSetRotate.Size = New System.Drawing.Size(78, 17)
        Me.cbSetRotate.TabIndex = 3
        Me.cbSetRotate.Text = "Set Rotate"
        Me.cbSetRotate.UseVisualStyleBackColor = True
        '
        'nudRotateIndex
        '
        Me.nudRotateIndex.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudRotateIndex.Location = New System.Drawing.Point(84, 1)
        Me.nudRotateIndex.Margin = New System.Windows.Forms.Padding(0)
        Me.nudRotateIndex.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nudRotateIndex.Name = "nudRotateIndex"
        Me.nudRotateIndex.Size = New System.Drawing.Size(120, 21)
        Me.nudRotateIndex.TabIndex = 4
        Me.nudRotateIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rbToggle
        '
        Me.rbToggle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rbToggle.AutoSize = True
        Me.rbToggle.Location = New System.Drawing.Point(296, 3)
        Me.rbToggle.Name = "rbToggle"
        Me.rbToggle.Size = New System.Drawing.Size(86, 17)
        Me.rbToggle.TabIndex = 2
        Me.rbToggle.Text = "Toggle State"
        Me.rbToggle.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dgMacros, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbProfiles, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(385, 299)
        Me.TableLayoutPanel1.TabIndex = 9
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
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(248, 259)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(134, 37)
        Me.TableLayoutPanel4.TabIndex = 10
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.cbSetRotate, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.nudRotateIndex, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 23)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(204, 23)
        Me.TableLayoutPanel3.TabIndex = 10
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.cbSetToggle, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.rbToggle, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.rbToggleOff, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.rbToggleOn, 2, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(385, 23)
        Me.TableLayoutPanel2.TabIndex = 10
        '
        'AddSetState
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(409, 323)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(850, 1400)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(385, 350)
        Me.Name = "AddSetState"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add set toggle/rotate state"
        CType(Me.dgMacros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRotateIndex, System.ComponentModel.ISupportInitialize).EndInit()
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

    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label1 As Label
    Friend WithEvents cbProfiles As ComboBox
    Friend WithEvents dgMacros As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents cbSetToggle As CheckBox
    Friend WithEvents rbToggleOff As RadioButton
    Friend WithEvents rbToggleOn As RadioButton
    Friend WithEvents cbSetRotate As CheckBox
    Friend WithEvents nudRotateIndex As NumericUpDown
    Friend WithEvents rbToggle As RadioButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
End Class
