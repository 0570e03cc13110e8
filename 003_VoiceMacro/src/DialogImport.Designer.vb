<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogImport
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogImport))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbImportChoice2 = New System.Windows.Forms.RadioButton()
        Me.rbImportChoice1 = New System.Windows.Forms.RadioButton()
        Me.rbImportChoice3 = New System.Windows.Forms.RadioButton()
        Me.cbReplaceWithSameNames = New System.Windows.Forms.CheckBox()
        Me.cbKeepOldGUID = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(183, 304)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 10
        Me.OK_Button.Text = "Ok"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 11
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(255, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "A profile with the same GUID already exists!"
        '
        'rbImportChoice2
        '
        Me.rbImportChoice2.AutoSize = True
        Me.rbImportChoice2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbImportChoice2.Location = New System.Drawing.Point(23, 77)
        Me.rbImportChoice2.Name = "rbImportChoice2"
        Me.rbImportChoice2.Padding = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.rbImportChoice2.Size = New System.Drawing.Size(245, 32)
        Me.rbImportChoice2.TabIndex = 2
        Me.rbImportChoice2.Text = "Change GUID and import as new profile"
        Me.rbImportChoice2.UseVisualStyleBackColor = True
        '
        'rbImportChoice1
        '
        Me.rbImportChoice1.AutoSize = True
        Me.rbImportChoice1.Checked = True
        Me.rbImportChoice1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbImportChoice1.Location = New System.Drawing.Point(23, 54)
        Me.rbImportChoice1.Name = "rbImportChoice1"
        Me.rbImportChoice1.Size = New System.Drawing.Size(151, 17)
        Me.rbImportChoice1.TabIndex = 1
        Me.rbImportChoice1.TabStop = True
        Me.rbImportChoice1.Text = "Replace the old profile"
        Me.rbImportChoice1.UseVisualStyleBackColor = True
        '
        'rbImportChoice3
        '
        Me.rbImportChoice3.AutoSize = True
        Me.rbImportChoice3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbImportChoice3.Location = New System.Drawing.Point(23, 193)
        Me.rbImportChoice3.Name = "rbImportChoice3"
        Me.rbImportChoice3.Padding = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.rbImportChoice3.Size = New System.Drawing.Size(245, 32)
        Me.rbImportChoice3.TabIndex = 3
        Me.rbImportChoice3.Text = "Merge new profile into the existing one"
        Me.rbImportChoice3.UseVisualStyleBackColor = True
        '
        'cbReplaceWithSameNames
        '
        Me.cbReplaceWithSameNames.AutoSize = True
        Me.cbReplaceWithSameNames.Enabled = False
        Me.cbReplaceWithSameNames.Location = New System.Drawing.Point(23, 231)
        Me.cbReplaceWithSameNames.Name = "cbReplaceWithSameNames"
        Me.cbReplaceWithSameNames.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.cbReplaceWithSameNames.Size = New System.Drawing.Size(277, 17)
        Me.cbReplaceWithSameNames.TabIndex = 4
        Me.cbReplaceWithSameNames.Text = "Replace macros by Macro Name instead of GUID"
        Me.cbReplaceWithSameNames.UseVisualStyleBackColor = True
        '
        'cbKeepOldGUID
        '
        Me.cbKeepOldGUID.AutoSize = True
        Me.cbKeepOldGUID.Enabled = False
        Me.cbKeepOldGUID.Location = New System.Drawing.Point(23, 254)
        Me.cbKeepOldGUID.Name = "cbKeepOldGUID"
        Me.cbKeepOldGUID.Padding = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.cbKeepOldGUID.Size = New System.Drawing.Size(241, 17)
        Me.cbKeepOldGUID.TabIndex = 5
        Me.cbKeepOldGUID.Text = "Keep old GUID from replaced Macros"
        Me.cbKeepOldGUID.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(259, 78)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(0, 20, 0, 5)
        Me.Label3.Size = New System.Drawing.Size(121, 38)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Please select an option:"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.cbKeepOldGUID, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cbReplaceWithSameNames, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.rbImportChoice3, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.rbImportChoice1, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.rbImportChoice2, 1, 3)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 9
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(329, 333)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'DialogImport
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(353, 357)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogImport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Profile"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As Label
    Friend WithEvents rbImportChoice2 As RadioButton
    Friend WithEvents rbImportChoice1 As RadioButton
    Friend WithEvents rbImportChoice3 As RadioButton
    Friend WithEvents cbReplaceWithSameNames As CheckBox
    Friend WithEvents cbKeepOldGUID As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
End Class
