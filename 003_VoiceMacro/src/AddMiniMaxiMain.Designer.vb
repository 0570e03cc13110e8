<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddMiniMaxiMain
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
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.OK_Button = New System.Windows.Forms.Button()
    Me.Cancel_Button = New System.Windows.Forms.Button()
    Me.lblPrompt = New System.Windows.Forms.Label()
    Me.rbMinimize = New System.Windows.Forms.RadioButton()
    Me.rbRestore = New System.Windows.Forms.RadioButton()
    Me.rbToggle = New System.Windows.Forms.RadioButton()
    Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.TableLayoutPanel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel1.ColumnCount = 2
    Me.TableLayoutPanel2.SetColumnSpan(Me.TableLayoutPanel1, 4)
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(151, 62)
    Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 1
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
    Me.TableLayoutPanel1.TabIndex = 0
    '
    'OK_Button
    '
    Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.OK_Button.AutoSize = True
    Me.OK_Button.Location = New System.Drawing.Point(3, 3)
    Me.OK_Button.Name = "OK_Button"
    Me.OK_Button.Size = New System.Drawing.Size(67, 23)
    Me.OK_Button.TabIndex = 0
    Me.OK_Button.Text = "OK"
    '
    'Cancel_Button
    '
    Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.Cancel_Button.AutoSize = True
    Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
    Me.Cancel_Button.Name = "Cancel_Button"
    Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
    Me.Cancel_Button.TabIndex = 1
    Me.Cancel_Button.Text = "Cancel"
    '
    'lblPrompt
    '
    Me.lblPrompt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblPrompt.AutoSize = True
    Me.TableLayoutPanel2.SetColumnSpan(Me.lblPrompt, 4)
    Me.lblPrompt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPrompt.Location = New System.Drawing.Point(3, 0)
    Me.lblPrompt.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
    Me.lblPrompt.Name = "lblPrompt"
    Me.lblPrompt.Size = New System.Drawing.Size(291, 13)
    Me.lblPrompt.TabIndex = 1
    Me.lblPrompt.Text = "Select minimize, restore or toggle the VoiceMacro window"
    '
    'rbMinimize
    '
    Me.rbMinimize.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.rbMinimize.AutoSize = True
    Me.rbMinimize.Checked = True
    Me.rbMinimize.Location = New System.Drawing.Point(23, 19)
    Me.rbMinimize.Name = "rbMinimize"
    Me.rbMinimize.Size = New System.Drawing.Size(64, 17)
    Me.rbMinimize.TabIndex = 5
    Me.rbMinimize.TabStop = True
    Me.rbMinimize.Text = "Minimize"
    '
    'rbRestore
    '
    Me.rbRestore.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.rbRestore.AutoSize = True
    Me.rbRestore.Location = New System.Drawing.Point(93, 19)
    Me.rbRestore.Name = "rbRestore"
    Me.rbRestore.Size = New System.Drawing.Size(62, 17)
    Me.rbRestore.TabIndex = 6
    Me.rbRestore.Text = "Restore"
    '
    'rbToggle
    '
    Me.rbToggle.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.rbToggle.AutoSize = True
    Me.rbToggle.Location = New System.Drawing.Point(161, 19)
    Me.rbToggle.Name = "rbToggle"
    Me.rbToggle.Size = New System.Drawing.Size(57, 17)
    Me.rbToggle.TabIndex = 7
    Me.rbToggle.Text = "Toggle"
    '
    'TableLayoutPanel2
    '
    Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel2.AutoSize = True
    Me.TableLayoutPanel2.ColumnCount = 4
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel2.Controls.Add(Me.lblPrompt, 0, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 0, 2)
    Me.TableLayoutPanel2.Controls.Add(Me.rbToggle, 3, 1)
    Me.TableLayoutPanel2.Controls.Add(Me.rbMinimize, 1, 1)
    Me.TableLayoutPanel2.Controls.Add(Me.rbRestore, 2, 1)
    Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 12)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    Me.TableLayoutPanel2.RowCount = 3
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel2.Size = New System.Drawing.Size(297, 91)
    Me.TableLayoutPanel2.TabIndex = 8
    '
    'AddMiniMaxiMain
    '
    Me.AcceptButton = Me.OK_Button
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.CancelButton = Me.Cancel_Button
    Me.ClientSize = New System.Drawing.Size(321, 115)
    Me.Controls.Add(Me.TableLayoutPanel2)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "AddMiniMaxiMain"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "AddMiniMaxiMain"
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.TableLayoutPanel2.ResumeLayout(False)
    Me.TableLayoutPanel2.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
  Friend WithEvents OK_Button As Button
  Friend WithEvents Cancel_Button As Button
  Friend WithEvents lblPrompt As Label
  Friend WithEvents rbMinimize As RadioButton
  Friend WithEvents rbRestore As RadioButton
  Friend WithEvents rbToggle As RadioButton
  Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
End Class
