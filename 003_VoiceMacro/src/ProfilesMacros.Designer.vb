Partial Class ProfilesMacros
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProfilesMacros))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cbProfiles = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddProfile = New System.Windows.Forms.Button()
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
        Me.btnCloseSearch = New System.Windows.Forms.Button()
        Me.cbSearch = New System.Windows.Forms.ComboBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnDeleteMacro = New System.Windows.Forms.Button()
        Me.btnPaste = New System.Windows.Forms.Button()
        Me.btnEditMacro = New System.Windows.Forms.Button()
        Me.btnAuto = New System.Windows.Forms.Button()
        Me.btnAddMacros = New System.Windows.Forms.Button()
        Me.btnActive = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnAutoEx = New System.Windows.Forms.Button()
        Me.ctmGroups = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmEditPreSuffixes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmRenameGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExpandAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCollapseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSortGroups = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSortAZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSortZA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmChangeGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmCopySelectedToClip = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCopyAllToClip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctmCopyGUIDs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSortMacros = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSortMacrosAZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSortMacrosZA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSortMacrosGroupAZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSortMacrosGroupZA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmToggleActive = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHighlightCoords = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteAllMacros = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExportHTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerRestoreKeyPreview = New System.Windows.Forms.Timer(Me.components)
        Me.TimerUpdateMacros = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.gbMacros = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanelSearch = New System.Windows.Forms.TableLayoutPanel()
        Me.dgMacros = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NewGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1.SuspendLayout()
        Me.ctmGroups.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.gbMacros.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanelSearch.SuspendLayout()
        CType(Me.dgMacros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbProfiles
        '
        Me.cbProfiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfiles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbProfiles.FormattingEnabled = True
        Me.cbProfiles.Location = New System.Drawing.Point(75, 4)
        Me.cbProfiles.Name = "cbProfiles"
        Me.cbProfiles.Size = New System.Drawing.Size(263, 21)
        Me.cbProfiles.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Profile name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAddProfile
        '
        Me.btnAddProfile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddProfile.AutoSize = True
        Me.btnAddProfile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProfile.Location = New System.Drawing.Point(349, 3)
        Me.btnAddProfile.Name = "btnAddProfile"
        Me.btnAddProfile.Size = New System.Drawing.Size(60, 23)
        Me.btnAddProfile.TabIndex = 3
        Me.btnAddProfile.Text = "Add New"
        Me.ToolTip1.SetToolTip(Me.btnAddProfile, "Add a new empty profile")
        Me.btnAddProfile.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 504)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(483, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.lblStatus.Size = New System.Drawing.Size(468, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.Text = "Click ""Add"" to add a new profile"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(412, 3)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(53, 23)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Discard all changes and close window (ESC)")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnEditProfile
        '
        Me.btnEditProfile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnEditProfile.AutoSize = True
        Me.btnEditProfile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditProfile.Location = New System.Drawing.Point(415, 3)
        Me.btnEditProfile.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.btnEditProfile.Name = "btnEditProfile"
        Me.btnEditProfile.Size = New System.Drawing.Size(38, 23)
        Me.btnEditProfile.TabIndex = 2
        Me.btnEditProfile.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.btnEditProfile, "Edit selected profile")
        Me.btnEditProfile.UseVisualStyleBackColor = True
        '
        'lblTargetWindow
        '
        Me.lblTargetWindow.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTargetWindow.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.lblTargetWindow, 5)
        Me.lblTargetWindow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTargetWindow.Location = New System.Drawing.Point(3, 34)
        Me.lblTargetWindow.Name = "lblTargetWindow"
        Me.lblTargetWindow.Size = New System.Drawing.Size(154, 13)
        Me.lblTargetWindow.TabIndex = 10
        Me.lblTargetWindow.Text = "Target window: Active window"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.AutoSize = True
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Location = New System.Drawing.Point(351, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(55, 23)
        Me.btnSave.TabIndex = 19
        Me.btnSave.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.btnSave, "Save all changes and close window (Enter)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hold CTRL key to save only and keep the window " & _
        "open")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExport.AutoSize = True
        Me.btnExport.Enabled = False
        Me.btnExport.Location = New System.Drawing.Point(225, 3)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(54, 23)
        Me.btnExport.TabIndex = 18
        Me.btnExport.Text = "Export"
        Me.ToolTip1.SetToolTip(Me.btnExport, "Export selected profile" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use Shift to export only selected macros")
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImport.AutoSize = True
        Me.btnImport.Location = New System.Drawing.Point(164, 3)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(55, 23)
        Me.btnImport.TabIndex = 17
        Me.btnImport.Text = "Import"
        Me.ToolTip1.SetToolTip(Me.btnImport, "Add a new profile by importing from file")
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.Filter = "XML-Files|*.xml|All Files|*.*"
        Me.SaveFileDialog.Title = "Please enter or select a filename to export profile"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "XML-Files|*.xml|All Files|*.*"
        Me.OpenFileDialog.Title = "Please select a profile to import"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'btnCloseSearch
        '
        Me.btnCloseSearch.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnCloseSearch.AutoSize = True
        Me.btnCloseSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseSearch.Image = My.Resources.Resources.Close
        Me.btnCloseSearch.Location = New System.Drawing.Point(124, 3)
        Me.btnCloseSearch.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.btnCloseSearch.Name = "btnCloseSearch"
        Me.btnCloseSearch.Size = New System.Drawing.Size(26, 23)
        Me.btnCloseSearch.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.btnCloseSearch, "Close search (Ctrl+F)")
        Me.btnCloseSearch.UseVisualStyleBackColor = True
        '
        'cbSearch
        '
        Me.cbSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cbSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSearch.FormattingEnabled = True
        Me.cbSearch.Location = New System.Drawing.Point(0, 4)
        Me.cbSearch.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.Size = New System.Drawing.Size(1, 21)
        Me.cbSearch.TabIndex = 22
        Me.cbSearch.Text = "Search..."
        Me.ToolTip1.SetToolTip(Me.cbSearch, "Enter a text to search" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: collapsed gro" & _
        "ups are ignored")
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSearch.AutoSize = True
        Me.btnSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(-21, 3)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 23
        Me.btnSearch.Text = "Search"
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Start search")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnPrev.AutoSize = True
        Me.btnPrev.Location = New System.Drawing.Point(60, 3)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(26, 23)
        Me.btnPrev.TabIndex = 24
        Me.btnPrev.Text = "<"
        Me.ToolTip1.SetToolTip(Me.btnPrev, "Search previous (SHIFT + F3)")
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnNext.AutoSize = True
        Me.btnNext.Location = New System.Drawing.Point(92, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(26, 23)
        Me.btnNext.TabIndex = 25
        Me.btnNext.Text = ">"
        Me.ToolTip1.SetToolTip(Me.btnNext, "Search next (F3)")
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.AutoSize = True
        Me.btnCopy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.Location = New System.Drawing.Point(182, 3)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(42, 23)
        Me.btnCopy.TabIndex = 7
        Me.btnCopy.Text = "Copy"
        Me.ToolTip1.SetToolTip(Me.btnCopy, resources.GetString("btnCopy.ToolTip"))
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnDeleteMacro
        '
        Me.btnDeleteMacro.AutoSize = True
        Me.btnDeleteMacro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteMacro.Location = New System.Drawing.Point(128, 3)
        Me.btnDeleteMacro.Name = "btnDeleteMacro"
        Me.btnDeleteMacro.Size = New System.Drawing.Size(48, 23)
        Me.btnDeleteMacro.TabIndex = 6
        Me.btnDeleteMacro.Text = "De&lete"
        Me.ToolTip1.SetToolTip(Me.btnDeleteMacro, "Delete selected macro (DEL)")
        Me.btnDeleteMacro.UseVisualStyleBackColor = True
        '
        'btnPaste
        '
        Me.btnPaste.AutoSize = True
        Me.btnPaste.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPaste.Location = New System.Drawing.Point(230, 3)
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(44, 23)
        Me.btnPaste.TabIndex = 8
        Me.btnPaste.Text = "Paste"
        Me.ToolTip1.SetToolTip(Me.btnPaste, "Paste macro(s) (CTRL-V)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: this is only internally and does not use clipboard")
        Me.btnPaste.UseVisualStyleBackColor = True
        '
        'btnEditMacro
        '
        Me.btnEditMacro.AutoSize = True
        Me.btnEditMacro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditMacro.Location = New System.Drawing.Point(66, 3)
        Me.btnEditMacro.Name = "btnEditMacro"
        Me.btnEditMacro.Size = New System.Drawing.Size(35, 23)
        Me.btnEditMacro.TabIndex = 5
        Me.btnEditMacro.Text = "&Edit"
        Me.ToolTip1.SetToolTip(Me.btnEditMacro, "Edit selected macro (F2 or Doubleclick)")
        Me.btnEditMacro.UseVisualStyleBackColor = True
        '
        'btnAuto
        '
        Me.btnAuto.AutoSize = True
        Me.btnAuto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAuto.Location = New System.Drawing.Point(354, 3)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(40, 23)
        Me.btnAuto.TabIndex = 9
        Me.btnAuto.Text = "Aut&o"
        Me.ToolTip1.SetToolTip(Me.btnAuto, "Auto activate selected macro if switched to this profile (Click again to deactiva" & _
        "te)")
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'btnAddMacros
        '
        Me.btnAddMacros.AutoSize = True
        Me.btnAddMacros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddMacros.Location = New System.Drawing.Point(0, 3)
        Me.btnAddMacros.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.btnAddMacros.Name = "btnAddMacros"
        Me.btnAddMacros.Size = New System.Drawing.Size(60, 23)
        Me.btnAddMacros.TabIndex = 4
        Me.btnAddMacros.Text = "&Add New"
        Me.ToolTip1.SetToolTip(Me.btnAddMacros, "Add a new macro")
        Me.btnAddMacros.UseVisualStyleBackColor = True
        '
        'btnActive
        '
        Me.btnActive.AutoSize = True
        Me.btnActive.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActive.Location = New System.Drawing.Point(301, 3)
        Me.btnActive.Name = "btnActive"
        Me.btnActive.Size = New System.Drawing.Size(47, 23)
        Me.btnActive.TabIndex = 10
        Me.btnActive.Text = "Ac&tive"
        Me.ToolTip1.SetToolTip(Me.btnActive, resources.GetString("btnActive.ToolTip"))
        Me.btnActive.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDown.AutoSize = True
        Me.btnDown.Enabled = False
        Me.btnDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.Location = New System.Drawing.Point(48, 3)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(44, 23)
        Me.btnDown.TabIndex = 16
        Me.btnDown.Text = "&Down"
        Me.ToolTip1.SetToolTip(Me.btnDown, "Move selected macro down (S)")
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUp.AutoSize = True
        Me.btnUp.Enabled = False
        Me.btnUp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp.Location = New System.Drawing.Point(0, 3)
        Me.btnUp.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(42, 23)
        Me.btnUp.TabIndex = 15
        Me.btnUp.Text = "&Up"
        Me.ToolTip1.SetToolTip(Me.btnUp, "Move selected macro up (W)")
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnAutoEx
        '
        Me.btnAutoEx.AutoSize = True
        Me.btnAutoEx.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoEx.Location = New System.Drawing.Point(400, 3)
        Me.btnAutoEx.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.btnAutoEx.Name = "btnAutoEx"
        Me.btnAutoEx.Size = New System.Drawing.Size(52, 23)
        Me.btnAutoEx.TabIndex = 11
        Me.btnAutoEx.Text = "AutoE&x"
        Me.ToolTip1.SetToolTip(Me.btnAutoEx, "Auto activate selected macro if switched away from this profile (Click again to d" & _
        "eactivate)")
        Me.btnAutoEx.UseVisualStyleBackColor = True
        '
        'ctmGroups
        '
        Me.ctmGroups.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmEditPreSuffixes, Me.ToolStripSeparator3, Me.tsmRenameGroup, Me.tsmDeleteGroup, Me.ToolStripSeparator4, Me.tsmExpandAll, Me.tsmCollapseAll, Me.tsmSortGroups, Me.tsmChangeGroup, Me.ToolStripSeparator5, Me.tsmCopySelectedToClip, Me.tsmCopyAllToClip, Me.ctmCopyGUIDs, Me.ToolStripSeparator6, Me.tsmSortMacros, Me.tsmToggleActive, Me.tsmHighlightCoords, Me.tsmDeleteAllMacros, Me.tsmSearch, Me.ToolStripSeparator1, Me.tsmExportHTML})
        Me.ctmGroups.Name = "ctmGroups"
        Me.ctmGroups.Size = New System.Drawing.Size(284, 408)
        '
        'tsmEditPreSuffixes
        '
        Me.tsmEditPreSuffixes.Name = "tsmEditPreSuffixes"
        Me.tsmEditPreSuffixes.Size = New System.Drawing.Size(283, 22)
        Me.tsmEditPreSuffixes.Text = "&Edit group affixes"
        Me.tsmEditPreSuffixes.ToolTipText = "Create or edit multiple affixes (prefixes, suffixes or prefixes AND suffixes)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(280, 6)
        '
        'tsmRenameGroup
        '
        Me.tsmRenameGroup.Name = "tsmRenameGroup"
        Me.tsmRenameGroup.Size = New System.Drawing.Size(283, 22)
        Me.tsmRenameGroup.Text = "&Rename group"
        '
        'tsmDeleteGroup
        '
        Me.tsmDeleteGroup.Name = "tsmDeleteGroup"
        Me.tsmDeleteGroup.Size = New System.Drawing.Size(283, 22)
        Me.tsmDeleteGroup.Text = "&Delete group"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(280, 6)
        '
        'tsmExpandAll
        '
        Me.tsmExpandAll.Name = "tsmExpandAll"
        Me.tsmExpandAll.Size = New System.Drawing.Size(283, 22)
        Me.tsmExpandAll.Text = "&Expand all groups"
        '
        'tsmCollapseAll
        '
        Me.tsmCollapseAll.Name = "tsmCollapseAll"
        Me.tsmCollapseAll.Size = New System.Drawing.Size(283, 22)
        Me.tsmCollapseAll.Text = "&Collapse all groups"
        '
        'tsmSortGroups
        '
        Me.tsmSortGroups.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSortAZ, Me.tsmSortZA})
        Me.tsmSortGroups.Name = "tsmSortGroups"
        Me.tsmSortGroups.Size = New System.Drawing.Size(283, 22)
        Me.tsmSortGroups.Text = "Sort &groups"
        '
        'tsmSortAZ
        '
        Me.tsmSortAZ.Name = "tsmSortAZ"
        Me.tsmSortAZ.Size = New System.Drawing.Size(94, 22)
        Me.tsmSortAZ.Text = "&A-Z"
        '
        'tsmSortZA
        '
        Me.tsmSortZA.Name = "tsmSortZA"
        Me.tsmSortZA.Size = New System.Drawing.Size(94, 22)
        Me.tsmSortZA.Text = "&Z-A"
        '
        'tsmChangeGroup
        '
        Me.tsmChangeGroup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewGroupToolStripMenuItem})
        Me.tsmChangeGroup.Name = "tsmChangeGroup"
        Me.tsmChangeGroup.Size = New System.Drawing.Size(283, 22)
        Me.tsmChangeGroup.Text = "Change Group"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(280, 6)
        '
        'tsmCopySelectedToClip
        '
        Me.tsmCopySelectedToClip.Name = "tsmCopySelectedToClip"
        Me.tsmCopySelectedToClip.Size = New System.Drawing.Size(283, 22)
        Me.tsmCopySelectedToClip.Text = "Copy selected to clipboard as &text"
        '
        'tsmCopyAllToClip
        '
        Me.tsmCopyAllToClip.Name = "tsmCopyAllToClip"
        Me.tsmCopyAllToClip.Size = New System.Drawing.Size(283, 22)
        Me.tsmCopyAllToClip.Text = "Copy &all to clipboard as text"
        Me.tsmCopyAllToClip.ToolTipText = "Copies all macros to clipboard as text"
        '
        'ctmCopyGUIDs
        '
        Me.ctmCopyGUIDs.Name = "ctmCopyGUIDs"
        Me.ctmCopyGUIDs.Size = New System.Drawing.Size(283, 22)
        Me.ctmCopyGUIDs.Text = "Copy &profile/macro GUID's to clipboard"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(280, 6)
        '
        'tsmSortMacros
        '
        Me.tsmSortMacros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSortMacrosAZ, Me.tsmSortMacrosZA, Me.tsmSortMacrosGroupAZ, Me.tsmSortMacrosGroupZA})
        Me.tsmSortMacros.Name = "tsmSortMacros"
        Me.tsmSortMacros.Size = New System.Drawing.Size(283, 22)
        Me.tsmSortMacros.Text = "Sort &macros"
        '
        'tsmSortMacrosAZ
        '
        Me.tsmSortMacrosAZ.Name = "tsmSortMacrosAZ"
        Me.tsmSortMacrosAZ.Size = New System.Drawing.Size(163, 22)
        Me.tsmSortMacrosAZ.Text = "A-Z"
        '
        'tsmSortMacrosZA
        '
        Me.tsmSortMacrosZA.Name = "tsmSortMacrosZA"
        Me.tsmSortMacrosZA.Size = New System.Drawing.Size(163, 22)
        Me.tsmSortMacrosZA.Text = "Z-A"
        '
        'tsmSortMacrosGroupAZ
        '
        Me.tsmSortMacrosGroupAZ.Name = "tsmSortMacrosGroupAZ"
        Me.tsmSortMacrosGroupAZ.Size = New System.Drawing.Size(163, 22)
        Me.tsmSortMacrosGroupAZ.Text = "A-Z (group only)"
        Me.tsmSortMacrosGroupAZ.Visible = False
        '
        'tsmSortMacrosGroupZA
        '
        Me.tsmSortMacrosGroupZA.Name = "tsmSortMacrosGroupZA"
        Me.tsmSortMacrosGroupZA.Size = New System.Drawing.Size(163, 22)
        Me.tsmSortMacrosGroupZA.Text = "Z-A (group only)"
        Me.tsmSortMacrosGroupZA.Visible = False
        '
        'tsmToggleActive
        '
        Me.tsmToggleActive.Name = "tsmToggleActive"
        Me.tsmToggleActive.ShortcutKeyDisplayString = "SPACE"
        Me.tsmToggleActive.Size = New System.Drawing.Size(283, 22)
        Me.tsmToggleActive.Text = "&Toggle active"
        Me.tsmToggleActive.ToolTipText = resources.GetString("tsmToggleActive.ToolTipText")
        '
        'tsmHighlightCoords
        '
        Me.tsmHighlightCoords.CheckOnClick = True
        Me.tsmHighlightCoords.Name = "tsmHighlightCoords"
        Me.tsmHighlightCoords.Size = New System.Drawing.Size(283, 22)
        Me.tsmHighlightCoords.Text = "&Highlight macros using coordinates"
        '
        'tsmDeleteAllMacros
        '
        Me.tsmDeleteAllMacros.Name = "tsmDeleteAllMacros"
        Me.tsmDeleteAllMacros.Size = New System.Drawing.Size(283, 22)
        Me.tsmDeleteAllMacros.Text = "&Delete all macros"
        '
        'tsmSearch
        '
        Me.tsmSearch.Name = "tsmSearch"
        Me.tsmSearch.ShortcutKeyDisplayString = "Ctrl+F"
        Me.tsmSearch.Size = New System.Drawing.Size(283, 22)
        Me.tsmSearch.Text = "&Search..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(280, 6)
        '
        'tsmExportHTML
        '
        Me.tsmExportHTML.Name = "tsmExportHTML"
        Me.tsmExportHTML.Size = New System.Drawing.Size(283, 22)
        Me.tsmExportHTML.Text = "E&xport to HTML..."
        '
        'TimerRestoreKeyPreview
        '
        Me.TimerRestoreKeyPreview.Interval = 200
        '
        'TimerUpdateMacros
        '
        Me.TimerUpdateMacros.Interval = 200
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 8
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnUp, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnExport, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDown, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnImport, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 6, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 466)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(465, 29)
        Me.TableLayoutPanel1.TabIndex = 21
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.gbMacros, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 0, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(9, 9)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(465, 495)
        Me.TableLayoutPanel2.TabIndex = 22
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(465, 76)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Profiles"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 5
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.cbProfiles, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lblTargetWindow, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnEditProfile, 4, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnAddProfile, 3, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(6, 17)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(453, 53)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'gbMacros
        '
        Me.gbMacros.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMacros.Controls.Add(Me.TableLayoutPanel3)
        Me.gbMacros.Controls.Add(Me.SplitContainer1)
        Me.gbMacros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbMacros.Location = New System.Drawing.Point(0, 79)
        Me.gbMacros.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.gbMacros.Name = "gbMacros"
        Me.gbMacros.Size = New System.Drawing.Size(465, 384)
        Me.gbMacros.TabIndex = 20
        Me.gbMacros.TabStop = False
        Me.gbMacros.Text = "Macros"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 10
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.btnAddMacros, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnEditMacro, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnPaste, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnDeleteMacro, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnCopy, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnAuto, 8, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnActive, 7, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnAutoEx, 9, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(6, 17)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(453, 29)
        Me.TableLayoutPanel3.TabIndex = 24
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 49)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanelSearch)
        Me.SplitContainer1.Panel1Collapsed = True
        Me.SplitContainer1.Panel1MinSize = 28
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgMacros)
        Me.SplitContainer1.Size = New System.Drawing.Size(453, 330)
        Me.SplitContainer1.SplitterDistance = 28
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 23
        '
        'TableLayoutPanelSearch
        '
        Me.TableLayoutPanelSearch.ColumnCount = 5
        Me.TableLayoutPanelSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSearch.Controls.Add(Me.btnNext, 3, 0)
        Me.TableLayoutPanelSearch.Controls.Add(Me.btnPrev, 2, 0)
        Me.TableLayoutPanelSearch.Controls.Add(Me.btnSearch, 1, 0)
        Me.TableLayoutPanelSearch.Controls.Add(Me.cbSearch, 0, 0)
        Me.TableLayoutPanelSearch.Controls.Add(Me.btnCloseSearch, 4, 0)
        Me.TableLayoutPanelSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelSearch.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelSearch.Name = "TableLayoutPanelSearch"
        Me.TableLayoutPanelSearch.RowCount = 1
        Me.TableLayoutPanelSearch.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSearch.Size = New System.Drawing.Size(150, 28)
        Me.TableLayoutPanelSearch.TabIndex = 22
        '
        'dgMacros
        '
        Me.dgMacros.AllowUserToAddRows = False
        Me.dgMacros.AllowUserToDeleteRows = False
        Me.dgMacros.AllowUserToResizeRows = False
        Me.dgMacros.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgMacros.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgMacros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMacros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Description})
        Me.dgMacros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMacros.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgMacros.EnableHeadersVisualStyles = False
        Me.dgMacros.GridColor = System.Drawing.SystemColors.Window
        Me.dgMacros.Location = New System.Drawing.Point(0, 0)
        Me.dgMacros.Margin = New System.Windows.Forms.Padding(0)
        Me.dgMacros.Name = "dgMacros"
        Me.dgMacros.ReadOnly = True
        Me.dgMacros.RowHeadersVisible = False
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMacros.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMacros.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMacros.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgMacros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMacros.Size = New System.Drawing.Size(453, 330)
        Me.dgMacros.StandardTab = True
        Me.dgMacros.TabIndex = 11
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Trigger(s)"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 70
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Action(s)"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Description
        '
        Me.Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Description.HeaderText = "Description"
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        Me.Description.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'NewGroupToolStripMenuItem
        '
        Me.NewGroupToolStripMenuItem.Name = "NewGroupToolStripMenuItem"
        Me.NewGroupToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NewGroupToolStripMenuItem.Text = "<new Group>"
        '
        'ProfilesMacros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(483, 526)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(444, 316)
        Me.Name = "ProfilesMacros"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Profiles and macros"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ctmGroups.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.gbMacros.ResumeLayout(False)
        Me.gbMacros.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanelSearch.ResumeLayout(False)
        Me.TableLayoutPanelSearch.PerformLayout()
        CType(Me.dgMacros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
