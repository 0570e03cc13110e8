<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddDialog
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
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOk = New System.Windows.Forms.Button()
    Me.txtText = New System.Windows.Forms.TextBox()
    Me.ctmPlaceHolders = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.txtLabel = New System.Windows.Forms.Label()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.cbModal = New System.Windows.Forms.CheckBox()
    Me.nudTimeout = New System.Windows.Forms.NumericUpDown()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.rbStartPos0 = New System.Windows.Forms.RadioButton()
    Me.rbStartPos1 = New System.Windows.Forms.RadioButton()
    Me.rbStartPos2 = New System.Windows.Forms.RadioButton()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
    Me.nudY = New System.Windows.Forms.NumericUpDown()
    Me.nudX = New System.Windows.Forms.NumericUpDown()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
    Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
    Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
    Me.cbTimeout = New System.Windows.Forms.CheckBox()
    CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    Me.TableLayoutPanel4.SuspendLayout()
    CType(Me.nudY, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nudX, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.TableLayoutPanel3.SuspendLayout()
    Me.TableLayoutPanel2.SuspendLayout()
    Me.TableLayoutPanel5.SuspendLayout()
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
    Me.btnCancel.TabIndex = 15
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
    Me.btnOk.TabIndex = 14
    Me.btnOk.Text = "Ok"
    Me.btnOk.UseVisualStyleBackColor = True
    '
    'txtText
    '
    Me.txtText.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
    Me.txtText.ContextMenuStrip = Me.ctmPlaceHolders
    Me.txtText.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtText.Location = New System.Drawing.Point(3, 22)
    Me.txtText.Multiline = True
    Me.txtText.Name = "txtText"
    Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Both
    Me.txtText.Size = New System.Drawing.Size(356, 66)
    Me.txtText.TabIndex = 10
    '
    'ctmPlaceHolders
    '
    Me.ctmPlaceHolders.Name = "ContextMenuStrip1"
    Me.ctmPlaceHolders.ShowImageMargin = False
    Me.ctmPlaceHolders.Size = New System.Drawing.Size(36, 4)
    '
    'txtLabel
    '
    Me.txtLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.txtLabel.AutoSize = True
    Me.txtLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtLabel.Location = New System.Drawing.Point(3, 0)
    Me.txtLabel.Name = "txtLabel"
    Me.txtLabel.Size = New System.Drawing.Size(33, 13)
    Me.txtLabel.TabIndex = 14
    Me.txtLabel.Text = "Text"
    '
    'cbModal
    '
    Me.cbModal.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.cbModal.AutoSize = True
    Me.cbModal.Checked = True
    Me.cbModal.CheckState = System.Windows.Forms.CheckState.Checked
    Me.cbModal.Location = New System.Drawing.Point(3, 3)
    Me.cbModal.Name = "cbModal"
    Me.cbModal.Size = New System.Drawing.Size(104, 17)
    Me.cbModal.TabIndex = 16
    Me.cbModal.Text = "Wait until closed"
    Me.ToolTip1.SetToolTip(Me.cbModal, "Note: Dialog also closes when the macro is completed, in many cases" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you migh want to " & _
        "add a pause action to keep dialog open until timed out")
    Me.cbModal.UseVisualStyleBackColor = True
    '
    'nudTimeout
    '
    Me.nudTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.nudTimeout.DecimalPlaces = 2
    Me.nudTimeout.Increment = New Decimal(New Integer() {500, 0, 0, 196608})
    Me.nudTimeout.Location = New System.Drawing.Point(273, 1)
    Me.nudTimeout.Margin = New System.Windows.Forms.Padding(0)
    Me.nudTimeout.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 0})
    Me.nudTimeout.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
    Me.nudTimeout.Name = "nudTimeout"
    Me.nudTimeout.Size = New System.Drawing.Size(83, 21)
    Me.nudTimeout.TabIndex = 18
    Me.nudTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.ToolTip1.SetToolTip(Me.nudTimeout, "(Use Scrollwheel to adjust then press Enter to accept)")
    Me.nudTimeout.Value = New Decimal(New Integer() {5, 0, 0, 0})
    '
    'Label1
    '
    Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(68, 51)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(13, 13)
    Me.Label1.TabIndex = 17
    Me.Label1.Text = "X"
    '
    'Label2
    '
    Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(170, 51)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(13, 13)
    Me.Label2.TabIndex = 19
    Me.Label2.Text = "Y"
    '
    'Label3
    '
    Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(87, 0)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(181, 13)
    Me.Label3.TabIndex = 21
    Me.Label3.Text = "(click on dialog to select item to edit)"
    '
    'rbStartPos0
    '
    Me.rbStartPos0.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.rbStartPos0.AutoSize = True
    Me.rbStartPos0.Checked = True
    Me.TableLayoutPanel4.SetColumnSpan(Me.rbStartPos0, 5)
    Me.rbStartPos0.Location = New System.Drawing.Point(3, 3)
    Me.rbStartPos0.Name = "rbStartPos0"
    Me.rbStartPos0.Size = New System.Drawing.Size(91, 17)
    Me.rbStartPos0.TabIndex = 22
    Me.rbStartPos0.TabStop = True
    Me.rbStartPos0.Text = "CenterScreen"
    Me.rbStartPos0.UseVisualStyleBackColor = True
    '
    'rbStartPos1
    '
    Me.rbStartPos1.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.rbStartPos1.AutoSize = True
    Me.TableLayoutPanel4.SetColumnSpan(Me.rbStartPos1, 5)
    Me.rbStartPos1.Location = New System.Drawing.Point(3, 26)
    Me.rbStartPos1.Name = "rbStartPos1"
    Me.rbStartPos1.Size = New System.Drawing.Size(143, 17)
    Me.rbStartPos1.TabIndex = 23
    Me.rbStartPos1.TabStop = True
    Me.rbStartPos1.Text = "WindowsDefaultLocation"
    Me.rbStartPos1.UseVisualStyleBackColor = True
    '
    'rbStartPos2
    '
    Me.rbStartPos2.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.rbStartPos2.AutoSize = True
    Me.rbStartPos2.Location = New System.Drawing.Point(3, 49)
    Me.rbStartPos2.Name = "rbStartPos2"
    Me.rbStartPos2.Size = New System.Drawing.Size(59, 17)
    Me.rbStartPos2.TabIndex = 26
    Me.rbStartPos2.TabStop = True
    Me.rbStartPos2.Text = "Manual"
    Me.rbStartPos2.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.AutoSize = True
    Me.GroupBox1.Controls.Add(Me.TableLayoutPanel4)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox1.Location = New System.Drawing.Point(3, 94)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(356, 89)
    Me.GroupBox1.TabIndex = 27
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Position"
    '
    'TableLayoutPanel4
    '
    Me.TableLayoutPanel4.AutoSize = True
    Me.TableLayoutPanel4.ColumnCount = 5
    Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel4.Controls.Add(Me.rbStartPos0, 0, 0)
    Me.TableLayoutPanel4.Controls.Add(Me.nudY, 4, 2)
    Me.TableLayoutPanel4.Controls.Add(Me.rbStartPos1, 0, 1)
    Me.TableLayoutPanel4.Controls.Add(Me.rbStartPos2, 0, 2)
    Me.TableLayoutPanel4.Controls.Add(Me.nudX, 2, 2)
    Me.TableLayoutPanel4.Controls.Add(Me.Label2, 3, 2)
    Me.TableLayoutPanel4.Controls.Add(Me.Label1, 1, 2)
    Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Top
    Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 17)
    Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
    Me.TableLayoutPanel4.RowCount = 3
    Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel4.Size = New System.Drawing.Size(350, 69)
    Me.TableLayoutPanel4.TabIndex = 29
    '
    'nudY
    '
    Me.nudY.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.nudY.AutoSize = False
    Me.nudY.Location = New System.Drawing.Point(186, 47)
    Me.nudY.Margin = New System.Windows.Forms.Padding(0)
    Me.nudY.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
    Me.nudY.Minimum = New Decimal(New Integer() {-2147483648, 0, 0, -2147483648})
    Me.nudY.Name = "nudY"
    Me.nudY.Size = New System.Drawing.Size(83, 21)
    Me.nudY.TabIndex = 28
    Me.nudY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'nudX
    '
    Me.nudX.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.nudX.AutoSize = False
    Me.nudX.Location = New System.Drawing.Point(84, 47)
    Me.nudX.Margin = New System.Windows.Forms.Padding(0)
    Me.nudX.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
    Me.nudX.Minimum = New Decimal(New Integer() {-2147483648, 0, 0, -2147483648})
    Me.nudX.Name = "nudX"
    Me.nudX.Size = New System.Drawing.Size(83, 21)
    Me.nudX.TabIndex = 27
    Me.nudX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel1.AutoSize = False
    Me.TableLayoutPanel1.ColumnCount = 1
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 4)
    Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.txtText, 0, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 3)
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 5
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(362, 250)
    Me.TableLayoutPanel1.TabIndex = 28
    '
    'TableLayoutPanel3
    '
    Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel3.AutoSize = True
    Me.TableLayoutPanel3.ColumnCount = 2
    Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel3.Controls.Add(Me.btnOk, 0, 0)
    Me.TableLayoutPanel3.Controls.Add(Me.btnCancel, 1, 0)
    Me.TableLayoutPanel3.Location = New System.Drawing.Point(197, 218)
    Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
    Me.TableLayoutPanel3.RowCount = 1
    Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel3.Size = New System.Drawing.Size(162, 29)
    Me.TableLayoutPanel3.TabIndex = 29
    '
    'TableLayoutPanel2
    '
    Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel2.AutoSize = True
    Me.TableLayoutPanel2.ColumnCount = 3
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel2.Controls.Add(Me.txtLabel, 0, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.Label3, 1, 0)
    Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    Me.TableLayoutPanel2.RowCount = 1
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel2.Size = New System.Drawing.Size(356, 13)
    Me.TableLayoutPanel2.TabIndex = 29
    '
    'TableLayoutPanel5
    '
    Me.TableLayoutPanel5.AutoSize = True
    Me.TableLayoutPanel5.ColumnCount = 4
    Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel5.Controls.Add(Me.cbModal, 0, 0)
    Me.TableLayoutPanel5.Controls.Add(Me.cbTimeout, 2, 0)
    Me.TableLayoutPanel5.Controls.Add(Me.nudTimeout, 3, 0)
    Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 189)
    Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
    Me.TableLayoutPanel5.RowCount = 1
    Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel5.Size = New System.Drawing.Size(356, 23)
    Me.TableLayoutPanel5.TabIndex = 30
    '
    'cbTimeout
    '
    Me.cbTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.cbTimeout.AutoSize = True
    Me.cbTimeout.Location = New System.Drawing.Point(190, 3)
    Me.cbTimeout.Name = "cbTimeout"
    Me.cbTimeout.Size = New System.Drawing.Size(80, 17)
    Me.cbTimeout.TabIndex = 17
    Me.cbTimeout.Text = "Timeout (s)"
    Me.ToolTip1.SetToolTip(Me.cbTimeout, "Note: Dialog also closes when the macro is completed, in many cases" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you migh want to " & _
        "add a pause action to keep dialog open until timed out")
    Me.cbTimeout.UseVisualStyleBackColor = True
    '
    'AddDialog
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(386, 274)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(345, 256)
    Me.Name = "AddDialog"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Add Dialog"
    CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.TableLayoutPanel4.ResumeLayout(False)
    Me.TableLayoutPanel4.PerformLayout()
    CType(Me.nudY, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nudX, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.TableLayoutPanel3.ResumeLayout(False)
    Me.TableLayoutPanel3.PerformLayout()
    Me.TableLayoutPanel2.ResumeLayout(False)
    Me.TableLayoutPanel2.PerformLayout()
    Me.TableLayoutPanel5.ResumeLayout(False)
    Me.TableLayoutPanel5.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnCancel As Button
  Friend WithEvents btnOk As Button
  Friend WithEvents txtText As TextBox
  Friend WithEvents txtLabel As Label
  Friend WithEvents ctmPlaceHolders As ContextMenuStrip
  Friend WithEvents ToolTip1 As ToolTip
  Friend WithEvents cbModal As CheckBox
  Friend WithEvents Label1 As Label
  Friend WithEvents Label2 As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents rbStartPos0 As RadioButton
  Friend WithEvents rbStartPos1 As RadioButton
  Friend WithEvents rbStartPos2 As RadioButton
  Friend WithEvents GroupBox1 As GroupBox
  Friend WithEvents nudY As NumericUpDown
  Friend WithEvents nudX As NumericUpDown
  Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
  Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
  Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
  Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
  Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
  Friend WithEvents cbTimeout As CheckBox
  Friend WithEvents nudTimeout As NumericUpDown
End Class
