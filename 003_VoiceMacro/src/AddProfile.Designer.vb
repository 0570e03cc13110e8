<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddProfile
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
        Me.txtProfileName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbTargetWindow = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTargetExecutable = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTargetProfiles = New System.Windows.Forms.TextBox()
        Me.cbLockProfile = New System.Windows.Forms.CheckBox()
        Me.cbInactive = New System.Windows.Forms.CheckBox()
        Me.cbDefaultProfile = New System.Windows.Forms.CheckBox()
        Me.cbGlobalProfile = New System.Windows.Forms.CheckBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.Text = "Profile name"
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'txtProfileName
        '
        Me.txtProfileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProfileName.Name = "txtProfileName"
        Me.txtProfileName.Size = New System.Drawing.Size(250, 21)
        Me.txtProfileName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.Text = "Target window"
        Me.Label2.AutoSize = True
        '
        'cbTargetWindow
        '
        Me.cbTargetWindow.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTargetWindow.Name = "cbTargetWindow"
        Me.cbTargetWindow.Size = New System.Drawing.Size(250, 21)
        Me.cbTargetWindow.TabIndex = 1
        Me.cbTargetWindow.FormattingEnabled = True
        Me.ToolTip1.SetToolTip(Me.cbTargetWindow, "Window title(s) that switch to this profile when active; wildcards * and ?, several separated by ;")
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.Text = "Target executable"
        Me.Label3.AutoSize = True
        '
        'txtTargetExecutable
        '
        Me.txtTargetExecutable.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTargetExecutable.Name = "txtTargetExecutable"
        Me.txtTargetExecutable.Size = New System.Drawing.Size(250, 21)
        Me.txtTargetExecutable.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtTargetExecutable, "Program file name(s) that switch to this profile when active, e.g. notepad.exe; wildcards and ; allowed")
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.Text = "Linked profiles"
        Me.Label4.AutoSize = True
        '
        'txtTargetProfiles
        '
        Me.txtTargetProfiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTargetProfiles.Name = "txtTargetProfiles"
        Me.txtTargetProfiles.Size = New System.Drawing.Size(250, 21)
        Me.txtTargetProfiles.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtTargetProfiles, "Names of other profiles whose macros are active together with this one; wildcards and ; allowed")
        '
        'cbLockProfile
        '
        Me.cbLockProfile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbLockProfile.Name = "cbLockProfile"
        Me.cbLockProfile.Size = New System.Drawing.Size(250, 17)
        Me.cbLockProfile.Text = "Lock profile (no automatic switching away)"
        Me.cbLockProfile.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbLockProfile, 2)
        Me.cbLockProfile.TabIndex = 4
        '
        'cbInactive
        '
        Me.cbInactive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbInactive.Name = "cbInactive"
        Me.cbInactive.Size = New System.Drawing.Size(250, 17)
        Me.cbInactive.Text = "Inactive (not switched to automatically, not linked)"
        Me.cbInactive.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbInactive, 2)
        Me.cbInactive.TabIndex = 5
        '
        'cbDefaultProfile
        '
        Me.cbDefaultProfile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbDefaultProfile.Name = "cbDefaultProfile"
        Me.cbDefaultProfile.Size = New System.Drawing.Size(250, 17)
        Me.cbDefaultProfile.Text = "Default profile (when no target window matches)"
        Me.cbDefaultProfile.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbDefaultProfile, 2)
        Me.cbDefaultProfile.TabIndex = 6
        '
        'cbGlobalProfile
        '
        Me.cbGlobalProfile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbGlobalProfile.Name = "cbGlobalProfile"
        Me.cbGlobalProfile.Size = New System.Drawing.Size(250, 17)
        Me.cbGlobalProfile.Text = "Global profile (its macros are always active)"
        Me.cbGlobalProfile.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbGlobalProfile, 2)
        Me.cbGlobalProfile.TabIndex = 7
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 23)
        Me.btnDelete.Text = "Delete profile"
        Me.btnDelete.AutoSize = True
        Me.btnDelete.TabIndex = 8
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSave.Location = New System.Drawing.Point(3, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 40
        Me.btnSave.Text = "Ok"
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
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnSave, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(162, 29)
        Me.TableLayoutPanel2.TabIndex = 39
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtProfileName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbTargetWindow, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTargetExecutable, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTargetProfiles, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cbLockProfile, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cbInactive, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cbDefaultProfile, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cbGlobalProfile, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 8)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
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
        'AddProfile
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(380, 260)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddProfile"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 12, 12)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add profile"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProfileName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbTargetWindow As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTargetExecutable As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTargetProfiles As System.Windows.Forms.TextBox
    Friend WithEvents cbLockProfile As System.Windows.Forms.CheckBox
    Friend WithEvents cbInactive As System.Windows.Forms.CheckBox
    Friend WithEvents cbDefaultProfile As System.Windows.Forms.CheckBox
    Friend WithEvents cbGlobalProfile As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
