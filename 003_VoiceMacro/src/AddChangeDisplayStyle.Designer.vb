<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddChangeDisplayStyle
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
        Me.btnTest = New System.Windows.Forms.Button()
        Me.cbTarget = New System.Windows.Forms.ComboBox()
        Me.ctmPlaceHolders = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbTrancparency = New System.Windows.Forms.TrackBar()
        Me.cbSetTransparency = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbNormal = New System.Windows.Forms.RadioButton()
        Me.rbMinimized = New System.Windows.Forms.RadioButton()
        Me.rbMaximized = New System.Windows.Forms.RadioButton()
        Me.cbSetWindowStyle = New System.Windows.Forms.CheckBox()
        Me.cbSetTopMost = New System.Windows.Forms.CheckBox()
        Me.rbSet = New System.Windows.Forms.RadioButton()
        Me.rbUnset = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbSetBorder = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.rbBUnhide = New System.Windows.Forms.RadioButton()
        Me.rbBHide = New System.Windows.Forms.RadioButton()
        Me.rbBToggle = New System.Windows.Forms.RadioButton()
        CType(Me.tbTrancparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.AutoSize = True
        Me.btnTest.Location = New System.Drawing.Point(3, 3)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(77, 23)
        Me.btnTest.TabIndex = 11
        Me.btnTest.Text = "Test"
        Me.ToolTip1.SetToolTip(Me.btnTest, "Test it!")
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'cbTarget
        '
        Me.cbTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTarget.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbTarget.ContextMenuStrip = Me.ctmPlaceHolders
        Me.cbTarget.FormattingEnabled = True
        Me.cbTarget.Location = New System.Drawing.Point(3, 16)
        Me.cbTarget.Name = "cbTarget"
        Me.cbTarget.Size = New System.Drawing.Size(418, 21)
        Me.cbTarget.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbTarget, "You can use Asterisk (*) and Question Mark (?) as wildcards" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E.g. ""*tepad"", ""*otep*"", ""Notepad*"", """ & _
                "?ote?ad"", ""No*ad""")
        '
        'ctmPlaceHolders
        '
        Me.ctmPlaceHolders.Name = "ContextMenuStrip1"
        Me.ctmPlaceHolders.ShowImageMargin = False
        Me.ctmPlaceHolders.Size = New System.Drawing.Size(36, 4)
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.AutoSize = True
        Me.btnSave.Location = New System.Drawing.Point(293, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(61, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Ok"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(360, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(61, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tbTrancparency
        '
        Me.tbTrancparency.Location = New System.Drawing.Point(23, 26)
        Me.tbTrancparency.Maximum = 255
        Me.tbTrancparency.Name = "tbTrancparency"
        Me.tbTrancparency.Size = New System.Drawing.Size(154, 45)
        Me.tbTrancparency.TabIndex = 7
        Me.tbTrancparency.TickFrequency = 20
        Me.ToolTip1.SetToolTip(Me.tbTrancparency, "0-255, 255 = invisible")
        '
        'cbSetTransparency
        '
        Me.cbSetTransparency.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.cbSetTransparency, 2)
        Me.cbSetTransparency.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSetTransparency.Location = New System.Drawing.Point(3, 3)
        Me.cbSetTransparency.Name = "cbSetTransparency"
        Me.cbSetTransparency.Size = New System.Drawing.Size(144, 17)
        Me.cbSetTransparency.TabIndex = 6
        Me.cbSetTransparency.Text = "Set transparency (0)"
        Me.ToolTip1.SetToolTip(Me.cbSetTransparency, "0-255, 255 = invisible")
        Me.cbSetTransparency.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(284, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Select a target window (use * and ? as wildcards)"
        '
        'rbNormal
        '
        Me.rbNormal.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbNormal.AutoSize = True
        Me.rbNormal.Checked = True
        Me.rbNormal.Location = New System.Drawing.Point(23, 26)
        Me.rbNormal.Name = "rbNormal"
        Me.rbNormal.Size = New System.Drawing.Size(58, 17)
        Me.rbNormal.TabIndex = 3
        Me.rbNormal.TabStop = True
        Me.rbNormal.Text = "Normal"
        Me.rbNormal.UseVisualStyleBackColor = True
        '
        'rbMinimized
        '
        Me.rbMinimized.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbMinimized.AutoSize = True
        Me.rbMinimized.Location = New System.Drawing.Point(23, 49)
        Me.rbMinimized.Name = "rbMinimized"
        Me.rbMinimized.Size = New System.Drawing.Size(103, 17)
        Me.rbMinimized.TabIndex = 4
        Me.rbMinimized.Text = "Minimize window"
        Me.rbMinimized.UseVisualStyleBackColor = True
        '
        'rbMaximized
        '
        Me.rbMaximized.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbMaximized.AutoSize = True
        Me.rbMaximized.Location = New System.Drawing.Point(23, 72)
        Me.rbMaximized.Name = "rbMaximized"
        Me.rbMaximized.Size = New System.Drawing.Size(107, 17)
        Me.rbMaximized.TabIndex = 5
        Me.rbMaximized.Text = "Maximize window"
        Me.rbMaximized.UseVisualStyleBackColor = True
        '
        'cbSetWindowStyle
        '
        Me.cbSetWindowStyle.AutoSize = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.cbSetWindowStyle, 2)
        Me.cbSetWindowStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSetWindowStyle.Location = New System.Drawing.Point(3, 3)
        Me.cbSetWindowStyle.Name = "cbSetWindowStyle"
        Me.cbSetWindowStyle.Size = New System.Drawing.Size(121, 17)
        Me.cbSetWindowStyle.TabIndex = 2
        Me.cbSetWindowStyle.Text = "Set window style"
        Me.cbSetWindowStyle.UseVisualStyleBackColor = True
        '
        'cbSetTopMost
        '
        Me.cbSetTopMost.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.cbSetTopMost, 2)
        Me.cbSetTopMost.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSetTopMost.Location = New System.Drawing.Point(3, 77)
        Me.cbSetTopMost.Name = "cbSetTopMost"
        Me.cbSetTopMost.Size = New System.Drawing.Size(97, 17)
        Me.cbSetTopMost.TabIndex = 8
        Me.cbSetTopMost.Text = "Set TopMost"
        Me.cbSetTopMost.UseVisualStyleBackColor = True
        '
        'rbSet
        '
        Me.rbSet.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbSet.AutoSize = True
        Me.rbSet.Checked = True
        Me.rbSet.Location = New System.Drawing.Point(3, 3)
        Me.rbSet.Name = "rbSet"
        Me.rbSet.Size = New System.Drawing.Size(41, 17)
        Me.rbSet.TabIndex = 9
        Me.rbSet.TabStop = True
        Me.rbSet.Text = "Set"
        Me.rbSet.UseVisualStyleBackColor = True
        '
        'rbUnset
        '
        Me.rbUnset.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbUnset.AutoSize = True
        Me.rbUnset.Location = New System.Drawing.Point(62, 3)
        Me.rbUnset.Name = "rbUnset"
        Me.rbUnset.Size = New System.Drawing.Size(53, 17)
        Me.rbUnset.TabIndex = 10
        Me.rbUnset.Text = "Unset"
        Me.rbUnset.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Location = New System.Drawing.Point(3, 100)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(0, 0)
        Me.Panel1.TabIndex = 14
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbTarget, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(424, 323)
        Me.TableLayoutPanel1.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 238)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(280, 39)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Set the variable ""SetWinExeName"" if you want to specify" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a certain process" & _
            " name corresponding to the Title" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: This does not work with ""Test"" button"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.Controls.Add(Me.btnTest, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnSave, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 294)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(424, 29)
        Me.TableLayoutPanel5.TabIndex = 20
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel4, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(410, 172)
        Me.TableLayoutPanel2.TabIndex = 16
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.cbSetTransparency, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.tbTrancparency, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.cbSetTopMost, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel1, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel6, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.cbSetBorder, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel7, 1, 5)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(208, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 6
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(199, 166)
        Me.TableLayoutPanel4.TabIndex = 3
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.rbUnset, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.rbSet, 0, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(20, 97)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(118, 23)
        Me.TableLayoutPanel6.TabIndex = 16
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.cbSetWindowStyle, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.rbNormal, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.rbMinimized, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.rbMaximized, 1, 3)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(133, 92)
        Me.TableLayoutPanel3.TabIndex = 2
        '
        'cbSetBorder
        '
        Me.cbSetBorder.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.cbSetBorder, 2)
        Me.cbSetBorder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSetBorder.Location = New System.Drawing.Point(3, 123)
        Me.cbSetBorder.Name = "cbSetBorder"
        Me.cbSetBorder.Size = New System.Drawing.Size(86, 17)
        Me.cbSetBorder.TabIndex = 17
        Me.cbSetBorder.Text = "Set border"
        Me.cbSetBorder.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TableLayoutPanel7.AutoSize = True
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.Controls.Add(Me.rbBUnhide, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.rbBHide, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.rbBToggle, 2, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(20, 143)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(179, 23)
        Me.TableLayoutPanel7.TabIndex = 18
        '
        'rbBUnhide
        '
        Me.rbBUnhide.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbBUnhide.AutoSize = True
        Me.rbBUnhide.Location = New System.Drawing.Point(55, 3)
        Me.rbBUnhide.Name = "rbBUnhide"
        Me.rbBUnhide.Size = New System.Drawing.Size(58, 17)
        Me.rbBUnhide.TabIndex = 10
        Me.rbBUnhide.Text = "Unhide"
        Me.rbBUnhide.UseVisualStyleBackColor = True
        '
        'rbBHide
        '
        Me.rbBHide.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rbBHide.AutoSize = True
        Me.rbBHide.Checked = True
        Me.rbBHide.Location = New System.Drawing.Point(3, 3)
        Me.rbBHide.Name = "rbBHide"
        Me.rbBHide.Size = New System.Drawing.Size(46, 17)
        Me.rbBHide.TabIndex = 9
        Me.rbBHide.TabStop = True
        Me.rbBHide.Text = "Hide"
        Me.rbBHide.UseVisualStyleBackColor = True
        '
        'rbBToggle
        '
        Me.rbBToggle.AutoSize = True
        Me.rbBToggle.Location = New System.Drawing.Point(119, 3)
        Me.rbBToggle.Name = "rbBToggle"
        Me.rbBToggle.Size = New System.Drawing.Size(57, 17)
        Me.rbBToggle.TabIndex = 11
        Me.rbBToggle.TabStop = True
        Me.rbBToggle.Text = "Toggle"
        Me.rbBToggle.UseVisualStyleBackColor = True
        '
        'AddChangeDisplayStyle
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(448, 347)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(420, 315)
        Me.Name = "AddChangeDisplayStyle"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Change Display Style action"
        CType(Me.tbTrancparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cbTarget As ComboBox
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnTest As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents rbNormal As RadioButton
    Friend WithEvents rbMinimized As RadioButton
    Friend WithEvents rbMaximized As RadioButton
    Friend WithEvents tbTrancparency As TrackBar
    Friend WithEvents cbSetTransparency As CheckBox
    Friend WithEvents cbSetWindowStyle As CheckBox
    Friend WithEvents cbSetTopMost As CheckBox
    Friend WithEvents rbSet As RadioButton
    Friend WithEvents rbUnset As RadioButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ctmPlaceHolders As ContextMenuStrip
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents cbSetBorder As CheckBox
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents rbBUnhide As RadioButton
    Friend WithEvents rbBHide As RadioButton
    Friend WithEvents rbBToggle As RadioButton
End Class
