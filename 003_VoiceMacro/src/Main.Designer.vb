<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnListen = New System.Windows.Forms.Button()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.btnShortcuts = New System.Windows.Forms.Button()
        Me.btnControllers = New System.Windows.Forms.Button()
        Me.btnScheduler = New System.Windows.Forms.Button()
        Me.cbIgnoreCommands = New System.Windows.Forms.CheckBox()
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.cbProfiles = New System.Windows.Forms.ComboBox()
        Me.cbAutoProfile = New System.Windows.Forms.CheckBox()
        Me.btnProfilesMacros = New System.Windows.Forms.Button()
        Me.btnMenu = New System.Windows.Forms.Button()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmRecognizer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRemapControllers = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAlwaysShowTrayIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogView = New System.Windows.Forms.DataGridView()
        Me.colText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSign = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTrayExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerRecord = New System.Windows.Forms.Timer(Me.components)
        Me.TimerResetIcon = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSaveData = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSaveConfig = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAutoProfile = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.cmsMenu.SuspendLayout()
        CType(Me.LogView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.cmsTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.lblProfile)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbProfiles)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbAutoProfile)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnProfilesMacros)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnMenu)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnListen)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnExecute)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnShortcuts)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnControllers)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnScheduler)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbIgnoreCommands)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(3)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(784, 70)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'btnListen
        '
        Me.btnListen.AutoSize = True
        Me.btnListen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnListen.Name = "btnListen"
        Me.btnListen.Size = New System.Drawing.Size(80, 30)
        Me.btnListen.TabIndex = 5
        Me.btnListen.Text = "Listen"
        Me.btnListen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnListen, "Start or stop listening for voice commands")
        Me.btnListen.UseVisualStyleBackColor = True
        '
        'btnExecute
        '
        Me.btnExecute.AutoSize = True
        Me.btnExecute.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(80, 30)
        Me.btnExecute.TabIndex = 6
        Me.btnExecute.Text = "Execute"
        Me.btnExecute.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnExecute, "Allow or block the execution of macros")
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'btnShortcuts
        '
        Me.btnShortcuts.AutoSize = True
        Me.btnShortcuts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShortcuts.Name = "btnShortcuts"
        Me.btnShortcuts.Size = New System.Drawing.Size(80, 30)
        Me.btnShortcuts.TabIndex = 7
        Me.btnShortcuts.Text = "Shortcuts"
        Me.btnShortcuts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnShortcuts, "Enable or disable keyboard and mouse shortcuts")
        Me.btnShortcuts.UseVisualStyleBackColor = True
        '
        'btnControllers
        '
        Me.btnControllers.AutoSize = True
        Me.btnControllers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnControllers.Name = "btnControllers"
        Me.btnControllers.Size = New System.Drawing.Size(80, 30)
        Me.btnControllers.TabIndex = 8
        Me.btnControllers.Text = "Controllers"
        Me.btnControllers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnControllers, "Enable or disable joystick and gamepad buttons")
        Me.btnControllers.UseVisualStyleBackColor = True
        '
        'btnScheduler
        '
        Me.btnScheduler.AutoSize = True
        Me.btnScheduler.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnScheduler.Name = "btnScheduler"
        Me.btnScheduler.Size = New System.Drawing.Size(80, 30)
        Me.btnScheduler.TabIndex = 9
        Me.btnScheduler.Text = "Scheduler"
        Me.btnScheduler.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnScheduler, "Enable or disable scheduled macros")
        Me.btnScheduler.UseVisualStyleBackColor = True
        '
        'cbIgnoreCommands
        '
        Me.cbIgnoreCommands.Appearance = System.Windows.Forms.Appearance.Button
        Me.cbIgnoreCommands.AutoSize = True
        Me.cbIgnoreCommands.Name = "cbIgnoreCommands"
        Me.cbIgnoreCommands.Size = New System.Drawing.Size(100, 30)
        Me.cbIgnoreCommands.TabIndex = 10
        Me.cbIgnoreCommands.Text = "Ignore commands"
        Me.ToolTip1.SetToolTip(Me.cbIgnoreCommands, "Recognized commands are not executed, except those in {IgnoreExceptions}")
        Me.cbIgnoreCommands.UseVisualStyleBackColor = True
        '
        'lblProfile
        '
        Me.lblProfile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(39, 13)
        Me.lblProfile.TabIndex = 0
        Me.lblProfile.Text = "Profile:"
        '
        'cbProfiles
        '
        Me.cbProfiles.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfiles.FormattingEnabled = True
        Me.cbProfiles.Name = "cbProfiles"
        Me.cbProfiles.Size = New System.Drawing.Size(200, 21)
        Me.cbProfiles.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbProfiles, "The active profile")
        '
        'cbAutoProfile
        '
        Me.cbAutoProfile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbAutoProfile.AutoSize = True
        Me.cbAutoProfile.Name = "cbAutoProfile"
        Me.cbAutoProfile.Size = New System.Drawing.Size(80, 17)
        Me.cbAutoProfile.TabIndex = 2
        Me.cbAutoProfile.Text = "Auto profile"
        Me.ToolTip1.SetToolTip(Me.cbAutoProfile, "Switch the profile by the window in the foreground")
        Me.cbAutoProfile.UseVisualStyleBackColor = True
        '
        'btnProfilesMacros
        '
        Me.btnProfilesMacros.AutoSize = True
        Me.btnProfilesMacros.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProfilesMacros.Name = "btnProfilesMacros"
        Me.btnProfilesMacros.Size = New System.Drawing.Size(120, 30)
        Me.btnProfilesMacros.TabIndex = 3
        Me.btnProfilesMacros.Text = "Profiles && Macros..."
        Me.btnProfilesMacros.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnProfilesMacros, "Edit profiles and macros")
        Me.btnProfilesMacros.UseVisualStyleBackColor = True
        '
        'btnMenu
        '
        Me.btnMenu.AutoSize = True
        Me.btnMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Size = New System.Drawing.Size(70, 30)
        Me.btnMenu.TabIndex = 4
        Me.btnMenu.Text = "Menu"
        Me.btnMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMenu.UseVisualStyleBackColor = True
        '
        'cmsMenu
        '
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmRecognizer, Me.tsmRemapControllers, Me.tsmAlwaysShowTrayIcon, Me.ToolStripSeparator1, Me.tsmExit})
        Me.cmsMenu.Name = "cmsMenu"
        Me.cmsMenu.Size = New System.Drawing.Size(200, 98)
        '
        'tsmRecognizer
        '
        Me.tsmRecognizer.Name = "tsmRecognizer"
        Me.tsmRecognizer.Size = New System.Drawing.Size(199, 22)
        Me.tsmRecognizer.Text = "&Recognizer settings..."
        '
        'tsmRemapControllers
        '
        Me.tsmRemapControllers.Name = "tsmRemapControllers"
        Me.tsmRemapControllers.Size = New System.Drawing.Size(199, 22)
        Me.tsmRemapControllers.Text = "Remap &controllers..."
        '
        'tsmAlwaysShowTrayIcon
        '
        Me.tsmAlwaysShowTrayIcon.CheckOnClick = True
        Me.tsmAlwaysShowTrayIcon.Name = "tsmAlwaysShowTrayIcon"
        Me.tsmAlwaysShowTrayIcon.Size = New System.Drawing.Size(199, 22)
        Me.tsmAlwaysShowTrayIcon.Text = "Always show &tray icon"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(196, 6)
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.Size = New System.Drawing.Size(199, 22)
        Me.tsmExit.Text = "E&xit"
        '
        'LogView
        '
        Me.LogView.AllowUserToAddRows = False
        Me.LogView.AllowUserToDeleteRows = False
        Me.LogView.AllowUserToResizeRows = False
        Me.LogView.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
        Me.LogView.BackgroundColor = System.Drawing.SystemColors.Window
        Me.LogView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LogView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colText, Me.colSign, Me.colTime})
        Me.LogView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogView.Location = New System.Drawing.Point(0, 70)
        Me.LogView.MultiSelect = False
        Me.LogView.Name = "LogView"
        Me.LogView.ReadOnly = True
        Me.LogView.RowHeadersVisible = False
        Me.LogView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LogView.Size = New System.Drawing.Size(784, 369)
        Me.LogView.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.LogView, "Double-click a macro's entry to edit that macro")
        '
        'colText
        '
        Me.colText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colText.HeaderText = "Log"
        Me.colText.Name = "colText"
        Me.colText.ReadOnly = True
        Me.colText.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSign
        '
        Me.colSign.HeaderText = ""
        Me.colSign.Name = "colSign"
        Me.colSign.ReadOnly = True
        Me.colSign.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSign.Width = 24
        '
        'colTime
        '
        Me.colTime.HeaderText = "Time"
        Me.colTime.Name = "colTime"
        Me.colTime.ReadOnly = True
        Me.colTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTime.Width = 70
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 439)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 2
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 17)
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.cmsTray
        Me.NotifyIcon1.Text = "VoiceMacro"
        '
        'cmsTray
        '
        Me.cmsTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmShow, Me.tsmTrayExit})
        Me.cmsTray.Name = "cmsTray"
        Me.cmsTray.Size = New System.Drawing.Size(104, 48)
        '
        'tsmShow
        '
        Me.tsmShow.Name = "tsmShow"
        Me.tsmShow.Size = New System.Drawing.Size(103, 22)
        Me.tsmShow.Text = "&Show"
        '
        'tsmTrayExit
        '
        Me.tsmTrayExit.Name = "tsmTrayExit"
        Me.tsmTrayExit.Size = New System.Drawing.Size(103, 22)
        Me.tsmTrayExit.Text = "E&xit"
        '
        'TimerRecord
        '
        Me.TimerRecord.Interval = 500
        '
        'TimerResetIcon
        '
        Me.TimerResetIcon.Interval = 1000
        '
        'TimerSaveData
        '
        Me.TimerSaveData.Interval = 1000
        '
        'TimerSaveConfig
        '
        Me.TimerSaveConfig.Interval = 2000
        '
        'TimerAutoProfile
        '
        Me.TimerAutoProfile.Interval = 500
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 461)
        Me.Controls.Add(Me.LogView)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.MinimumSize = New System.Drawing.Size(400, 250)
        Me.Name = "Main"
        Me.Text = "VoiceMacro"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.cmsMenu.ResumeLayout(False)
        CType(Me.LogView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.cmsTray.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnListen As System.Windows.Forms.Button
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents btnShortcuts As System.Windows.Forms.Button
    Friend WithEvents btnControllers As System.Windows.Forms.Button
    Friend WithEvents btnScheduler As System.Windows.Forms.Button
    Friend WithEvents cbIgnoreCommands As System.Windows.Forms.CheckBox
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents cbProfiles As System.Windows.Forms.ComboBox
    Friend WithEvents cbAutoProfile As System.Windows.Forms.CheckBox
    Friend WithEvents btnProfilesMacros As System.Windows.Forms.Button
    Friend WithEvents btnMenu As System.Windows.Forms.Button
    Friend WithEvents cmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmRecognizer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRemapControllers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAlwaysShowTrayIcon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogView As System.Windows.Forms.DataGridView
    Friend WithEvents colText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSign As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmsTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTrayExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerRecord As System.Windows.Forms.Timer
    Friend WithEvents TimerResetIcon As System.Windows.Forms.Timer
    Friend WithEvents TimerSaveData As System.Windows.Forms.Timer
    Friend WithEvents TimerSaveConfig As System.Windows.Forms.Timer
    Friend WithEvents TimerAutoProfile As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
