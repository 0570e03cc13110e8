<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddSpeechToText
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
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
		Me.btnBrowseFile = New System.Windows.Forms.Button()
		Me.txtTextFileName = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.ctmPlaceHolders = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnOk = New System.Windows.Forms.Button()
		Me.dgPhrases = New System.Windows.Forms.DataGridView()
		Me.Phrase = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.AutoAction = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.txtExitCommand = New System.Windows.Forms.TextBox()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cbWriteAll = New System.Windows.Forms.CheckBox()
		Me.cbPlaySounds = New System.Windows.Forms.CheckBox()
		Me.tbVolume = New System.Windows.Forms.TrackBar()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
		Me.txtAbortCommand = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.txtDeleteChat = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.txtConfirmChat = New System.Windows.Forms.TextBox()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
		Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
		CType(Me.dgPhrases, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		Me.TableLayoutPanel3.SuspendLayout()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.TableLayoutPanel5.SuspendLayout()
		Me.TableLayoutPanel4.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.Filter = "All files|*.*"
		Me.OpenFileDialog1.Title = "Select a text file (separated with 'new line')"
		'
		'btnBrowseFile
		'
		Me.btnBrowseFile.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnBrowseFile.AutoSize = True
		Me.btnBrowseFile.Location = New System.Drawing.Point(354, 3)
		Me.btnBrowseFile.Name = "btnBrowseFile"
		Me.btnBrowseFile.Size = New System.Drawing.Size(34, 23)
		Me.btnBrowseFile.TabIndex = 2
		Me.btnBrowseFile.Text = "..."
		Me.btnBrowseFile.UseVisualStyleBackColor = True
		'
		'txtTextFileName
		'
		Me.txtTextFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtTextFileName.Location = New System.Drawing.Point(3, 4)
		Me.txtTextFileName.Name = "txtTextFileName"
		Me.txtTextFileName.Size = New System.Drawing.Size(345, 21)
		Me.txtTextFileName.TabIndex = 1
		'
		'Label1
		'
		Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(3, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(239, 13)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Text file with phrases (separated with 'new line')"
		'
		'ctmPlaceHolders
		'
		Me.ctmPlaceHolders.Name = "ContextMenuStrip1"
		Me.ctmPlaceHolders.ShowImageMargin = False
		Me.ctmPlaceHolders.Size = New System.Drawing.Size(36, 4)
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnCancel.AutoSize = True
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(84, 3)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 10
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
		Me.btnOk.TabIndex = 9
		Me.btnOk.Text = "Ok"
		Me.btnOk.UseVisualStyleBackColor = True
		'
		'dgPhrases
		'
		Me.dgPhrases.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
		Me.dgPhrases.BackgroundColor = System.Drawing.SystemColors.Window
		Me.dgPhrases.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgPhrases.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Phrase, Me.AutoAction})
		Me.dgPhrases.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dgPhrases.Location = New System.Drawing.Point(3, 58)
		Me.dgPhrases.Name = "dgPhrases"
		Me.dgPhrases.Size = New System.Drawing.Size(385, 122)
		Me.dgPhrases.TabIndex = 3
		'
		'Phrase
		'
		Me.Phrase.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
		Me.Phrase.DefaultCellStyle = DataGridViewCellStyle1
		Me.Phrase.HeaderText = "Phrase"
		Me.Phrase.Name = "Phrase"
		'
		'AutoAction
		'
		Me.AutoAction.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.AutoAction.HeaderText = "AutoAction"
		Me.AutoAction.Name = "AutoAction"
		Me.AutoAction.Width = 66
		'
		'Label4
		'
		Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(3, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(275, 13)
		Me.Label4.TabIndex = 14
		Me.Label4.Text = "Exit (mandatory command to exit speech to text action)"
		'
		'txtExitCommand
		'
		Me.txtExitCommand.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtExitCommand.Location = New System.Drawing.Point(3, 16)
		Me.txtExitCommand.Name = "txtExitCommand"
		Me.txtExitCommand.Size = New System.Drawing.Size(337, 21)
		Me.txtExitCommand.TabIndex = 15
		Me.txtExitCommand.Text = "Exit chat"
		'
		'cbWriteAll
		'
		Me.cbWriteAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cbWriteAll.AutoSize = True
		Me.cbWriteAll.Location = New System.Drawing.Point(3, 372)
		Me.cbWriteAll.Name = "cbWriteAll"
		Me.cbWriteAll.Size = New System.Drawing.Size(152, 17)
		Me.cbWriteAll.TabIndex = 17
		Me.cbWriteAll.Text = "Write all recognized words"
		Me.ToolTip1.SetToolTip(Me.cbWriteAll, "If checked, all recognized words are written")
		Me.cbWriteAll.UseVisualStyleBackColor = True
		'
		'cbPlaySounds
		'
		Me.cbPlaySounds.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbPlaySounds.AutoSize = True
		Me.cbPlaySounds.Checked = True
		Me.cbPlaySounds.CheckState = System.Windows.Forms.CheckState.Checked
		Me.cbPlaySounds.Location = New System.Drawing.Point(3, 17)
		Me.cbPlaySounds.Name = "cbPlaySounds"
		Me.cbPlaySounds.Size = New System.Drawing.Size(249, 17)
		Me.cbPlaySounds.TabIndex = 19
		Me.cbPlaySounds.Text = "Use system voice recognition feedback sounds"
		Me.ToolTip1.SetToolTip(Me.cbPlaySounds, "If checked, recognition engine sound feedback is enabled" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Using these files in %WIND" &
        "IR%/Media/ directory:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Speech ON.wav" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Speech Misrecognition.wav")
		Me.cbPlaySounds.UseVisualStyleBackColor = True
		'
		'tbVolume
		'
		Me.tbVolume.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.tbVolume.Location = New System.Drawing.Point(258, 3)
		Me.tbVolume.Maximum = 100
		Me.tbVolume.Name = "tbVolume"
		Me.tbVolume.Size = New System.Drawing.Size(112, 45)
		Me.tbVolume.TabIndex = 20
		Me.tbVolume.TickFrequency = 5
		Me.ToolTip1.SetToolTip(Me.tbVolume, "Volume (70%)")
		Me.tbVolume.Value = 70
		'
		'Label2
		'
		Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(3, 42)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(45, 13)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "Phrases"
		Me.ToolTip1.SetToolTip(Me.Label2, "Chars between quotation marks ("") will be ignored by regognizer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "but they will be written (withou" &
        "t the quotes)")
		'
		'GroupBox1
		'
		Me.GroupBox1.AutoSize = True
		Me.GroupBox1.Controls.Add(Me.TableLayoutPanel3)
		Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GroupBox1.Location = New System.Drawing.Point(3, 186)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(385, 180)
		Me.GroupBox1.TabIndex = 18
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Speech to text commands"
		'
		'TableLayoutPanel3
		'
		Me.TableLayoutPanel3.AutoSize = True
		Me.TableLayoutPanel3.ColumnCount = 1
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel3.Controls.Add(Me.txtAbortCommand, 0, 7)
		Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 6)
		Me.TableLayoutPanel3.Controls.Add(Me.txtExitCommand, 0, 1)
		Me.TableLayoutPanel3.Controls.Add(Me.txtDeleteChat, 0, 5)
		Me.TableLayoutPanel3.Controls.Add(Me.Label3, 0, 2)
		Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 4)
		Me.TableLayoutPanel3.Controls.Add(Me.txtConfirmChat, 0, 3)
		Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Top
		Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 17)
		Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
		Me.TableLayoutPanel3.RowCount = 8
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.Size = New System.Drawing.Size(379, 160)
		Me.TableLayoutPanel3.TabIndex = 22
		'
		'txtAbortCommand
		'
		Me.txtAbortCommand.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtAbortCommand.Location = New System.Drawing.Point(3, 136)
		Me.txtAbortCommand.Name = "txtAbortCommand"
		Me.txtAbortCommand.Size = New System.Drawing.Size(337, 21)
		Me.txtAbortCommand.TabIndex = 21
		Me.txtAbortCommand.Text = "Abort chat"
		'
		'Label6
		'
		Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(3, 120)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(267, 13)
		Me.Label6.TabIndex = 20
		Me.Label6.Text = "Abort (will exit action and jump to ""OnTimeout"" action)"
		'
		'txtDeleteChat
		'
		Me.txtDeleteChat.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtDeleteChat.Location = New System.Drawing.Point(3, 96)
		Me.txtDeleteChat.Name = "txtDeleteChat"
		Me.txtDeleteChat.Size = New System.Drawing.Size(337, 21)
		Me.txtDeleteChat.TabIndex = 19
		Me.txtDeleteChat.Text = "Delete message"
		'
		'Label3
		'
		Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(3, 40)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(152, 13)
		Me.Label3.TabIndex = 16
		Me.Label3.Text = "Confirm (enter key is pressed)"
		'
		'Label5
		'
		Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(3, 80)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(242, 13)
		Me.Label5.TabIndex = 18
		Me.Label5.Text = "Delete (backspace is used to delete current text)"
		'
		'txtConfirmChat
		'
		Me.txtConfirmChat.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtConfirmChat.Location = New System.Drawing.Point(3, 56)
		Me.txtConfirmChat.Name = "txtConfirmChat"
		Me.txtConfirmChat.Size = New System.Drawing.Size(337, 21)
		Me.txtConfirmChat.TabIndex = 17
		Me.txtConfirmChat.Text = "Confirm message"
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel1.AutoSize = False
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 7)
		Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 6)
		Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.dgPhrases, 0, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.cbWriteAll, 0, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 4)
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 8
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(391, 472)
		Me.TableLayoutPanel1.TabIndex = 21
		'
		'TableLayoutPanel5
		'
		Me.TableLayoutPanel5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.TableLayoutPanel5.AutoSize = True
		Me.TableLayoutPanel5.ColumnCount = 2
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel5.Controls.Add(Me.btnOk, 0, 0)
		Me.TableLayoutPanel5.Controls.Add(Me.btnCancel, 1, 0)
		Me.TableLayoutPanel5.Location = New System.Drawing.Point(114, 443)
		Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
		Me.TableLayoutPanel5.RowCount = 1
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel5.Size = New System.Drawing.Size(162, 29)
		Me.TableLayoutPanel5.TabIndex = 22
		'
		'TableLayoutPanel4
		'
		Me.TableLayoutPanel4.AutoSize = True
		Me.TableLayoutPanel4.ColumnCount = 2
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel4.Controls.Add(Me.cbPlaySounds, 0, 0)
		Me.TableLayoutPanel4.Controls.Add(Me.tbVolume, 1, 0)
		Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 392)
		Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
		Me.TableLayoutPanel4.RowCount = 1
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel4.Size = New System.Drawing.Size(373, 51)
		Me.TableLayoutPanel4.TabIndex = 22
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel2.AutoSize = True
		Me.TableLayoutPanel2.ColumnCount = 2
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel2.Controls.Add(Me.txtTextFileName, 0, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.btnBrowseFile, 1, 0)
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 13)
		Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 1
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(391, 29)
		Me.TableLayoutPanel2.TabIndex = 22
		'
		'AddSpeechToText
		'
		Me.AcceptButton = Me.btnOk
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(415, 496)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(402, 477)
		Me.Name = "AddSpeechToText"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Add speech to text action"
		CType(Me.dgPhrases, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.TableLayoutPanel3.ResumeLayout(False)
		Me.TableLayoutPanel3.PerformLayout()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.TableLayoutPanel5.ResumeLayout(False)
		Me.TableLayoutPanel5.PerformLayout()
		Me.TableLayoutPanel4.ResumeLayout(False)
		Me.TableLayoutPanel4.PerformLayout()
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.TableLayoutPanel2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents btnBrowseFile As System.Windows.Forms.Button
	Friend WithEvents txtTextFileName As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOk As System.Windows.Forms.Button
	Friend WithEvents ctmPlaceHolders As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents dgPhrases As System.Windows.Forms.DataGridView
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents txtExitCommand As System.Windows.Forms.TextBox
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents cbWriteAll As System.Windows.Forms.CheckBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents txtDeleteChat As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents txtConfirmChat As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtAbortCommand As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents cbPlaySounds As System.Windows.Forms.CheckBox
	Friend WithEvents tbVolume As System.Windows.Forms.TrackBar
	Friend WithEvents Phrase As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AutoAction As System.Windows.Forms.DataGridViewComboBoxColumn
	Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
