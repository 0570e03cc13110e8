<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CrashHandler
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CrashHandler))
        Me.txtCrashText = New System.Windows.Forms.TextBox()
        Me.lblCrashInfo = New System.Windows.Forms.Label()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.brnTerminate = New System.Windows.Forms.Button()
        Me.pbErrorIcon = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.llblSendReport = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.llcopytoclip = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbAutoSend = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnSendReportInfo = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.pbErrorIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.pnSendReportInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCrashText
        '
        Me.txtCrashText.BackColor = System.Drawing.SystemColors.Window
        Me.txtCrashText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCrashText.Location = New System.Drawing.Point(0, 52)
        Me.txtCrashText.Margin = New System.Windows.Forms.Padding(0)
        Me.txtCrashText.Multiline = True
        Me.txtCrashText.Name = "txtCrashText"
        Me.txtCrashText.ReadOnly = True
        Me.txtCrashText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCrashText.Size = New System.Drawing.Size(501, 217)
        Me.txtCrashText.TabIndex = 0
        '
        'lblCrashInfo
        '
        Me.lblCrashInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCrashInfo.AutoSize = True
        Me.lblCrashInfo.Location = New System.Drawing.Point(118, 0)
        Me.lblCrashInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCrashInfo.Name = "lblCrashInfo"
        Me.lblCrashInfo.Size = New System.Drawing.Size(340, 52)
        Me.lblCrashInfo.TabIndex = 1
        Me.lblCrashInfo.Text = resources.GetString("lblCrashInfo.Text")
        Me.lblCrashInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnContinue.AutoSize = True
        Me.btnContinue.Location = New System.Drawing.Point(88, 0)
        Me.btnContinue.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(157, 28)
        Me.btnContinue.TabIndex = 2
        Me.btnContinue.Text = "Try to continue anyways"
        Me.ToolTip1.SetToolTip(Me.btnContinue, "Warning: This can potentially lead to unexpected issues," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "after a crash it is bette" &
        "r to terminate and restart the app")
        Me.btnContinue.UseVisualStyleBackColor = True
        '
        'brnTerminate
        '
        Me.brnTerminate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.brnTerminate.AutoSize = True
        Me.brnTerminate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.brnTerminate.Location = New System.Drawing.Point(255, 0)
        Me.brnTerminate.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.brnTerminate.Name = "brnTerminate"
        Me.brnTerminate.Size = New System.Drawing.Size(126, 28)
        Me.brnTerminate.TabIndex = 3
        Me.brnTerminate.Text = "Terminate application"
        Me.brnTerminate.UseVisualStyleBackColor = True
        '
        'pbErrorIcon
        '
        Me.pbErrorIcon.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbErrorIcon.Location = New System.Drawing.Point(21, 7)
        Me.pbErrorIcon.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.pbErrorIcon.Name = "pbErrorIcon"
        Me.pbErrorIcon.Size = New System.Drawing.Size(32, 32)
        Me.pbErrorIcon.TabIndex = 4
        Me.pbErrorIcon.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCrashText, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(501, 353)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 85.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.pbErrorIcon, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblCrashInfo, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(501, 52)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnContinue, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.brnTerminate, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 325)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(501, 28)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.llblSendReport, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.llcopytoclip, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cbAutoSend, 0, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 269)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(501, 46)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'llblSendReport
        '
        Me.llblSendReport.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.llblSendReport.AutoSize = True
        Me.llblSendReport.Location = New System.Drawing.Point(194, 5)
        Me.llblSendReport.Name = "llblSendReport"
        Me.llblSendReport.Size = New System.Drawing.Size(232, 13)
        Me.llblSendReport.TabIndex = 2
        Me.llblSendReport.TabStop = True
        Me.llblSendReport.Text = "open a new email with this information included"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(171, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "or"
        '
        'llcopytoclip
        '
        Me.llcopytoclip.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.llcopytoclip.AutoSize = True
        Me.llcopytoclip.Location = New System.Drawing.Point(74, 5)
        Me.llcopytoclip.Name = "llcopytoclip"
        Me.llcopytoclip.Size = New System.Drawing.Size(91, 13)
        Me.llcopytoclip.TabIndex = 4
        Me.llcopytoclip.TabStop = True
        Me.llcopytoclip.Text = "Copy to clipboard"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(432, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "or"
        '
        'cbAutoSend
        '
        Me.cbAutoSend.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbAutoSend.AutoSize = True
        Me.cbAutoSend.Checked = True
        Me.cbAutoSend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TableLayoutPanel4.SetColumnSpan(Me.cbAutoSend, 4)
        Me.cbAutoSend.Location = New System.Drawing.Point(95, 26)
        Me.cbAutoSend.Name = "cbAutoSend"
        Me.cbAutoSend.Size = New System.Drawing.Size(311, 17)
        Me.cbAutoSend.TabIndex = 6
        Me.cbAutoSend.Text = "Automatically send to crashreports.example crash report collector"
        Me.ToolTip1.SetToolTip(Me.cbAutoSend, resources.GetString("cbAutoSend.ToolTip"))
        Me.cbAutoSend.UseVisualStyleBackColor = True
        '
        'pnSendReportInfo
        '
        Me.pnSendReportInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnSendReportInfo.Controls.Add(Me.Label3)
        Me.pnSendReportInfo.Location = New System.Drawing.Point(92, 142)
        Me.pnSendReportInfo.Name = "pnSendReportInfo"
        Me.pnSendReportInfo.Size = New System.Drawing.Size(335, 71)
        Me.pnSendReportInfo.TabIndex = 6
        Me.pnSendReportInfo.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(69, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(204, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Sending crash report, please wait..."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CrashHandler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.brnTerminate
        Me.ClientSize = New System.Drawing.Size(525, 377)
        Me.Controls.Add(Me.pnSendReportInfo)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(518, 357)
        Me.Name = "CrashHandler"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VoiceMacro Crash Handler"
        CType(Me.pbErrorIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.pnSendReportInfo.ResumeLayout(False)
        Me.pnSendReportInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents txtCrashText As TextBox
    Friend WithEvents lblCrashInfo As Label
    Friend WithEvents btnContinue As Button
    Friend WithEvents brnTerminate As Button
    Friend WithEvents pbErrorIcon As PictureBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents llblSendReport As LinkLabel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents llcopytoclip As LinkLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents cbAutoSend As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents pnSendReportInfo As Panel
    Friend WithEvents Label3 As Label
End Class
