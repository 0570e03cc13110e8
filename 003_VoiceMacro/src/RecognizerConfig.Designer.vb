<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RecognizerConfig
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
        Me.cbSprecEngine = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblThres = New System.Windows.Forms.Label()
        Me.tbThresh = New System.Windows.Forms.TrackBar()
        Me.cbProcessFail = New System.Windows.Forms.CheckBox()
        Me.tbWordlist = New System.Windows.Forms.TrackBar()
        Me.tbDict = New System.Windows.Forms.TrackBar()
        Me.lblWordlist = New System.Windows.Forms.Label()
        Me.lblDict = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnConfigAudio = New System.Windows.Forms.Button()
        Me.nudBabbleTimeout = New System.Windows.Forms.NumericUpDown()
        Me.nudInitialSilenceTimeout = New System.Windows.Forms.NumericUpDown()
        Me.nudEndSilenceTimeout = New System.Windows.Forms.NumericUpDown()
        Me.nudEndSilenceTimeoutAmb = New System.Windows.Forms.NumericUpDown()
        Me.btnDefaults = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnNotRecognizedSound = New System.Windows.Forms.Button()
        Me.txtNotRecognizedSoundFile = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpBasic = New System.Windows.Forms.TabPage()
        Me.tpAdvanced = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.tbThresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbWordlist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbDict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBabbleTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInitialSilenceTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndSilenceTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndSilenceTimeoutAmb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpBasic.SuspendLayout()
        Me.tpAdvanced.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbSprecEngine
        '
        Me.cbSprecEngine.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbSprecEngine, 5)
        Me.cbSprecEngine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSprecEngine.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSprecEngine.FormattingEnabled = True
        Me.cbSprecEngine.Location = New System.Drawing.Point(3, 23)
        Me.cbSprecEngine.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cbSprecEngine.Name = "cbSprecEngine"
        Me.cbSprecEngine.Size = New System.Drawing.Size(462, 21)
        Me.cbSprecEngine.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 4)
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(158, 23)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Speech Recognition Engine"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Dictionary weight"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Wordlist weight"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.AutoSize = True
        Me.btnOk.Location = New System.Drawing.Point(295, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(89, 25)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(390, 3)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 25)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(218, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Recognition threshold (0 = off)"
        '
        'lblThres
        '
        Me.lblThres.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblThres.AutoSize = True
        Me.lblThres.Location = New System.Drawing.Point(435, 52)
        Me.lblThres.Name = "lblThres"
        Me.lblThres.Size = New System.Drawing.Size(30, 13)
        Me.lblThres.TabIndex = 20
        Me.lblThres.Text = "20%"
        Me.lblThres.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbThresh
        '
        Me.tbThresh.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbThresh, 2)
        Me.tbThresh.Location = New System.Drawing.Point(218, 68)
        Me.tbThresh.Maximum = 100
        Me.tbThresh.Name = "tbThresh"
        Me.tbThresh.Size = New System.Drawing.Size(224, 45)
        Me.tbThresh.TabIndex = 2
        Me.tbThresh.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTip1.SetToolTip(Me.tbThresh, "Recognition Validation threshold" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(% certainty for a Recognized Phrase " &
        "to be processed as valid)")
        Me.tbThresh.Value = 20
        '
        'cbProcessFail
        '
        Me.cbProcessFail.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbProcessFail.AutoSize = True
        Me.cbProcessFail.Checked = True
        Me.cbProcessFail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbProcessFail, 2)
        Me.cbProcessFail.Location = New System.Drawing.Point(218, 154)
        Me.cbProcessFail.Name = "cbProcessFail"
        Me.cbProcessFail.Size = New System.Drawing.Size(161, 17)
        Me.cbProcessFail.TabIndex = 4
        Me.cbProcessFail.Text = "Process ""failed"" recognitions"
        Me.ToolTip1.SetToolTip(Me.cbProcessFail, "If checked, VoiceMacro processes known commands even" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "if" &
        " the engine returns it as a ""failed"" recognition event")
        Me.cbProcessFail.UseVisualStyleBackColor = True
        '
        'tbWordlist
        '
        Me.tbWordlist.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbWordlist, 2)
        Me.tbWordlist.Location = New System.Drawing.Point(3, 68)
        Me.tbWordlist.Maximum = 100
        Me.tbWordlist.Name = "tbWordlist"
        Me.tbWordlist.Size = New System.Drawing.Size(189, 45)
        Me.tbWordlist.TabIndex = 1
        Me.tbWordlist.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTip1.SetToolTip(Me.tbWordlist, "Weight of your commands against dictionary")
        Me.tbWordlist.Value = 100
        '
        'tbDict
        '
        Me.tbDict.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbDict, 2)
        Me.tbDict.Location = New System.Drawing.Point(3, 140)
        Me.tbDict.Maximum = 100
        Me.tbDict.Name = "tbDict"
        Me.tbDict.Size = New System.Drawing.Size(189, 45)
        Me.tbDict.TabIndex = 3
        Me.tbDict.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTip1.SetToolTip(Me.tbDict, "Weight of standard dictionary against your commands" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "NO" &
        "TE: It is necessary to use the commands AND a standard dictionary," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or the engine is forced " &
        "to assign each recognized word to a command!")
        Me.tbDict.Value = 50
        '
        'lblWordlist
        '
        Me.lblWordlist.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWordlist.AutoSize = True
        Me.lblWordlist.Location = New System.Drawing.Point(156, 52)
        Me.lblWordlist.Name = "lblWordlist"
        Me.lblWordlist.Size = New System.Drawing.Size(36, 13)
        Me.lblWordlist.TabIndex = 24
        Me.lblWordlist.Text = "100%"
        Me.lblWordlist.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDict
        '
        Me.lblDict.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDict.AutoSize = True
        Me.lblDict.Location = New System.Drawing.Point(162, 124)
        Me.lblDict.Name = "lblDict"
        Me.lblDict.Size = New System.Drawing.Size(30, 13)
        Me.lblDict.TabIndex = 25
        Me.lblDict.Text = "50%"
        Me.lblDict.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnConfigAudio
        '
        Me.btnConfigAudio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnConfigAudio.AutoSize = True
        Me.btnConfigAudio.Location = New System.Drawing.Point(95, 3)
        Me.btnConfigAudio.Name = "btnConfigAudio"
        Me.btnConfigAudio.Size = New System.Drawing.Size(106, 25)
        Me.btnConfigAudio.TabIndex = 11
        Me.btnConfigAudio.Text = "Audio Input..."
        Me.ToolTip1.SetToolTip(Me.btnConfigAudio, "Note: Windows SAPI only works with the ""default"" microphone" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to open syste" &
        "m audio input configuration")
        Me.btnConfigAudio.UseVisualStyleBackColor = True
        '
        'nudBabbleTimeout
        '
        Me.nudBabbleTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudBabbleTimeout.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBabbleTimeout.Location = New System.Drawing.Point(178, 43)
        Me.nudBabbleTimeout.Margin = New System.Windows.Forms.Padding(0)
        Me.nudBabbleTimeout.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudBabbleTimeout.Name = "nudBabbleTimeout"
        Me.nudBabbleTimeout.Size = New System.Drawing.Size(120, 21)
        Me.nudBabbleTimeout.TabIndex = 1
        Me.nudBabbleTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudBabbleTimeout, "The time interval during which the Recognition Engine accepts input" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "containi" &
        "ng only background noise, before finalizing recognition")
        Me.nudBabbleTimeout.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'nudInitialSilenceTimeout
        '
        Me.nudInitialSilenceTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudInitialSilenceTimeout.Location = New System.Drawing.Point(178, 64)
        Me.nudInitialSilenceTimeout.Margin = New System.Windows.Forms.Padding(0)
        Me.nudInitialSilenceTimeout.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nudInitialSilenceTimeout.Name = "nudInitialSilenceTimeout"
        Me.nudInitialSilenceTimeout.Size = New System.Drawing.Size(120, 21)
        Me.nudInitialSilenceTimeout.TabIndex = 2
        Me.nudInitialSilenceTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudInitialSilenceTimeout, "The time interval during which the Recognition Engine accepts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "input containing only s" &
        "ilence before finalizing recognition")
        Me.nudInitialSilenceTimeout.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'nudEndSilenceTimeout
        '
        Me.nudEndSilenceTimeout.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudEndSilenceTimeout.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudEndSilenceTimeout.Location = New System.Drawing.Point(178, 85)
        Me.nudEndSilenceTimeout.Margin = New System.Windows.Forms.Padding(0)
        Me.nudEndSilenceTimeout.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudEndSilenceTimeout.Name = "nudEndSilenceTimeout"
        Me.nudEndSilenceTimeout.Size = New System.Drawing.Size(120, 21)
        Me.nudEndSilenceTimeout.TabIndex = 3
        Me.nudEndSilenceTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudEndSilenceTimeout, "The interval of silence that the Recognition Engine will accept at the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "end of u" &
        "nambiguous input before finalizing a recognition operation")
        Me.nudEndSilenceTimeout.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'nudEndSilenceTimeoutAmb
        '
        Me.nudEndSilenceTimeoutAmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudEndSilenceTimeoutAmb.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudEndSilenceTimeoutAmb.Location = New System.Drawing.Point(178, 106)
        Me.nudEndSilenceTimeoutAmb.Margin = New System.Windows.Forms.Padding(0)
        Me.nudEndSilenceTimeoutAmb.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudEndSilenceTimeoutAmb.Name = "nudEndSilenceTimeoutAmb"
        Me.nudEndSilenceTimeoutAmb.Size = New System.Drawing.Size(120, 21)
        Me.nudEndSilenceTimeoutAmb.TabIndex = 4
        Me.nudEndSilenceTimeoutAmb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudEndSilenceTimeoutAmb, "The interval of silence that the Recognition Engine will accept at the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "end of a" &
        "mbiguous input before finalizing a recognition operation")
        Me.nudEndSilenceTimeoutAmb.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'btnDefaults
        '
        Me.btnDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDefaults.AutoSize = True
        Me.btnDefaults.Location = New System.Drawing.Point(0, 3)
        Me.btnDefaults.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(89, 25)
        Me.btnDefaults.TabIndex = 10
        Me.btnDefaults.Text = "Defaults"
        Me.btnDefaults.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbSprecEngine, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tbDict, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDict, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cbProcessFail, 3, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.tbWordlist, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWordlist, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbThresh, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblThres, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNotRecognizedSound, 4, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNotRecognizedSoundFile, 1, 8)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(468, 215)
        Me.TableLayoutPanel1.TabIndex = 27
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Under threshold sound"
        '
        'btnNotRecognizedSound
        '
        Me.btnNotRecognizedSound.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnNotRecognizedSound.AutoSize = True
        Me.btnNotRecognizedSound.Location = New System.Drawing.Point(393, 191)
        Me.btnNotRecognizedSound.Name = "btnNotRecognizedSound"
        Me.btnNotRecognizedSound.Size = New System.Drawing.Size(72, 23)
        Me.btnNotRecognizedSound.TabIndex = 6
        Me.btnNotRecognizedSound.Text = "Browse..."
        Me.btnNotRecognizedSound.UseVisualStyleBackColor = True
        '
        'txtNotRecognizedSoundFile
        '
        Me.txtNotRecognizedSoundFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtNotRecognizedSoundFile, 3)
        Me.txtNotRecognizedSoundFile.Location = New System.Drawing.Point(125, 192)
        Me.txtNotRecognizedSoundFile.Name = "txtNotRecognizedSoundFile"
        Me.txtNotRecognizedSoundFile.Size = New System.Drawing.Size(254, 21)
        Me.txtNotRecognizedSoundFile.TabIndex = 5
        Me.txtNotRecognizedSoundFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.btnConfigAudio, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnDefaults, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOk, 3, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 270)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(479, 31)
        Me.TableLayoutPanel2.TabIndex = 26
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "Speech Misrecognition.wav"
        Me.OpenFileDialog1.Filter = "WAV file|*.wav"
        Me.OpenFileDialog1.InitialDirectory = "C:\Windows\Media"
        Me.OpenFileDialog1.Title = "Select a sound file (mp3)"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.tpBasic)
        Me.TabControl1.Controls.Add(Me.tpAdvanced)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(482, 250)
        Me.TabControl1.TabIndex = 28
        '
        'tpBasic
        '
        Me.tpBasic.BackColor = System.Drawing.SystemColors.Control
        Me.tpBasic.Controls.Add(Me.TableLayoutPanel1)
        Me.tpBasic.Location = New System.Drawing.Point(4, 25)
        Me.tpBasic.Name = "tpBasic"
        Me.tpBasic.Padding = New System.Windows.Forms.Padding(3)
        Me.tpBasic.Size = New System.Drawing.Size(474, 221)
        Me.tpBasic.TabIndex = 0
        Me.tpBasic.Text = "Basic"
        '
        'tpAdvanced
        '
        Me.tpAdvanced.BackColor = System.Drawing.SystemColors.Control
        Me.tpAdvanced.Controls.Add(Me.TableLayoutPanel3)
        Me.tpAdvanced.Location = New System.Drawing.Point(4, 25)
        Me.tpAdvanced.Name = "tpAdvanced"
        Me.tpAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAdvanced.Size = New System.Drawing.Size(474, 221)
        Me.tpAdvanced.TabIndex = 1
        Me.tpAdvanced.Text = "Advanced"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label9, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.nudInitialSilenceTimeout, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.nudBabbleTimeout, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.nudEndSilenceTimeout, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.nudEndSilenceTimeoutAmb, 1, 5)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 7
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(468, 215)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 107)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label9.Size = New System.Drawing.Size(172, 19)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "EndSilenceTimeoutAmbiguous (ms)"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label8.Size = New System.Drawing.Size(120, 19)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "EndSilenceTimeout (ms)"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 65)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label7.Size = New System.Drawing.Size(120, 19)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "InitialSilenceTimeout (s)"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label4.Size = New System.Drawing.Size(101, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "BabbleTimeout (ms)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.Label10, 2)
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(179, 23)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Advanced Recognizer Settings"
        '
        'RecognizerConfig
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(505, 313)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RecognizerConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Recognizer Settings"
        CType(Me.tbThresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbWordlist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbDict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBabbleTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInitialSilenceTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndSilenceTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndSilenceTimeoutAmb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpBasic.ResumeLayout(False)
        Me.tpBasic.PerformLayout()
        Me.tpAdvanced.ResumeLayout(False)
        Me.tpAdvanced.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbSprecEngine As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblThres As System.Windows.Forms.Label
    Friend WithEvents tbThresh As System.Windows.Forms.TrackBar
    Friend WithEvents cbProcessFail As System.Windows.Forms.CheckBox
    Friend WithEvents tbWordlist As System.Windows.Forms.TrackBar
    Friend WithEvents tbDict As System.Windows.Forms.TrackBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblWordlist As Label
    Friend WithEvents lblDict As Label
    Friend WithEvents btnDefaults As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnConfigAudio As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Label3 As Label
    Friend WithEvents btnNotRecognizedSound As Button
    Friend WithEvents txtNotRecognizedSoundFile As TextBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tpBasic As TabPage
    Friend WithEvents tpAdvanced As TabPage
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents nudInitialSilenceTimeout As NumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents nudBabbleTimeout As NumericUpDown
    Friend WithEvents Label10 As Label
    Friend WithEvents nudEndSilenceTimeout As NumericUpDown
    Friend WithEvents nudEndSilenceTimeoutAmb As NumericUpDown
End Class
