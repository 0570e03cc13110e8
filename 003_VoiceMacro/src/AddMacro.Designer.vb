Partial Class AddMacro
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddMacro))
        Me.cbVoiceActivated = New System.Windows.Forms.CheckBox()
        Me.cbShortcut = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLine = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New VoiceMacro.ToolStripEx()
        Me.tsbAddKeyboard = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddMouse = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddPause = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMacroRecorder = New System.Windows.Forms.ToolStripButton()
        Me.tsmDropDown = New System.Windows.Forms.ToolStripDropDownButton()
        Me.StatementsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSetVariable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAddLoop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLoopEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddToggle = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmToggleOn = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmToggleOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAddRotate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRotateEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAddSetState = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddResetAllToggleRotateStates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmContinue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExitLoop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExitMacro = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmIfElseEndif = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddIfElseIf = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddElse = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddEndIf = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddOnTimeOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEndOnTimeOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmInsertLabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGotoLabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmVoiceMacroControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddChangeKeyboardShortcuts = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddChangeControllers = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddStartStopListen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddStartStopIgnoreCommands = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmChangeRecognizerEngine = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartstopschedulerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddStartStopExecute = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddStartStopAutoSwtiching = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMinimizeAppWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddShowDialog = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmShowUI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddShowOSD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHideOSD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAddSwitchProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddChangeTargetWin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSpeechToText = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGetKeyState = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSendVirtualKeys = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddRunOtherMacro = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddSendToPlugin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmWindowManipulation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddChangeDisplayStyle = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddResizeMoveWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddChangeWinTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBlockInput = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBlockInputOn = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBlockInputOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAddInsertComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddWriteToLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddExecuteFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddPlaySound = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopSoundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddSpeakText = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddMakeWinTopMost = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddWaitForWin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddWaitForPixel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCloseWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddKillProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddInsertText = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddCopyPasteClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddCopyClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPasteClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAbort = New System.Windows.Forms.ToolStripMenuItem()
        Me.addAbortMacros = New System.Windows.Forms.ToolStripMenuItem()
        Me.addAbortMacrosProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAbortThisMacro = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbToggleActive = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnClone = New System.Windows.Forms.Button()
        Me.btnDeleteCom = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.paneldgSubComds = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tlpRecorder = New System.Windows.Forms.TableLayoutPanel()
        Me.btnStartRecord = New System.Windows.Forms.Button()
        Me.nudRealTime = New System.Windows.Forms.NumericUpDown()
        Me.cbRealtime = New System.Windows.Forms.CheckBox()
        Me.nudPause = New System.Windows.Forms.NumericUpDown()
        Me.cbRelativeWinPos = New System.Windows.Forms.CheckBox()
        Me.cbInsertPause = New System.Windows.Forms.CheckBox()
        Me.cbKeysOnly = New System.Windows.Forms.CheckBox()
        Me.cbWindowCorner = New System.Windows.Forms.ComboBox()
        Me.dgSubComds = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ctmMacros = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctmCutAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctmCopyAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctmPasteAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmCopySelectedToClip = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCopyAllToClip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctmCopyGUIDs = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtRecocnitionText = New System.Windows.Forms.TextBox()
        Me.cbRepeatMacro = New System.Windows.Forms.CheckBox()
        Me.btnShortCut = New System.Windows.Forms.Button()
        Me.txtShortCut = New System.Windows.Forms.TextBox()
        Me.cbOnlyIfTargetWinActive = New System.Windows.Forms.CheckBox()
        Me.cbActivateTargetWin = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnTestMacro = New System.Windows.Forms.Button()
        Me.cbStartFrom = New System.Windows.Forms.CheckBox()
        Me.cbOnlyOneThread = New System.Windows.Forms.CheckBox()
        Me.nudRepeatCount = New System.Windows.Forms.NumericUpDown()
        Me.cbShowRunning = New System.Windows.Forms.CheckBox()
        Me.cbGroup = New System.Windows.Forms.ComboBox()
        Me.cbScheduler = New System.Windows.Forms.CheckBox()
        Me.btnScheduler = New System.Windows.Forms.Button()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.btnPrevMacro = New System.Windows.Forms.Button()
        Me.btnNextMacro = New System.Windows.Forms.Button()
        Me.cbIgnoreAffixes = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtScheduler = New System.Windows.Forms.TextBox()
        Me.lblDuplicateHotkeyWarning = New System.Windows.Forms.Label()
        Me.cbController = New System.Windows.Forms.CheckBox()
        Me.txtController = New System.Windows.Forms.TextBox()
        Me.btnController = New System.Windows.Forms.Button()
        Me.lblDuplicateControllersWarning = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TimerRecorderPoll = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.paneldgSubComds.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tlpRecorder.SuspendLayout()
        CType(Me.nudRealTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPause, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSubComds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctmMacros.SuspendLayout()
        CType(Me.nudRepeatCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbVoiceActivated
        '
        Me.cbVoiceActivated.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbVoiceActivated.AutoSize = True
        Me.cbVoiceActivated.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbVoiceActivated.Location = New System.Drawing.Point(3, 5)
        Me.cbVoiceActivated.Name = "cbVoiceActivated"
        Me.cbVoiceActivated.Size = New System.Drawing.Size(168, 17)
        Me.cbVoiceActivated.TabIndex = 0
        Me.cbVoiceActivated.Text = "Voice command (Macro name)"
        Me.ToolTip1.SetToolTip(Me.cbVoiceActivated, "Check if you want to use voice command to trigger this macro")
        Me.cbVoiceActivated.UseVisualStyleBackColor = True
        '
        'cbShortcut
        '
        Me.cbShortcut.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbShortcut.AutoSize = True
        Me.cbShortcut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShortcut.Location = New System.Drawing.Point(3, 33)
        Me.cbShortcut.Name = "cbShortcut"
        Me.cbShortcut.Size = New System.Drawing.Size(113, 17)
        Me.cbShortcut.TabIndex = 2
        Me.cbShortcut.Text = "Keyboard / Mouse"
        Me.ToolTip1.SetToolTip(Me.cbShortcut, "Check if you want to use keyboard shortcut or mouse buttons to trigger this macr" &
        "o")
        Me.cbShortcut.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.SetColumnSpan(Me.GroupBox1, 4)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel6)
        Me.GroupBox1.Controls.Add(Me.ToolStrip1)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel5)
        Me.GroupBox1.Controls.Add(Me.paneldgSubComds)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 269)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(481, 190)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Actions"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel6.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.lblLine, 0, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(354, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(121, 14)
        Me.TableLayoutPanel6.TabIndex = 29
        '
        'lblLine
        '
        Me.lblLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLine.AutoSize = True
        Me.lblLine.BackColor = System.Drawing.SystemColors.Control
        Me.lblLine.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLine.Location = New System.Drawing.Point(76, 0)
        Me.lblLine.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(45, 13)
        Me.lblLine.TabIndex = 27
        Me.lblLine.Text = "Line 0/0"
        Me.lblLine.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddKeyboard, Me.tsbAddMouse, Me.tsbAddPause, Me.ToolStripSeparator1, Me.tsbMacroRecorder, Me.tsmDropDown, Me.ToolStripSeparator7, Me.tsbToggleActive})
        Me.ToolStrip1.Location = New System.Drawing.Point(6, 17)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(469, 26)
        Me.ToolStrip1.TabIndex = 5
        '
        'tsbAddKeyboard
        '
        Me.tsbAddKeyboard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAddKeyboard.Image = CType(resources.GetObject("tsbAddKeyboard.Image"), System.Drawing.Image)
        Me.tsbAddKeyboard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddKeyboard.Name = "tsbAddKeyboard"
        Me.tsbAddKeyboard.Size = New System.Drawing.Size(62, 23)
        Me.tsbAddKeyboard.Text = "&Keyboard"
        Me.tsbAddKeyboard.ToolTipText = "Add Keyboard action"
        '
        'tsbAddMouse
        '
        Me.tsbAddMouse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAddMouse.Image = CType(resources.GetObject("tsbAddMouse.Image"), System.Drawing.Image)
        Me.tsbAddMouse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddMouse.Name = "tsbAddMouse"
        Me.tsbAddMouse.Size = New System.Drawing.Size(46, 23)
        Me.tsbAddMouse.Text = "&Mouse"
        Me.tsbAddMouse.ToolTipText = "Add Mouse action"
        '
        'tsbAddPause
        '
        Me.tsbAddPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAddPause.Image = CType(resources.GetObject("tsbAddPause.Image"), System.Drawing.Image)
        Me.tsbAddPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddPause.Name = "tsbAddPause"
        Me.tsbAddPause.Size = New System.Drawing.Size(43, 23)
        Me.tsbAddPause.Text = "&Pause"
        Me.tsbAddPause.ToolTipText = "Insert Pause"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 26)
        '
        'tsbMacroRecorder
        '
        Me.tsbMacroRecorder.CheckOnClick = True
        Me.tsbMacroRecorder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbMacroRecorder.Image = CType(resources.GetObject("tsbMacroRecorder.Image"), System.Drawing.Image)
        Me.tsbMacroRecorder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMacroRecorder.Name = "tsbMacroRecorder"
        Me.tsbMacroRecorder.Size = New System.Drawing.Size(60, 23)
        Me.tsbMacroRecorder.Text = "&Recorder"
        Me.tsbMacroRecorder.ToolTipText = "Record Mouse movements and Mouse / Keyboard button clicks"
        '
        'tsmDropDown
        '
        Me.tsmDropDown.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsmDropDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatementsToolStripMenuItem, Me.tsmVoiceMacroControl, Me.tsmAdvanced, Me.ToolStripSeparator2, Me.tsmAddInsertComment, Me.tsmAddWriteToLog, Me.tsmAddExecuteFile, Me.tsmAddPlaySound, Me.StopSoundToolStripMenuItem, Me.tsmAddSpeakText, Me.tsmAddMakeWinTopMost, Me.tsmAddWaitForWin, Me.tsmAddWaitForPixel, Me.tsmCloseWindow, Me.tsmAddKillProcess, Me.tsmAddInsertText, Me.tsmAddCopyPasteClipboard, Me.tsmAbort})
        Me.tsmDropDown.Image = CType(resources.GetObject("tsmDropDown.Image"), System.Drawing.Image)
        Me.tsmDropDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmDropDown.Name = "tsmDropDown"
        Me.tsmDropDown.Size = New System.Drawing.Size(64, 23)
        Me.tsmDropDown.Text = "&Other..."
        Me.tsmDropDown.ToolTipText = "Show more actions..."
        '
        'StatementsToolStripMenuItem
        '
        Me.StatementsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSetVariable, Me.ToolStripSeparator6, Me.tsmAddLoop, Me.tsmLoopEnd, Me.tsmAddToggle, Me.ToolStripSeparator4, Me.tsmContinue, Me.tsmExitLoop, Me.tsmExitMacro, Me.ToolStripSeparator5, Me.tsmIfElseEndif, Me.tsmAddOnTimeOut, Me.tsmEndOnTimeOut, Me.ToolStripSeparator3, Me.tsmInsertLabel, Me.tsmGotoLabel})
        Me.StatementsToolStripMenuItem.Name = "StatementsToolStripMenuItem"
        Me.StatementsToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.StatementsToolStripMenuItem.Text = "&Statements && conditions..."
        '
        'tsmSetVariable
        '
        Me.tsmSetVariable.Name = "tsmSetVariable"
        Me.tsmSetVariable.Size = New System.Drawing.Size(163, 22)
        Me.tsmSetVariable.Text = "Set &variable..."
        Me.tsmSetVariable.ToolTipText = "Set or change a variable"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(160, 6)
        '
        'tsmAddLoop
        '
        Me.tsmAddLoop.Name = "tsmAddLoop"
        Me.tsmAddLoop.Size = New System.Drawing.Size(163, 22)
        Me.tsmAddLoop.Text = "&Loop Start..."
        Me.tsmAddLoop.ToolTipText = "Run the same actions in a macro for x ammounts between ""Loop start"" and ""Loop en" &
    "d"", then continue with macro after ""Loop End"""
        '
        'tsmLoopEnd
        '
        Me.tsmLoopEnd.Name = "tsmLoopEnd"
        Me.tsmLoopEnd.Size = New System.Drawing.Size(163, 22)
        Me.tsmLoopEnd.Text = "Loop E&nd"
        Me.tsmLoopEnd.ToolTipText = "Use this to mark the end of a loop"
        '
        'tsmAddToggle
        '
        Me.tsmAddToggle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmToggleOn, Me.tsmToggleOff, Me.ToolStripSeparator11, Me.tsmAddRotate, Me.tsmRotateEnd, Me.ToolStripSeparator12, Me.tsmAddSetState, Me.tsmAddResetAllToggleRotateStates})
        Me.tsmAddToggle.Name = "tsmAddToggle"
        Me.tsmAddToggle.Size = New System.Drawing.Size(163, 22)
        Me.tsmAddToggle.Text = "To&ggle/rotate..."
        '
        'tsmToggleOn
        '
        Me.tsmToggleOn.Name = "tsmToggleOn"
        Me.tsmToggleOn.Size = New System.Drawing.Size(234, 22)
        Me.tsmToggleOn.Text = "Toggle &On"
        Me.tsmToggleOn.ToolTipText = "Toggle between 2 different actions each time the macro is started"
        '
        'tsmToggleOff
        '
        Me.tsmToggleOff.Name = "tsmToggleOff"
        Me.tsmToggleOff.Size = New System.Drawing.Size(234, 22)
        Me.tsmToggleOff.Text = "Toggle O&ff"
        Me.tsmToggleOff.ToolTipText = "Toggle between 2 different actions each time the macro is started"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(231, 6)
        '
        'tsmAddRotate
        '
        Me.tsmAddRotate.Name = "tsmAddRotate"
        Me.tsmAddRotate.Size = New System.Drawing.Size(234, 22)
        Me.tsmAddRotate.Text = "&Rotate"
        Me.tsmAddRotate.ToolTipText = "Run multiple different actions each time the macro is started"
        '
        'tsmRotateEnd
        '
        Me.tsmRotateEnd.Name = "tsmRotateEnd"
        Me.tsmRotateEnd.Size = New System.Drawing.Size(234, 22)
        Me.tsmRotateEnd.Text = "Rotate&End"
        Me.tsmRotateEnd.ToolTipText = "Use if you want to execute additional actions after rotating actions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Actions after ""EndRorate"" and befor first ""Rotate"" acti" &
    "on are always executed)"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(231, 6)
        '
        'tsmAddSetState
        '
        Me.tsmAddSetState.Name = "tsmAddSetState"
        Me.tsmAddSetState.Size = New System.Drawing.Size(234, 22)
        Me.tsmAddSetState.Text = "&Set toggle/rotate state..."
        Me.tsmAddSetState.ToolTipText = "Set toggle/rotate state from (another) macro"
        '
        'tsmAddResetAllToggleRotateStates
        '
        Me.tsmAddResetAllToggleRotateStates.Name = "tsmAddResetAllToggleRotateStates"
        Me.tsmAddResetAllToggleRotateStates.Size = New System.Drawing.Size(234, 22)
        Me.tsmAddResetAllToggleRotateStates.Text = "Reset &all toggle/rotate states"
        Me.tsmAddResetAllToggleRotateStates.ToolTipText = "Reset all toggle and rotate states of this macro"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(160, 6)
        '
        'tsmContinue
        '
        Me.tsmContinue.Name = "tsmContinue"
        Me.tsmContinue.Size = New System.Drawing.Size(163, 22)
        Me.tsmContinue.Text = "&Continue"
        Me.tsmContinue.ToolTipText = "Continue skips to the end of the current loop body (also works with repeat)"
        '
        'tsmExitLoop
        '
        Me.tsmExitLoop.Name = "tsmExitLoop"
        Me.tsmExitLoop.Size = New System.Drawing.Size(163, 22)
        Me.tsmExitLoop.Text = "Exit loo&p"
        Me.tsmExitLoop.ToolTipText = "Exit a loop"
        '
        'tsmExitMacro
        '
        Me.tsmExitMacro.Name = "tsmExitMacro"
        Me.tsmExitMacro.Size = New System.Drawing.Size(163, 22)
        Me.tsmExitMacro.Text = "&Exit macro"
        Me.tsmExitMacro.ToolTipText = "Exit a macro"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(160, 6)
        '
        'tsmIfElseEndif
        '
        Me.tsmIfElseEndif.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddIfElseIf, Me.tsmAddElse, Me.tsmAddEndIf})
        Me.tsmIfElseEndif.Name = "tsmIfElseEndif"
        Me.tsmIfElseEndif.Size = New System.Drawing.Size(163, 22)
        Me.tsmIfElseEndif.Text = "&If/Else/EndIf..."
        '
        'tsmAddIfElseIf
        '
        Me.tsmAddIfElseIf.Name = "tsmAddIfElseIf"
        Me.tsmAddIfElseIf.Size = New System.Drawing.Size(136, 22)
        Me.tsmAddIfElseIf.Text = "&If / ElseIf..."
        Me.tsmAddIfElseIf.ToolTipText = "Conditional If/ElseIf"
        '
        'tsmAddElse
        '
        Me.tsmAddElse.Name = "tsmAddElse"
        Me.tsmAddElse.Size = New System.Drawing.Size(136, 22)
        Me.tsmAddElse.Text = "E&lse"
        Me.tsmAddElse.ToolTipText = "Conditional Else"
        '
        'tsmAddEndIf
        '
        Me.tsmAddEndIf.Name = "tsmAddEndIf"
        Me.tsmAddEndIf.Size = New System.Drawing.Size(136, 22)
        Me.tsmAddEndIf.Text = "&EndIf"
        Me.tsmAddEndIf.ToolTipText = "Conditional EndIf"
        '
        'tsmAddOnTimeOut
        '
        Me.tsmAddOnTimeOut.Name = "tsmAddOnTimeOut"
        Me.tsmAddOnTimeOut.Size = New System.Drawing.Size(163, 22)
        Me.tsmAddOnTimeOut.Text = "&OnTimeOut"
        Me.tsmAddOnTimeOut.ToolTipText = resources.GetString("tsmAddOnTimeOut.ToolTipText")
        '
        'tsmEndOnTimeOut
        '
        Me.tsmEndOnTimeOut.Name = "tsmEndOnTimeOut"
        Me.tsmEndOnTimeOut.Size = New System.Drawing.Size(163, 22)
        Me.tsmEndOnTimeOut.Text = "End On&TimeOut"
        Me.tsmEndOnTimeOut.ToolTipText = resources.GetString("tsmEndOnTimeOut.ToolTipText")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(160, 6)
        '
        'tsmInsertLabel
        '
        Me.tsmInsertLabel.Name = "tsmInsertLabel"
        Me.tsmInsertLabel.Size = New System.Drawing.Size(163, 22)
        Me.tsmInsertLabel.Text = "Insert l&abel"
        Me.tsmInsertLabel.ToolTipText = "A simple label that indicates a target for ""Goto"""
        '
        'tsmGotoLabel
        '
        Me.tsmGotoLabel.Name = "tsmGotoLabel"
        Me.tsmGotoLabel.Size = New System.Drawing.Size(163, 22)
        Me.tsmGotoLabel.Text = "&Goto (label)..."
        Me.tsmGotoLabel.ToolTipText = "Goto a predefined label (use ""Insert label"" to create labels)"
        '
        'tsmVoiceMacroControl
        '
        Me.tsmVoiceMacroControl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddChangeKeyboardShortcuts, Me.tsmAddChangeControllers, Me.tsmAddStartStopListen, Me.tsmAddStartStopIgnoreCommands, Me.tsmChangeRecognizerEngine, Me.StartstopschedulerToolStripMenuItem, Me.tsmAddStartStopExecute, Me.tsmAddStartStopAutoSwtiching, Me.tsmMinimizeAppWindow})
        Me.tsmVoiceMacroControl.Name = "tsmVoiceMacroControl"
        Me.tsmVoiceMacroControl.Size = New System.Drawing.Size(249, 22)
        Me.tsmVoiceMacroControl.Text = "Control &VoiceMacro..."
        '
        'tsmAddChangeKeyboardShortcuts
        '
        Me.tsmAddChangeKeyboardShortcuts.AutoToolTip = True
        Me.tsmAddChangeKeyboardShortcuts.Name = "tsmAddChangeKeyboardShortcuts"
        Me.tsmAddChangeKeyboardShortcuts.Size = New System.Drawing.Size(287, 22)
        Me.tsmAddChangeKeyboardShortcuts.Text = "Enable/Disable &keyboard shortcuts..."
        '
        'tsmAddChangeControllers
        '
        Me.tsmAddChangeControllers.Name = "tsmAddChangeControllers"
        Me.tsmAddChangeControllers.Size = New System.Drawing.Size(287, 22)
        Me.tsmAddChangeControllers.Text = "Enable/Disable &controllers"
        '
        'tsmAddStartStopListen
        '
        Me.tsmAddStartStopListen.AutoToolTip = True
        Me.tsmAddStartStopListen.Name = "tsmAddStartStopListen"
        Me.tsmAddStartStopListen.Size = New System.Drawing.Size(287, 22)
        Me.tsmAddStartStopListen.Text = "Start/stop &listening..."
        '
        'tsmAddStartStopIgnoreCommands
        '
        Me.tsmAddStartStopIgnoreCommands.Name = "tsmAddStartStopIgnoreCommands"
        Me.tsmAddStartStopIgnoreCommands.Size = New System.Drawing.Size(287, 22)
        Me.tsmAddStartStopIgnoreCommands.Text = "Start/stop ignore voice &commands..."
        Me.tsmAddStartStopIgnoreCommands.ToolTipText = resources.GetString("tsmAddStartStopIgnoreCommands.ToolTipText")
        '
        'tsmChangeRecognizerEngine
        '
        Me.tsmChangeRecognizerEngine.Name = "tsmChangeRecognizerEngine"
        Me.tsmChangeRecognizerEngine.Size = New System.Drawing.Size(287, 22)
        Me.tsmChangeRecognizerEngine.Text = "Change &Recognizer Engine..."
        '
        'StartstopschedulerToolStripMenuItem
        '
        Me.StartstopschedulerToolStripMenuItem.AutoToolTip = True
        Me.StartstopschedulerToolStripMenuItem.Name = "StartstopschedulerToolStripMenuItem"
        Me.StartstopschedulerToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.StartstopschedulerToolStripMenuItem.Text = "Start/stop &scheduler..."
        '
        'tsmAddStartStopExecute
        '
        Me.tsmAddStartStopExecute.AutoToolTip = True
        Me.tsmAddStartStopExecute.Name = "tsmAddStartStopExecute"
        Me.tsmAddStartStopExecute.Size = New System.Drawing.Size(287, 22)
        Me.tsmAddStartStopExecute.Text = "Start/stop &executing macros..."
        '
        'tsmAddStartStopAutoSwtiching
        '
        Me.tsmAddStartStopAutoSwtiching.AutoToolTip = True
        Me.tsmAddStartStopAutoSwtiching.Name = "tsmAddStartStopAutoSwtiching"
        Me.tsmAddStartStopAutoSwtiching.Size = New System.Drawing.Size(287, 22)
        Me.tsmAddStartStopAutoSwtiching.Text = "Start/stop &auto profile switching..."
        '
        'tsmMinimizeAppWindow
        '
        Me.tsmMinimizeAppWindow.AutoToolTip = True
        Me.tsmMinimizeAppWindow.Name = "tsmMinimizeAppWindow"
        Me.tsmMinimizeAppWindow.Size = New System.Drawing.Size(287, 22)
        Me.tsmMinimizeAppWindow.Text = "&Minimize/restore VoiceMacro window..."
        '
        'tsmAdvanced
        '
        Me.tsmAdvanced.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddShowDialog, Me.tsmShowUI, Me.tsmAddShowOSD, Me.tsmHideOSD, Me.ToolStripSeparator9, Me.tsmAddSwitchProfile, Me.tsmAddChangeTargetWin, Me.tsmSpeechToText, Me.tsmGetKeyState, Me.tsmSendVirtualKeys, Me.tsmAddRunOtherMacro, Me.tsmAddSendToPlugin, Me.tsmWindowManipulation, Me.tsmBlockInput})
        Me.tsmAdvanced.Name = "tsmAdvanced"
        Me.tsmAdvanced.Size = New System.Drawing.Size(249, 22)
        Me.tsmAdvanced.Text = "Adva&nced..."
        '
        'tsmAddShowDialog
        '
        Me.tsmAddShowDialog.Name = "tsmAddShowDialog"
        Me.tsmAddShowDialog.Size = New System.Drawing.Size(212, 22)
        Me.tsmAddShowDialog.Text = "Show &Dialog..."
        Me.tsmAddShowDialog.ToolTipText = "Show dialog with custom title, text and buttons" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To determine what button was pressed, se" &
    "e {DialogResult} Variable"
        '
        'tsmShowUI
        '
        Me.tsmShowUI.Name = "tsmShowUI"
        Me.tsmShowUI.Size = New System.Drawing.Size(212, 22)
        Me.tsmShowUI.Text = "Show &UI..."
        Me.tsmShowUI.ToolTipText = "Show a window with custom title, text and controls"
        '
        'tsmAddShowOSD
        '
        Me.tsmAddShowOSD.Name = "tsmAddShowOSD"
        Me.tsmAddShowOSD.Size = New System.Drawing.Size(212, 22)
        Me.tsmAddShowOSD.Text = "S&how OSD..."
        Me.tsmAddShowOSD.ToolTipText = "Show On Screen Display"
        '
        'tsmHideOSD
        '
        Me.tsmHideOSD.Name = "tsmHideOSD"
        Me.tsmHideOSD.Size = New System.Drawing.Size(212, 22)
        Me.tsmHideOSD.Text = "&Hide OSD..."
        Me.tsmHideOSD.ToolTipText = "Hide On Screen Display"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(209, 6)
        '
        'tsmAddSwitchProfile
        '
        Me.tsmAddSwitchProfile.Name = "tsmAddSwitchProfile"
        Me.tsmAddSwitchProfile.Size = New System.Drawing.Size(212, 22)
        Me.tsmAddSwitchProfile.Text = "&Switch to profile..."
        Me.tsmAddSwitchProfile.ToolTipText = "Switch to another profile"
        '
        'tsmAddChangeTargetWin
        '
        Me.tsmAddChangeTargetWin.Name = "tsmAddChangeTargetWin"
        Me.tsmAddChangeTargetWin.Size = New System.Drawing.Size(212, 22)
        Me.tsmAddChangeTargetWin.Text = "Change &target window..."
        Me.tsmAddChangeTargetWin.ToolTipText = "Set new target window for the current profile (permanent)"
        '
        'tsmSpeechToText
        '
        Me.tsmSpeechToText.Name = "tsmSpeechToText"
        Me.tsmSpeechToText.Size = New System.Drawing.Size(212, 22)
        Me.tsmSpeechToText.Text = "Speech to te&xt..."
        Me.tsmSpeechToText.ToolTipText = "Listen to you and send words or phrases (in a text box or chat window)"
        '
        'tsmGetKeyState
        '
        Me.tsmGetKeyState.Name = "tsmGetKeyState"
        Me.tsmGetKeyState.Size = New System.Drawing.Size(212, 22)
        Me.tsmGetKeyState.Text = "&Get key state..."
        Me.tsmGetKeyState.ToolTipText = "Get (and wait for) the state of a keyboard or mouse button"
        '
        'tsmSendVirtualKeys
        '
        Me.tsmSendVirtualKeys.Name = "tsmSendVirtualKeys"
        Me.tsmSendVirtualKeys.Size = New System.Drawing.Size(212, 22)
        Me.tsmSendVirtualKeys.Text = "Send &Virtual Keys..."
        Me.tsmSendVirtualKeys.ToolTipText = "Sends keystokes with VirtualKey codes"
        '
        'tsmAddRunOtherMacro
        '
        Me.tsmAddRunOtherMacro.Name = "tsmAddRunOtherMacro"
        Me.tsmAddRunOtherMacro.Size = New System.Drawing.Size(212, 22)
        Me.tsmAddRunOtherMacro.Text = "Run other &macro..."
        Me.tsmAddRunOtherMacro.ToolTipText = "Run a macro from this or other profile"
        '
        'tsmAddSendToPlugin
        '
        Me.tsmAddSendToPlugin.Name = "tsmAddSendToPlugin"
        Me.tsmAddSendToPlugin.Size = New System.Drawing.Size(212, 22)
        Me.tsmAddSendToPlugin.Text = "Send to &Plugin..."
        '
        'tsmWindowManipulation
        '
        Me.tsmWindowManipulation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddChangeDisplayStyle, Me.tsmAddResizeMoveWindow, Me.tsmAddChangeWinTitle})
        Me.tsmWindowManipulation.Name = "tsmWindowManipulation"
        Me.tsmWindowManipulation.Size = New System.Drawing.Size(212, 22)
        Me.tsmWindowManipulation.Text = "&Window manipulation..."
        '
        'tsmAddChangeDisplayStyle
        '
        Me.tsmAddChangeDisplayStyle.Name = "tsmAddChangeDisplayStyle"
        Me.tsmAddChangeDisplayStyle.Size = New System.Drawing.Size(201, 22)
        Me.tsmAddChangeDisplayStyle.Text = "Change &DisplayStyle..."
        Me.tsmAddChangeDisplayStyle.ToolTipText = "Set window style (Normal / Minimized / Maximized), Transparency, Set/Unset TopMo" &
    "st"
        '
        'tsmAddResizeMoveWindow
        '
        Me.tsmAddResizeMoveWindow.AutoToolTip = True
        Me.tsmAddResizeMoveWindow.Name = "tsmAddResizeMoveWindow"
        Me.tsmAddResizeMoveWindow.Size = New System.Drawing.Size(201, 22)
        Me.tsmAddResizeMoveWindow.Text = "&Resize/move window..."
        '
        'tsmAddChangeWinTitle
        '
        Me.tsmAddChangeWinTitle.AutoToolTip = True
        Me.tsmAddChangeWinTitle.Name = "tsmAddChangeWinTitle"
        Me.tsmAddChangeWinTitle.Size = New System.Drawing.Size(201, 22)
        Me.tsmAddChangeWinTitle.Text = "&Change window title..."
        '
        'tsmBlockInput
        '
        Me.tsmBlockInput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmBlockInputOn, Me.tsmBlockInputOff})
        Me.tsmBlockInput.Name = "tsmBlockInput"
        Me.tsmBlockInput.Size = New System.Drawing.Size(212, 22)
        Me.tsmBlockInput.Text = "&Block Input"
        '
        'tsmBlockInputOn
        '
        Me.tsmBlockInputOn.Name = "tsmBlockInputOn"
        Me.tsmBlockInputOn.Size = New System.Drawing.Size(152, 22)
        Me.tsmBlockInputOn.Text = "&On"
        Me.tsmBlockInputOn.ToolTipText = resources.GetString("tsmBlockInputOn.ToolTipText")
        '
        'tsmBlockInputOff
        '
        Me.tsmBlockInputOff.Name = "tsmBlockInputOff"
        Me.tsmBlockInputOff.Size = New System.Drawing.Size(152, 22)
        Me.tsmBlockInputOff.Text = "O&ff"
        Me.tsmBlockInputOff.ToolTipText = "Re-Enable User to interact with Mouse/Keyboard" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: you can manually unblock b" &
    "y CTRL+ALT+DEL" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(246, 6)
        '
        'tsmAddInsertComment
        '
        Me.tsmAddInsertComment.Name = "tsmAddInsertComment"
        Me.tsmAddInsertComment.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddInsertComment.Text = "Inse&rt comment"
        Me.tsmAddInsertComment.ToolTipText = "Insert a comment"
        '
        'tsmAddWriteToLog
        '
        Me.tsmAddWriteToLog.Name = "tsmAddWriteToLog"
        Me.tsmAddWriteToLog.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddWriteToLog.Text = "Write to Log..."
        '
        'tsmAddExecuteFile
        '
        Me.tsmAddExecuteFile.Name = "tsmAddExecuteFile"
        Me.tsmAddExecuteFile.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddExecuteFile.Text = "&Execute/open a file..."
        Me.tsmAddExecuteFile.ToolTipText = "Open or execute a file"
        '
        'tsmAddPlaySound
        '
        Me.tsmAddPlaySound.Name = "tsmAddPlaySound"
        Me.tsmAddPlaySound.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddPlaySound.Text = "&Play sound..."
        Me.tsmAddPlaySound.ToolTipText = "Play various audio file formats"
        '
        'StopSoundToolStripMenuItem
        '
        Me.StopSoundToolStripMenuItem.Name = "StopSoundToolStripMenuItem"
        Me.StopSoundToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.StopSoundToolStripMenuItem.Text = "St&op sound"
        Me.StopSoundToolStripMenuItem.ToolTipText = "Stopps all sound from playing"
        '
        'tsmAddSpeakText
        '
        Me.tsmAddSpeakText.Name = "tsmAddSpeakText"
        Me.tsmAddSpeakText.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddSpeakText.Text = "S&peak text..."
        Me.tsmAddSpeakText.ToolTipText = "Speak a text via TTS"
        '
        'tsmAddMakeWinTopMost
        '
        Me.tsmAddMakeWinTopMost.AutoToolTip = True
        Me.tsmAddMakeWinTopMost.Name = "tsmAddMakeWinTopMost"
        Me.tsmAddMakeWinTopMost.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddMakeWinTopMost.Text = "&Window to front and activate..."
        '
        'tsmAddWaitForWin
        '
        Me.tsmAddWaitForWin.Name = "tsmAddWaitForWin"
        Me.tsmAddWaitForWin.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddWaitForWin.Text = "Wait &for window..."
        Me.tsmAddWaitForWin.ToolTipText = "Wait for a window then continue with actions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Use ""OnTimeOut"" and ""End OnTimeOut"" with this" &
    " action)"
        '
        'tsmAddWaitForPixel
        '
        Me.tsmAddWaitForPixel.Name = "tsmAddWaitForPixel"
        Me.tsmAddWaitForPixel.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddWaitForPixel.Text = "Wait for &pixel..."
        Me.tsmAddWaitForPixel.ToolTipText = "Wait for a pixel color to appear or disappear on a specified coordinate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Use ""OnTimeOut"" and ""End OnTime" &
    "Out"" with this action)"
        '
        'tsmCloseWindow
        '
        Me.tsmCloseWindow.Name = "tsmCloseWindow"
        Me.tsmCloseWindow.Size = New System.Drawing.Size(249, 22)
        Me.tsmCloseWindow.Text = "&Close window..."
        Me.tsmCloseWindow.ToolTipText = "Close a window"
        '
        'tsmAddKillProcess
        '
        Me.tsmAddKillProcess.Name = "tsmAddKillProcess"
        Me.tsmAddKillProcess.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddKillProcess.Text = "&Kill process..."
        Me.tsmAddKillProcess.ToolTipText = "Terminate a program"
        '
        'tsmAddInsertText
        '
        Me.tsmAddInsertText.Name = "tsmAddInsertText"
        Me.tsmAddInsertText.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddInsertText.Text = "&Insert text..."
        Me.tsmAddInsertText.ToolTipText = "Insert text by typing or by using clipboard and ctrl-v"
        '
        'tsmAddCopyPasteClipboard
        '
        Me.tsmAddCopyPasteClipboard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddCopyClipboard, Me.tsmPasteClipboard})
        Me.tsmAddCopyPasteClipboard.Name = "tsmAddCopyPasteClipboard"
        Me.tsmAddCopyPasteClipboard.Size = New System.Drawing.Size(249, 22)
        Me.tsmAddCopyPasteClipboard.Text = "Copy &to/paste from clipboard..."
        '
        'tsmAddCopyClipboard
        '
        Me.tsmAddCopyClipboard.AutoToolTip = True
        Me.tsmAddCopyClipboard.Name = "tsmAddCopyClipboard"
        Me.tsmAddCopyClipboard.Size = New System.Drawing.Size(185, 22)
        Me.tsmAddCopyClipboard.Text = "&Copy to clipboard"
        '
        'tsmPasteClipboard
        '
        Me.tsmPasteClipboard.AutoToolTip = True
        Me.tsmPasteClipboard.Name = "tsmPasteClipboard"
        Me.tsmPasteClipboard.Size = New System.Drawing.Size(185, 22)
        Me.tsmPasteClipboard.Text = "&Paste from clipboard"
        '
        'tsmAbort
        '
        Me.tsmAbort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addAbortMacros, Me.addAbortMacrosProfile, Me.tsmAbortThisMacro})
        Me.tsmAbort.Name = "tsmAbort"
        Me.tsmAbort.Size = New System.Drawing.Size(249, 22)
        Me.tsmAbort.Text = "&Abort..."
        '
        'addAbortMacros
        '
        Me.addAbortMacros.Name = "addAbortMacros"
        Me.addAbortMacros.Size = New System.Drawing.Size(250, 22)
        Me.addAbortMacros.Text = "&Abort all running macros"
        Me.addAbortMacros.ToolTipText = "(Except the macro that is starting this action)"
        '
        'addAbortMacrosProfile
        '
        Me.addAbortMacrosProfile.Name = "addAbortMacrosProfile"
        Me.addAbortMacrosProfile.Size = New System.Drawing.Size(250, 22)
        Me.addAbortMacrosProfile.Text = "Abort all macros from this &profile"
        Me.addAbortMacrosProfile.ToolTipText = "(Except the macro that is starting this action)"
        '
        'tsmAbortThisMacro
        '
        Me.tsmAbortThisMacro.Name = "tsmAbortThisMacro"
        Me.tsmAbortThisMacro.Size = New System.Drawing.Size(250, 22)
        Me.tsmAbortThisMacro.Text = "Abort th&is macro"
        Me.tsmAbortThisMacro.ToolTipText = "Aborts all instances of this macro inclusive the one that started the abort acti" &
    "on"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 26)
        '
        'tsbToggleActive
        '
        Me.tsbToggleActive.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbToggleActive.Image = CType(resources.GetObject("tsbToggleActive.Image"), System.Drawing.Image)
        Me.tsbToggleActive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToggleActive.Name = "tsbToggleActive"
        Me.tsbToggleActive.Size = New System.Drawing.Size(45, 23)
        Me.tsbToggleActive.Text = "Active"
        Me.tsbToggleActive.ToolTipText = "Toggle action active/inactive" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Space)"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 7
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.Controls.Add(Me.btnClear, 6, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnClone, 3, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnDeleteCom, 5, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnUp, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnDown, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnEdit, 2, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 158)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(475, 29)
        Me.TableLayoutPanel5.TabIndex = 28
        '
        'btnClear
        '
        Me.btnClear.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnClear.AutoSize = True
        Me.btnClear.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Location = New System.Drawing.Point(416, 3)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(56, 23)
        Me.btnClear.TabIndex = 16
        Me.btnClear.Text = "Clear All"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnClone
        '
        Me.btnClone.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnClone.AutoSize = True
        Me.btnClone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClone.Location = New System.Drawing.Point(147, 3)
        Me.btnClone.Name = "btnClone"
        Me.btnClone.Size = New System.Drawing.Size(44, 23)
        Me.btnClone.TabIndex = 14
        Me.btnClone.Text = "&Clone"
        Me.ToolTip1.SetToolTip(Me.btnClone, "Clone selected action" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "With shift: clone will be added below" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Without shift" &
        ": clone will be added at bottom" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnClone.UseVisualStyleBackColor = True
        '
        'btnDeleteCom
        '
        Me.btnDeleteCom.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnDeleteCom.AutoSize = True
        Me.btnDeleteCom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteCom.Location = New System.Drawing.Point(362, 3)
        Me.btnDeleteCom.Name = "btnDeleteCom"
        Me.btnDeleteCom.Size = New System.Drawing.Size(48, 23)
        Me.btnDeleteCom.TabIndex = 15
        Me.btnDeleteCom.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.btnDeleteCom, "Delete action (DEL)")
        Me.btnDeleteCom.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnUp.AutoSize = True
        Me.btnUp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp.Location = New System.Drawing.Point(3, 3)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(42, 23)
        Me.btnUp.TabIndex = 11
        Me.btnUp.Text = "&Up"
        Me.ToolTip1.SetToolTip(Me.btnUp, "Move item up in list (W)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use Shift to move item to top")
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnDown.AutoSize = True
        Me.btnDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.Location = New System.Drawing.Point(51, 3)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(44, 23)
        Me.btnDown.TabIndex = 12
        Me.btnDown.Text = "&Down"
        Me.ToolTip1.SetToolTip(Me.btnDown, "Move item down in list (S)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use Shift to move item to bottom")
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnEdit.AutoSize = True
        Me.btnEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.Location = New System.Drawing.Point(101, 3)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(40, 23)
        Me.btnEdit.TabIndex = 13
        Me.btnEdit.Text = "&Edit"
        Me.ToolTip1.SetToolTip(Me.btnEdit, "Edit action (F2 or Doubleclick)")
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'paneldgSubComds
        '
        Me.paneldgSubComds.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.paneldgSubComds.Controls.Add(Me.SplitContainer1)
        Me.paneldgSubComds.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.paneldgSubComds.Location = New System.Drawing.Point(6, 46)
        Me.paneldgSubComds.Name = "paneldgSubComds"
        Me.paneldgSubComds.Size = New System.Drawing.Size(469, 109)
        Me.paneldgSubComds.TabIndex = 16
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tlpRecorder)
        Me.SplitContainer1.Panel1Collapsed = True
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgSubComds)
        Me.SplitContainer1.Size = New System.Drawing.Size(469, 109)
        Me.SplitContainer1.SplitterDistance = 45
        Me.SplitContainer1.TabIndex = 28
        '
        'tlpRecorder
        '
        Me.tlpRecorder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpRecorder.ColumnCount = 5
        Me.tlpRecorder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRecorder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRecorder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRecorder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRecorder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRecorder.Controls.Add(Me.btnStartRecord, 4, 1)
        Me.tlpRecorder.Controls.Add(Me.nudRealTime, 3, 1)
        Me.tlpRecorder.Controls.Add(Me.cbRealtime, 2, 1)
        Me.tlpRecorder.Controls.Add(Me.nudPause, 1, 1)
        Me.tlpRecorder.Controls.Add(Me.cbRelativeWinPos, 0, 0)
        Me.tlpRecorder.Controls.Add(Me.cbInsertPause, 0, 1)
        Me.tlpRecorder.Controls.Add(Me.cbKeysOnly, 4, 0)
        Me.tlpRecorder.Controls.Add(Me.cbWindowCorner, 2, 0)
        Me.tlpRecorder.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.tlpRecorder.Location = New System.Drawing.Point(0, 0)
        Me.tlpRecorder.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpRecorder.Name = "tlpRecorder"
        Me.tlpRecorder.RowCount = 2
        Me.tlpRecorder.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRecorder.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRecorder.Size = New System.Drawing.Size(418, 45)
        Me.tlpRecorder.TabIndex = 28
        '
        'btnStartRecord
        '
        Me.btnStartRecord.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnStartRecord.AutoSize = True
        Me.btnStartRecord.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartRecord.Image = My.Resources.Resources.StartRecord
        Me.btnStartRecord.Location = New System.Drawing.Point(322, 21)
        Me.btnStartRecord.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.btnStartRecord.Name = "btnStartRecord"
        Me.btnStartRecord.Size = New System.Drawing.Size(93, 24)
        Me.btnStartRecord.TabIndex = 7
        Me.btnStartRecord.Text = "START"
        Me.btnStartRecord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStartRecord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnStartRecord, "Press this button or CAPSLOCK to Start/Stop recording")
        Me.btnStartRecord.UseVisualStyleBackColor = True
        '
        'nudRealTime
        '
        Me.nudRealTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudRealTime.DecimalPlaces = 3
        Me.nudRealTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudRealTime.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudRealTime.Location = New System.Drawing.Point(225, 22)
        Me.nudRealTime.Margin = New System.Windows.Forms.Padding(0)
        Me.nudRealTime.Maximum = New Decimal(New Integer() {9999, 0, 0, 196608})
        Me.nudRealTime.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudRealTime.Name = "nudRealTime"
        Me.nudRealTime.Size = New System.Drawing.Size(73, 21)
        Me.nudRealTime.TabIndex = 6
        Me.nudRealTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudRealTime, "Pollrate for mouse movement (realtime recording)")
        Me.nudRealTime.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'cbRealtime
        '
        Me.cbRealtime.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cbRealtime.AutoSize = True
        Me.cbRealtime.Checked = True
        Me.cbRealtime.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbRealtime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRealtime.Location = New System.Drawing.Point(158, 24)
        Me.cbRealtime.Margin = New System.Windows.Forms.Padding(0)
        Me.cbRealtime.Name = "cbRealtime"
        Me.cbRealtime.Size = New System.Drawing.Size(67, 17)
        Me.cbRealtime.TabIndex = 5
        Me.cbRealtime.Text = "Realtime"
        Me.ToolTip1.SetToolTip(Me.cbRealtime, "Record all in realtime")
        Me.cbRealtime.UseVisualStyleBackColor = True
        '
        'nudPause
        '
        Me.nudPause.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudPause.DecimalPlaces = 3
        Me.nudPause.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudPause.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudPause.Location = New System.Drawing.Point(74, 22)
        Me.nudPause.Margin = New System.Windows.Forms.Padding(0)
        Me.nudPause.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudPause.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudPause.Name = "nudPause"
        Me.nudPause.Size = New System.Drawing.Size(73, 21)
        Me.nudPause.TabIndex = 4
        Me.nudPause.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudPause, "Pause (seconds) to add after each action")
        Me.nudPause.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'cbRelativeWinPos
        '
        Me.cbRelativeWinPos.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbRelativeWinPos.AutoSize = True
        Me.tlpRecorder.SetColumnSpan(Me.cbRelativeWinPos, 2)
        Me.cbRelativeWinPos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRelativeWinPos.Location = New System.Drawing.Point(3, 2)
        Me.cbRelativeWinPos.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cbRelativeWinPos.Name = "cbRelativeWinPos"
        Me.cbRelativeWinPos.Size = New System.Drawing.Size(155, 17)
        Me.cbRelativeWinPos.TabIndex = 0
        Me.cbRelativeWinPos.Text = "Mouse relative to window's"
        Me.ToolTip1.SetToolTip(Me.cbRelativeWinPos, "Use coordinates relative to window Position")
        Me.cbRelativeWinPos.UseVisualStyleBackColor = True
        '
        'cbInsertPause
        '
        Me.cbInsertPause.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbInsertPause.AutoSize = True
        Me.cbInsertPause.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbInsertPause.Location = New System.Drawing.Point(3, 24)
        Me.cbInsertPause.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cbInsertPause.Name = "cbInsertPause"
        Me.cbInsertPause.Size = New System.Drawing.Size(71, 17)
        Me.cbInsertPause.TabIndex = 3
        Me.cbInsertPause.Text = "Pause (s)"
        Me.ToolTip1.SetToolTip(Me.cbInsertPause, "Auto-insert a pause after each action")
        Me.cbInsertPause.UseVisualStyleBackColor = True
        '
        'cbKeysOnly
        '
        Me.cbKeysOnly.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbKeysOnly.AutoSize = True
        Me.cbKeysOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbKeysOnly.Location = New System.Drawing.Point(298, 2)
        Me.cbKeysOnly.Margin = New System.Windows.Forms.Padding(0)
        Me.cbKeysOnly.Name = "cbKeysOnly"
        Me.cbKeysOnly.Size = New System.Drawing.Size(97, 17)
        Me.cbKeysOnly.TabIndex = 2
        Me.cbKeysOnly.Text = "Only Keyboard"
        Me.ToolTip1.SetToolTip(Me.cbKeysOnly, "Check to ignore mouse and record only key input")
        Me.cbKeysOnly.UseVisualStyleBackColor = True
        '
        'cbWindowCorner
        '
        Me.cbWindowCorner.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tlpRecorder.SetColumnSpan(Me.cbWindowCorner, 2)
        Me.cbWindowCorner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWindowCorner.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbWindowCorner.FormattingEnabled = True
        Me.cbWindowCorner.Items.AddRange(New Object() {"Top Left", "Top Right", "Bottom Left", "Bottom Right", "Center"})
        Me.cbWindowCorner.Location = New System.Drawing.Point(158, 0)
        Me.cbWindowCorner.Margin = New System.Windows.Forms.Padding(0)
        Me.cbWindowCorner.Name = "cbWindowCorner"
        Me.cbWindowCorner.Size = New System.Drawing.Size(120, 21)
        Me.cbWindowCorner.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbWindowCorner, "Select corner of window")
        '
        'dgSubComds
        '
        Me.dgSubComds.AllowUserToAddRows = False
        Me.dgSubComds.AllowUserToDeleteRows = False
        Me.dgSubComds.AllowUserToResizeColumns = False
        Me.dgSubComds.AllowUserToResizeRows = False
        Me.dgSubComds.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgSubComds.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgSubComds.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSubComds.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgSubComds.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSubComds.GridColor = System.Drawing.SystemColors.Window
        Me.dgSubComds.Location = New System.Drawing.Point(0, 0)
        Me.dgSubComds.Name = "dgSubComds"
        Me.dgSubComds.ReadOnly = True
        Me.dgSubComds.RowHeadersVisible = False
        Me.dgSubComds.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgSubComds.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSubComds.Size = New System.Drawing.Size(469, 109)
        Me.dgSubComds.StandardTab = True
        Me.dgSubComds.TabIndex = 26
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Action"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 43
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ctmMacros
        '
        Me.ctmMacros.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctmCutAction, Me.ctmCopyAction, Me.ctmPasteAction, Me.ToolStripSeparator10, Me.tsmCopySelectedToClip, Me.tsmCopyAllToClip, Me.ToolStripSeparator8, Me.ctmCopyGUIDs})
        Me.ctmMacros.Name = "ctmMacros"
        Me.ctmMacros.Size = New System.Drawing.Size(284, 148)
        '
        'ctmCutAction
        '
        Me.ctmCutAction.Name = "ctmCutAction"
        Me.ctmCutAction.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ctmCutAction.Size = New System.Drawing.Size(283, 22)
        Me.ctmCutAction.Text = "C&ut action(s)"
        '
        'ctmCopyAction
        '
        Me.ctmCopyAction.Name = "ctmCopyAction"
        Me.ctmCopyAction.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ctmCopyAction.Size = New System.Drawing.Size(283, 22)
        Me.ctmCopyAction.Text = "&Copy action(s)"
        '
        'ctmPasteAction
        '
        Me.ctmPasteAction.Enabled = False
        Me.ctmPasteAction.Name = "ctmPasteAction"
        Me.ctmPasteAction.ShortcutKeyDisplayString = ""
        Me.ctmPasteAction.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ctmPasteAction.Size = New System.Drawing.Size(283, 22)
        Me.ctmPasteAction.Text = "&Paste action(s)"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(280, 6)
        '
        'tsmCopySelectedToClip
        '
        Me.tsmCopySelectedToClip.Name = "tsmCopySelectedToClip"
        Me.tsmCopySelectedToClip.Size = New System.Drawing.Size(283, 22)
        Me.tsmCopySelectedToClip.Text = "Copy &selected to clipboard as text"
        '
        'tsmCopyAllToClip
        '
        Me.tsmCopyAllToClip.Name = "tsmCopyAllToClip"
        Me.tsmCopyAllToClip.Size = New System.Drawing.Size(283, 22)
        Me.tsmCopyAllToClip.Text = "Copy &all to clipboard as text"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(280, 6)
        '
        'ctmCopyGUIDs
        '
        Me.ctmCopyGUIDs.Name = "ctmCopyGUIDs"
        Me.ctmCopyGUIDs.Size = New System.Drawing.Size(283, 22)
        Me.ctmCopyGUIDs.Text = "Copy profile/macro &GUID's to clipboard"
        Me.ctmCopyGUIDs.ToolTipText = "Copy the profile and macro GUID to clipboard" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Used for command line:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/ex" &
    "ecutemacro=ProfileGUID/MacroGUID"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnCancel.Location = New System.Drawing.Point(175, 3)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 33)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Discard changes and close window (ESC)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use SHIFT to cancel and close parent window " &
        "too")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSave.AutoSize = True
        Me.btnSave.Location = New System.Drawing.Point(100, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(69, 33)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Ok"
        Me.ToolTip1.SetToolTip(Me.btnSave, "Keep changes and close window (ENTER)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use SHIFT to save and close parent window too" &
        "")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtRecocnitionText
        '
        Me.txtRecocnitionText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtRecocnitionText, 2)
        Me.txtRecocnitionText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecocnitionText.Location = New System.Drawing.Point(177, 3)
        Me.txtRecocnitionText.Name = "txtRecocnitionText"
        Me.txtRecocnitionText.Size = New System.Drawing.Size(289, 21)
        Me.txtRecocnitionText.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtRecocnitionText, resources.GetString("txtRecocnitionText.ToolTip"))
        '
        'cbRepeatMacro
        '
        Me.cbRepeatMacro.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbRepeatMacro.AutoSize = True
        Me.cbRepeatMacro.Location = New System.Drawing.Point(3, 223)
        Me.cbRepeatMacro.Name = "cbRepeatMacro"
        Me.cbRepeatMacro.Size = New System.Drawing.Size(61, 17)
        Me.cbRepeatMacro.TabIndex = 7
        Me.cbRepeatMacro.Text = "Repeat"
        Me.ToolTip1.SetToolTip(Me.cbRepeatMacro, "Check if you want the whole macro to be repeated any number of times" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: Use ""Loop Start/Loop En" &
        "d"" actions if you need repeating within macros")
        Me.cbRepeatMacro.UseVisualStyleBackColor = True
        '
        'btnShortCut
        '
        Me.btnShortCut.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnShortCut.AutoSize = True
        Me.btnShortCut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShortCut.Location = New System.Drawing.Point(426, 30)
        Me.btnShortCut.Name = "btnShortCut"
        Me.btnShortCut.Size = New System.Drawing.Size(40, 23)
        Me.btnShortCut.TabIndex = 3
        Me.btnShortCut.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.btnShortCut, "Set keyboard or mouse buttons hotkey")
        Me.btnShortCut.UseVisualStyleBackColor = True
        '
        'txtShortCut
        '
        Me.txtShortCut.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShortCut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtShortCut.Enabled = False
        Me.txtShortCut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortCut.Location = New System.Drawing.Point(177, 31)
        Me.txtShortCut.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtShortCut.Name = "txtShortCut"
        Me.txtShortCut.ReadOnly = True
        Me.txtShortCut.Size = New System.Drawing.Size(243, 21)
        Me.txtShortCut.TabIndex = 3
        Me.txtShortCut.TabStop = False
        '
        'cbOnlyIfTargetWinActive
        '
        Me.cbOnlyIfTargetWinActive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbOnlyIfTargetWinActive.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.cbOnlyIfTargetWinActive, 2)
        Me.cbOnlyIfTargetWinActive.Location = New System.Drawing.Point(3, 246)
        Me.cbOnlyIfTargetWinActive.Name = "cbOnlyIfTargetWinActive"
        Me.cbOnlyIfTargetWinActive.Size = New System.Drawing.Size(181, 17)
        Me.cbOnlyIfTargetWinActive.TabIndex = 9
        Me.cbOnlyIfTargetWinActive.Text = "Only when target window active"
        Me.ToolTip1.SetToolTip(Me.cbOnlyIfTargetWinActive, resources.GetString("cbOnlyIfTargetWinActive.ToolTip"))
        Me.cbOnlyIfTargetWinActive.UseVisualStyleBackColor = True
        '
        'cbActivateTargetWin
        '
        Me.cbActivateTargetWin.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbActivateTargetWin.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.cbActivateTargetWin, 2)
        Me.cbActivateTargetWin.Location = New System.Drawing.Point(190, 246)
        Me.cbActivateTargetWin.Name = "cbActivateTargetWin"
        Me.cbActivateTargetWin.Size = New System.Drawing.Size(105, 17)
        Me.cbActivateTargetWin.TabIndex = 10
        Me.cbActivateTargetWin.Text = "Activate window"
        Me.ToolTip1.SetToolTip(Me.cbActivateTargetWin, "Activate target window before executing macro" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "NOTE: If multiple target windows are u" &
        "sed it will activate the first found target window")
        Me.cbActivateTargetWin.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'btnTestMacro
        '
        Me.btnTestMacro.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnTestMacro.AutoSize = True
        Me.btnTestMacro.Image = My.Resources.Resources.execute
        Me.btnTestMacro.Location = New System.Drawing.Point(0, 6)
        Me.btnTestMacro.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.btnTestMacro.Name = "btnTestMacro"
        Me.TableLayoutPanel3.SetRowSpan(Me.btnTestMacro, 2)
        Me.btnTestMacro.Size = New System.Drawing.Size(72, 33)
        Me.btnTestMacro.TabIndex = 17
        Me.btnTestMacro.Text = "&Test"
        Me.btnTestMacro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTestMacro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnTestMacro, resources.GetString("btnTestMacro.ToolTip"))
        Me.btnTestMacro.UseVisualStyleBackColor = True
        '
        'cbStartFrom
        '
        Me.cbStartFrom.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbStartFrom.AutoSize = True
        Me.cbStartFrom.Location = New System.Drawing.Point(78, 3)
        Me.cbStartFrom.Name = "cbStartFrom"
        Me.cbStartFrom.Size = New System.Drawing.Size(118, 17)
        Me.cbStartFrom.TabIndex = 18
        Me.cbStartFrom.Text = "Start from selected"
        Me.ToolTip1.SetToolTip(Me.cbStartFrom, "Test macro will be started from selected action")
        Me.cbStartFrom.UseVisualStyleBackColor = True
        '
        'cbOnlyOneThread
        '
        Me.cbOnlyOneThread.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbOnlyOneThread.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.cbOnlyOneThread, 2)
        Me.cbOnlyOneThread.Location = New System.Drawing.Point(3, 198)
        Me.cbOnlyOneThread.Name = "cbOnlyOneThread"
        Me.cbOnlyOneThread.Size = New System.Drawing.Size(157, 17)
        Me.cbOnlyOneThread.TabIndex = 5
        Me.cbOnlyOneThread.Text = "Allow only 1 running thread"
        Me.ToolTip1.SetToolTip(Me.cbOnlyOneThread, "If checked, only 1 thread of this macro is allowed to run" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(exept ""Toggle Off"" actions will" &
        " be executed)")
        Me.cbOnlyOneThread.UseVisualStyleBackColor = True
        '
        'nudRepeatCount
        '
        Me.nudRepeatCount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudRepeatCount.Location = New System.Drawing.Point(67, 221)
        Me.nudRepeatCount.Margin = New System.Windows.Forms.Padding(0)
        Me.nudRepeatCount.Maximum = New Decimal(New Integer() {-1, 0, 0, 0})
        Me.nudRepeatCount.Name = "nudRepeatCount"
        Me.nudRepeatCount.Size = New System.Drawing.Size(120, 21)
        Me.nudRepeatCount.TabIndex = 8
        Me.nudRepeatCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudRepeatCount.ThousandsSeparator = True
        Me.ToolTip1.SetToolTip(Me.nudRepeatCount, "0 = infinite" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: when using ""Test"" button, repeat is ignored!")
        '
        'cbShowRunning
        '
        Me.cbShowRunning.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbShowRunning.AutoSize = True
        Me.cbShowRunning.Checked = True
        Me.cbShowRunning.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbShowRunning.Location = New System.Drawing.Point(78, 26)
        Me.cbShowRunning.Name = "cbShowRunning"
        Me.cbShowRunning.Size = New System.Drawing.Size(92, 17)
        Me.cbShowRunning.TabIndex = 19
        Me.cbShowRunning.Text = "Show position"
        Me.ToolTip1.SetToolTip(Me.cbShowRunning, "Show actual position of current action if this macro is running")
        Me.cbShowRunning.UseVisualStyleBackColor = True
        '
        'cbGroup
        '
        Me.cbGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGroup.FormattingEnabled = True
        Me.cbGroup.Location = New System.Drawing.Point(235, 196)
        Me.cbGroup.Name = "cbGroup"
        Me.cbGroup.Size = New System.Drawing.Size(243, 21)
        Me.cbGroup.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cbGroup, "Choose or create a new group for your macros for more clarity, and Groups can als" &
        "o add prefixes and suffixes that are applied to voice commands within groups")
        '
        'cbScheduler
        '
        Me.cbScheduler.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbScheduler.AutoSize = True
        Me.cbScheduler.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbScheduler.Location = New System.Drawing.Point(3, 117)
        Me.cbScheduler.Name = "cbScheduler"
        Me.cbScheduler.Size = New System.Drawing.Size(73, 17)
        Me.cbScheduler.TabIndex = 4
        Me.cbScheduler.Text = "Scheduler"
        Me.ToolTip1.SetToolTip(Me.cbScheduler, "Check if you want to use the Scheduler to trigger this macro")
        Me.cbScheduler.UseVisualStyleBackColor = True
        '
        'btnScheduler
        '
        Me.btnScheduler.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnScheduler.AutoSize = True
        Me.btnScheduler.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScheduler.Location = New System.Drawing.Point(426, 114)
        Me.btnScheduler.Name = "btnScheduler"
        Me.btnScheduler.Size = New System.Drawing.Size(40, 23)
        Me.btnScheduler.TabIndex = 5
        Me.btnScheduler.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.btnScheduler, "Set Scheduler")
        Me.btnScheduler.UseVisualStyleBackColor = True
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtDescription, 3)
        Me.txtDescription.Location = New System.Drawing.Point(70, 169)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(408, 21)
        Me.txtDescription.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtDescription, "Description of the macro (is shown as tooltips in the Profiles/Macros Window when" &
        " you hover the mouse over commands)")
        '
        'btnPrevMacro
        '
        Me.btnPrevMacro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrevMacro.AutoSize = True
        Me.btnPrevMacro.Location = New System.Drawing.Point(3, 13)
        Me.btnPrevMacro.Name = "btnPrevMacro"
        Me.btnPrevMacro.Size = New System.Drawing.Size(25, 23)
        Me.btnPrevMacro.TabIndex = 20
        Me.btnPrevMacro.Text = "<"
        Me.ToolTip1.SetToolTip(Me.btnPrevMacro, "Previous macro")
        Me.btnPrevMacro.UseVisualStyleBackColor = True
        '
        'btnNextMacro
        '
        Me.btnNextMacro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNextMacro.AutoSize = True
        Me.btnNextMacro.Location = New System.Drawing.Point(34, 13)
        Me.btnNextMacro.Name = "btnNextMacro"
        Me.btnNextMacro.Size = New System.Drawing.Size(25, 23)
        Me.btnNextMacro.TabIndex = 21
        Me.btnNextMacro.Text = ">"
        Me.ToolTip1.SetToolTip(Me.btnNextMacro, "Next macro")
        Me.btnNextMacro.UseVisualStyleBackColor = True
        '
        'cbIgnoreAffixes
        '
        Me.cbIgnoreAffixes.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cbIgnoreAffixes.AutoSize = True
        Me.cbIgnoreAffixes.Location = New System.Drawing.Point(166, 3)
        Me.cbIgnoreAffixes.Name = "cbIgnoreAffixes"
        Me.cbIgnoreAffixes.Size = New System.Drawing.Size(125, 17)
        Me.cbIgnoreAffixes.TabIndex = 34
        Me.cbIgnoreAffixes.Text = "Ignore group affixes"
        Me.ToolTip1.SetToolTip(Me.cbIgnoreAffixes, "Ignore Group affixes for this command")
        Me.cbIgnoreAffixes.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.GroupBox2, 4)
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(475, 160)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Activate with"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnScheduler, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cbScheduler, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnShortCut, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbVoiceActivated, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtShortCut, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbShortcut, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtRecocnitionText, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtScheduler, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDuplicateHotkeyWarning, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cbController, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtController, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnController, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDuplicateControllersWarning, 0, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(469, 140)
        Me.TableLayoutPanel1.TabIndex = 28
        '
        'txtScheduler
        '
        Me.txtScheduler.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScheduler.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtScheduler.Enabled = False
        Me.txtScheduler.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScheduler.Location = New System.Drawing.Point(177, 115)
        Me.txtScheduler.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtScheduler.Name = "txtScheduler"
        Me.txtScheduler.ReadOnly = True
        Me.txtScheduler.Size = New System.Drawing.Size(243, 21)
        Me.txtScheduler.TabIndex = 6
        Me.txtScheduler.TabStop = False
        '
        'lblDuplicateHotkeyWarning
        '
        Me.lblDuplicateHotkeyWarning.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDuplicateHotkeyWarning.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblDuplicateHotkeyWarning, 3)
        Me.lblDuplicateHotkeyWarning.ForeColor = System.Drawing.Color.Red
        Me.lblDuplicateHotkeyWarning.Location = New System.Drawing.Point(199, 56)
        Me.lblDuplicateHotkeyWarning.Name = "lblDuplicateHotkeyWarning"
        Me.lblDuplicateHotkeyWarning.Size = New System.Drawing.Size(267, 13)
        Me.lblDuplicateHotkeyWarning.TabIndex = 7
        Me.lblDuplicateHotkeyWarning.Text = "Note: another macro is using the same hotkey"
        Me.lblDuplicateHotkeyWarning.Visible = False
        '
        'cbController
        '
        Me.cbController.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbController.AutoSize = True
        Me.cbController.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbController.Location = New System.Drawing.Point(3, 75)
        Me.cbController.Name = "cbController"
        Me.cbController.Size = New System.Drawing.Size(119, 17)
        Me.cbController.TabIndex = 2
        Me.cbController.Text = "Joystick / Gamepad"
        Me.cbController.UseVisualStyleBackColor = True
        '
        'txtController
        '
        Me.txtController.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtController.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtController.Enabled = False
        Me.txtController.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtController.Location = New System.Drawing.Point(177, 73)
        Me.txtController.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtController.Name = "txtController"
        Me.txtController.ReadOnly = True
        Me.txtController.Size = New System.Drawing.Size(243, 21)
        Me.txtController.TabIndex = 3
        Me.txtController.TabStop = False
        '
        'btnController
        '
        Me.btnController.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnController.AutoSize = True
        Me.btnController.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnController.Location = New System.Drawing.Point(426, 72)
        Me.btnController.Name = "btnController"
        Me.btnController.Size = New System.Drawing.Size(40, 23)
        Me.btnController.TabIndex = 3
        Me.btnController.Text = "Set"
        Me.btnController.UseVisualStyleBackColor = True
        '
        'lblDuplicateControllersWarning
        '
        Me.lblDuplicateControllersWarning.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDuplicateControllersWarning.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblDuplicateControllersWarning, 3)
        Me.lblDuplicateControllersWarning.ForeColor = System.Drawing.Color.Red
        Me.lblDuplicateControllersWarning.Location = New System.Drawing.Point(185, 98)
        Me.lblDuplicateControllersWarning.Name = "lblDuplicateControllersWarning"
        Me.lblDuplicateControllersWarning.Size = New System.Drawing.Size(281, 13)
        Me.lblDuplicateControllersWarning.TabIndex = 7
        Me.lblDuplicateControllersWarning.Text = "Note: another macro is using the same button(s)"
        Me.lblDuplicateControllersWarning.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 173)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Description"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(190, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = " Group"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Times (0 = infinite)"
        '
        'TimerUpdate
        '
        Me.TimerUpdate.Interval = 128
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = False
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel7, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox1, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.cbOnlyIfTargetWinActive, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cbActivateTargetWin, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cbRepeatMacro, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.nudRepeatCount, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.cbOnlyOneThread, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cbGroup, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDescription, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel4, 3, 6)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 7
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(481, 508)
        Me.TableLayoutPanel2.TabIndex = 28
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel7.AutoSize = True
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel2.SetColumnSpan(Me.TableLayoutPanel7, 2)
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.Controls.Add(Me.cbIgnoreAffixes, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(187, 220)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(294, 23)
        Me.TableLayoutPanel7.TabIndex = 27
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel2.SetColumnSpan(Me.TableLayoutPanel3, 3)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.btnTestMacro, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbStartFrom, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbShowRunning, 1, 1)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 462)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(199, 46)
        Me.TableLayoutPanel3.TabIndex = 28
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel4.ColumnCount = 5
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.btnSave, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnCancel, 4, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnPrevMacro, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnNextMacro, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(232, 469)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(249, 39)
        Me.TableLayoutPanel4.TabIndex = 28
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 500
        '
        'AddMacro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(505, 532)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(513, 520)
        Me.Name = "AddMacro"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add macro"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.paneldgSubComds.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tlpRecorder.ResumeLayout(False)
        Me.tlpRecorder.PerformLayout()
        CType(Me.nudRealTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPause, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSubComds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctmMacros.ResumeLayout(False)
        CType(Me.nudRepeatCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
