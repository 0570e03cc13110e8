<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Profiles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Profiles))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cbProfiles = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddProfile = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbAddMacros = New System.Windows.Forms.ToolStripButton()
        Me.tsbEditMacro = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteMacro = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAuto = New System.Windows.Forms.ToolStripButton()
        Me.paneldgMacros = New System.Windows.Forms.Panel()
        Me.dgMacros = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnEditProfile = New System.Windows.Forms.Button()
        Me.lblTargetWindow = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.paneldgMacros.SuspendLayout()
        CType(Me.dgMacros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbProfiles
        '
        Me.cbProfiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfiles.FormattingEnabled = True
        Me.cbProfiles.Location = New System.Drawing.Point(61, 12)
        Me.cbProfiles.Name = "cbProfiles"
        Me.cbProfiles.Size = New System.Drawing.Size(221, 21)
        Me.cbProfiles.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Profile"
        '
        'btnAddProfile
        '
        Me.btnAddProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddProfile.Location = New System.Drawing.Point(288, 12)
        Me.btnAddProfile.Name = "btnAddProfile"
        Me.btnAddProfile.Size = New System.Drawing.Size(36, 21)
        Me.btnAddProfile.TabIndex = 2
        Me.btnAddProfile.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.btnAddProfile, "Add a new empty Profile")
        Me.btnAddProfile.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ToolStrip1)
        Me.GroupBox1.Controls.Add(Me.paneldgMacros)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 246)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Macros"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddMacros, Me.tsbEditMacro, Me.tsbDeleteMacro, Me.tsbClearAll, Me.ToolStripSeparator1, Me.tsbCopy, Me.tsbPaste, Me.ToolStripSeparator2, Me.tsbAuto})
        Me.ToolStrip1.Location = New System.Drawing.Point(7, 15)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(339, 26)
        Me.ToolStrip1.TabIndex = 6
        '
        'tsbAddMacros
        '
        Me.tsbAddMacros.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAddMacros.Image = CType(resources.GetObject("tsbAddMacros.Image"), System.Drawing.Image)
        Me.tsbAddMacros.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddMacros.Name = "tsbAddMacros"
        Me.tsbAddMacros.Size = New System.Drawing.Size(62, 23)
        Me.tsbAddMacros.Text = "&Add New"
        Me.tsbAddMacros.ToolTipText = "Add a New Macro"
        '
        'tsbEditMacro
        '
        Me.tsbEditMacro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbEditMacro.Image = CType(resources.GetObject("tsbEditMacro.Image"), System.Drawing.Image)
        Me.tsbEditMacro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditMacro.Name = "tsbEditMacro"
        Me.tsbEditMacro.Size = New System.Drawing.Size(32, 23)
        Me.tsbEditMacro.Text = "&Edit"
        Me.tsbEditMacro.ToolTipText = "Edit Selected Macro"
        '
        'tsbDeleteMacro
        '
        Me.tsbDeleteMacro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbDeleteMacro.Image = CType(resources.GetObject("tsbDeleteMacro.Image"), System.Drawing.Image)
        Me.tsbDeleteMacro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteMacro.Name = "tsbDeleteMacro"
        Me.tsbDeleteMacro.Size = New System.Drawing.Size(47, 23)
        Me.tsbDeleteMacro.Text = "De&lete"
        Me.tsbDeleteMacro.ToolTipText = "Delete selected Macro"
        '
        'tsbClearAll
        '
        Me.tsbClearAll.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbClearAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClearAll.Image = CType(resources.GetObject("tsbClearAll.Image"), System.Drawing.Image)
        Me.tsbClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearAll.Name = "tsbClearAll"
        Me.tsbClearAll.Size = New System.Drawing.Size(53, 23)
        Me.tsbClearAll.Text = "&Clear All"
        Me.tsbClearAll.ToolTipText = "Delete all Macros"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 26)
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCopy.Image = CType(resources.GetObject("tsbCopy.Image"), System.Drawing.Image)
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(38, 23)
        Me.tsbCopy.Text = "Copy"
        '
        'tsbPaste
        '
        Me.tsbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPaste.Image = CType(resources.GetObject("tsbPaste.Image"), System.Drawing.Image)
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(41, 23)
        Me.tsbPaste.Text = "Paste"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 26)
        '
        'tsbAuto
        '
        Me.tsbAuto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAuto.Image = CType(resources.GetObject("tsbAuto.Image"), System.Drawing.Image)
        Me.tsbAuto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAuto.Name = "tsbAuto"
        Me.tsbAuto.Size = New System.Drawing.Size(38, 23)
        Me.tsbAuto.Text = "Auto"
        Me.tsbAuto.ToolTipText = "Auto Activate Selected Macro if Switched to this Profile (Click again to deactiva" & _
            "te)"
        '
        'paneldgMacros
        '
        Me.paneldgMacros.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.paneldgMacros.Controls.Add(Me.dgMacros)
        Me.paneldgMacros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.paneldgMacros.Location = New System.Drawing.Point(7, 44)
        Me.paneldgMacros.Name = "paneldgMacros"
        Me.paneldgMacros.Size = New System.Drawing.Size(338, 195)
        Me.paneldgMacros.TabIndex = 7
        '
        'dgMacros
        '
        Me.dgMacros.AllowUserToAddRows = False
        Me.dgMacros.AllowUserToDeleteRows = False
        Me.dgMacros.AllowUserToResizeColumns = False
        Me.dgMacros.AllowUserToResizeRows = False
        Me.dgMacros.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgMacros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMacros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgMacros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMacros.EnableHeadersVisualStyles = False
        Me.dgMacros.GridColor = System.Drawing.SystemColors.Window
        Me.dgMacros.Location = New System.Drawing.Point(0, 0)
        Me.dgMacros.MultiSelect = False
        Me.dgMacros.Name = "dgMacros"
        Me.dgMacros.ReadOnly = True
        Me.dgMacros.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMacros.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMacros.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMacros.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgMacros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMacros.Size = New System.Drawing.Size(338, 195)
        Me.dgMacros.TabIndex = 21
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
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 339)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(377, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(55, 17)
        Me.lblStatus.Text = "0 Macros"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(311, 310)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(53, 26)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Discard all Changes and Close Window")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnEditProfile
        '
        Me.btnEditProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditProfile.Location = New System.Drawing.Point(330, 12)
        Me.btnEditProfile.Name = "btnEditProfile"
        Me.btnEditProfile.Size = New System.Drawing.Size(35, 21)
        Me.btnEditProfile.TabIndex = 3
        Me.btnEditProfile.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.btnEditProfile, "Edit Selected Profile")
        Me.btnEditProfile.UseVisualStyleBackColor = True
        '
        'lblTargetWindow
        '
        Me.lblTargetWindow.AutoSize = True
        Me.lblTargetWindow.Location = New System.Drawing.Point(12, 38)
        Me.lblTargetWindow.Name = "lblTargetWindow"
        Me.lblTargetWindow.Size = New System.Drawing.Size(158, 13)
        Me.lblTargetWindow.TabIndex = 10
        Me.lblTargetWindow.Text = "Target Window: Active Window"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Location = New System.Drawing.Point(243, 310)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 26)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.btnSave, "Save all Changes and close Window")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(176, 310)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(54, 26)
        Me.btnExport.TabIndex = 8
        Me.btnExport.Text = "Export"
        Me.ToolTip1.SetToolTip(Me.btnExport, "Export selected Profile")
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(115, 310)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(55, 26)
        Me.btnImport.TabIndex = 7
        Me.btnImport.Text = "Import"
        Me.ToolTip1.SetToolTip(Me.btnImport, "Add a new Profile by importing from File")
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.Filter = "XML-Files|*.xml|All Files|*.*"
        Me.SaveFileDialog.Title = "Please enter or select a Filename to Export Profile"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "XML-Files|*.xml|All Files|*.*"
        Me.OpenFileDialog.Title = "Pleaseselect a Profile to Import"
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.Location = New System.Drawing.Point(60, 310)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(42, 26)
        Me.btnDown.TabIndex = 6
        Me.btnDown.Text = "&Down"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp.Location = New System.Drawing.Point(12, 310)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(42, 26)
        Me.btnUp.TabIndex = 5
        Me.btnUp.Text = "&Up"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'Profiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 361)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.lblTargetWindow)
        Me.Controls.Add(Me.btnEditProfile)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnAddProfile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbProfiles)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(385, 250)
        Me.Name = "Profiles"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VoiceMacro Profiles"
        Me.GroupBox1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.paneldgMacros.ResumeLayout(False)
        CType(Me.dgMacros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbProfiles As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddProfile As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnEditProfile As System.Windows.Forms.Button
    Friend WithEvents lblTargetWindow As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAddMacros As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEditMacro As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteMacro As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClearAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgMacros As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents paneldgMacros As System.Windows.Forms.Panel
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAuto As System.Windows.Forms.ToolStripButton
End Class
