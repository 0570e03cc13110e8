<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HTMLExport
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbTemplates = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Export_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.rbExportSeleted = New System.Windows.Forms.RadioButton()
        Me.rbExportAll = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.rbOnlyVoice = New System.Windows.Forms.RadioButton()
        Me.rbOnlyTriggers = New System.Windows.Forms.RadioButton()
        Me.rbNoFilter = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbIncludeInactive = New System.Windows.Forms.CheckBox()
        Me.cbDescToCommand = New System.Windows.Forms.CheckBox()
        Me.cbAddTemplateName = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbUseTags = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select template"
        '
        'cbTemplates
        '
        Me.cbTemplates.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTemplates.FormattingEnabled = True
        Me.cbTemplates.Location = New System.Drawing.Point(106, 3)
        Me.cbTemplates.Name = "cbTemplates"
        Me.cbTemplates.Size = New System.Drawing.Size(373, 21)
        Me.cbTemplates.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbTemplates, "Note: You can create your own templates!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Check the README! file in the HTMLExport" &
        " folder for a description of the placeholders used in template files")
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel2.SetColumnSpan(Me.TableLayoutPanel1, 2)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Export_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(336, 237)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'Export_Button
        '
        Me.Export_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Export_Button.AutoSize = True
        Me.Export_Button.Location = New System.Drawing.Point(3, 3)
        Me.Export_Button.Name = "Export_Button"
        Me.Export_Button.Size = New System.Drawing.Size(67, 23)
        Me.Export_Button.TabIndex = 10
        Me.Export_Button.Text = "Export"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.AutoSize = True
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 11
        Me.Cancel_Button.Text = "Cancel"
        '
        'rbExportSeleted
        '
        Me.rbExportSeleted.AutoSize = True
        Me.rbExportSeleted.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbExportSeleted.Location = New System.Drawing.Point(185, 3)
        Me.rbExportSeleted.Name = "rbExportSeleted"
        Me.rbExportSeleted.Size = New System.Drawing.Size(176, 17)
        Me.rbExportSeleted.TabIndex = 2
        Me.rbExportSeleted.Text = "Export only selected commands"
        Me.rbExportSeleted.UseVisualStyleBackColor = True
        '
        'rbExportAll
        '
        Me.rbExportAll.AutoSize = True
        Me.rbExportAll.Checked = True
        Me.rbExportAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbExportAll.Location = New System.Drawing.Point(3, 3)
        Me.rbExportAll.Name = "rbExportAll"
        Me.rbExportAll.Size = New System.Drawing.Size(123, 17)
        Me.rbExportAll.TabIndex = 3
        Me.rbExportAll.TabStop = True
        Me.rbExportAll.Text = "Export all commands"
        Me.rbExportAll.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbTemplates, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel4, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox1, 0, 3)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(482, 266)
        Me.TableLayoutPanel2.TabIndex = 14
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel2.SetColumnSpan(Me.TableLayoutPanel4, 2)
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.rbExportAll, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.rbExportSeleted, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 27)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(364, 23)
        Me.TableLayoutPanel4.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.GroupBox1, 2)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 58)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(476, 150)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.rbOnlyVoice, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.rbOnlyTriggers, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.rbNoFilter, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel5, 0, 4)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 5
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(470, 130)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'rbOnlyVoice
        '
        Me.rbOnlyVoice.AutoSize = True
        Me.rbOnlyVoice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOnlyVoice.Location = New System.Drawing.Point(3, 49)
        Me.rbOnlyVoice.Name = "rbOnlyVoice"
        Me.rbOnlyVoice.Size = New System.Drawing.Size(206, 17)
        Me.rbOnlyVoice.TabIndex = 1
        Me.rbOnlyVoice.Text = "Filter commands with voice commands"
        Me.rbOnlyVoice.UseVisualStyleBackColor = True
        '
        'rbOnlyTriggers
        '
        Me.rbOnlyTriggers.AutoSize = True
        Me.rbOnlyTriggers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOnlyTriggers.Location = New System.Drawing.Point(3, 26)
        Me.rbOnlyTriggers.Name = "rbOnlyTriggers"
        Me.rbOnlyTriggers.Size = New System.Drawing.Size(188, 17)
        Me.rbOnlyTriggers.TabIndex = 0
        Me.rbOnlyTriggers.Text = "Filter only commands with triggers"
        Me.rbOnlyTriggers.UseVisualStyleBackColor = True
        '
        'rbNoFilter
        '
        Me.rbNoFilter.AutoSize = True
        Me.rbNoFilter.Checked = True
        Me.rbNoFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbNoFilter.Location = New System.Drawing.Point(3, 3)
        Me.rbNoFilter.Name = "rbNoFilter"
        Me.rbNoFilter.Size = New System.Drawing.Size(63, 17)
        Me.rbNoFilter.TabIndex = 14
        Me.rbNoFilter.TabStop = True
        Me.rbNoFilter.Text = "No filter"
        Me.rbNoFilter.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.cbIncludeInactive, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.cbDescToCommand, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.cbAddTemplateName, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.cbUseTags, 1, 1)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 84)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(434, 46)
        Me.TableLayoutPanel5.TabIndex = 13
        '
        'cbIncludeInactive
        '
        Me.cbIncludeInactive.AutoSize = True
        Me.cbIncludeInactive.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIncludeInactive.Location = New System.Drawing.Point(3, 3)
        Me.cbIncludeInactive.Name = "cbIncludeInactive"
        Me.cbIncludeInactive.Size = New System.Drawing.Size(154, 17)
        Me.cbIncludeInactive.TabIndex = 4
        Me.cbIncludeInactive.Text = "Include inactive commands"
        Me.cbIncludeInactive.UseVisualStyleBackColor = True
        '
        'cbDescToCommand
        '
        Me.cbDescToCommand.AutoSize = True
        Me.cbDescToCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDescToCommand.Location = New System.Drawing.Point(220, 3)
        Me.cbDescToCommand.Name = "cbDescToCommand"
        Me.cbDescToCommand.Size = New System.Drawing.Size(211, 17)
        Me.cbDescToCommand.TabIndex = 5
        Me.cbDescToCommand.Text = "Use description instead of macro name"
        Me.ToolTip1.SetToolTip(Me.cbDescToCommand, "Use description instead of commands to fill in $$COMMANDS$$" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If descript" &
        "ion is not available it falls back to macro name")
        Me.cbDescToCommand.UseVisualStyleBackColor = True
        '
        'cbAddTemplateName
        '
        Me.cbAddTemplateName.AutoSize = True
        Me.cbAddTemplateName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddTemplateName.Location = New System.Drawing.Point(3, 26)
        Me.cbAddTemplateName.Name = "cbAddTemplateName"
        Me.cbAddTemplateName.Size = New System.Drawing.Size(175, 17)
        Me.cbAddTemplateName.TabIndex = 6
        Me.cbAddTemplateName.Text = "Add template name to filename"
        Me.cbAddTemplateName.UseVisualStyleBackColor = True
        '
        'cbUseTags
        '
        Me.cbUseTags.AutoSize = True
        Me.cbUseTags.Enabled = False
        Me.cbUseTags.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUseTags.Location = New System.Drawing.Point(220, 26)
        Me.cbUseTags.Name = "cbUseTags"
        Me.cbUseTags.Size = New System.Drawing.Size(162, 17)
        Me.cbUseTags.TabIndex = 7
        Me.cbUseTags.Text = "Parse <> tags in description"
        Me.ToolTip1.SetToolTip(Me.cbUseTags, "Parses the description for <> tags, if no tags found it uses whole description" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If desc" &
        "ription is not available it falls back to macro name")
        Me.cbUseTags.UseVisualStyleBackColor = True
        '
        'HTMLExport
        '
        Me.AcceptButton = Me.Export_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(506, 290)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HTMLExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HTMLExport"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents cbTemplates As ComboBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Export_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents rbExportSeleted As RadioButton
    Friend WithEvents rbExportAll As RadioButton
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents rbOnlyTriggers As RadioButton
    Friend WithEvents rbOnlyVoice As RadioButton
    Friend WithEvents cbIncludeInactive As CheckBox
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents rbNoFilter As RadioButton
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents cbDescToCommand As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cbAddTemplateName As CheckBox
    Friend WithEvents cbUseTags As CheckBox
End Class
