<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PixelFromScreen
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PixelFromScreen))
        Me.pbScreenShot = New System.Windows.Forms.PictureBox()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.pbZoom = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClipboard = New System.Windows.Forms.Button()
        Me.cbMonitors = New System.Windows.Forms.ComboBox()
        Me.cbKeepImage = New System.Windows.Forms.CheckBox()
        Me.TimerShowZoom = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.lblCoords = New System.Windows.Forms.Label()
        CType(Me.pbScreenShot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel.SuspendLayout()
        CType(Me.pbZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pbScreenShot
        '
        Me.pbScreenShot.Cursor = System.Windows.Forms.Cursors.Cross
        Me.pbScreenShot.Location = New System.Drawing.Point(0, 0)
        Me.pbScreenShot.Name = "pbScreenShot"
        Me.pbScreenShot.Size = New System.Drawing.Size(511, 303)
        Me.pbScreenShot.TabIndex = 0
        Me.pbScreenShot.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbScreenShot, "Left Mousebutton = Save color / coordinates and close window" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl = Show stored coordinate")
        '
        'Panel
        '
        Me.Panel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel.AutoScroll = True
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel.Controls.Add(Me.lblHelp)
        Me.Panel.Controls.Add(Me.pbScreenShot)
        Me.Panel.Location = New System.Drawing.Point(3, 32)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(617, 323)
        Me.Panel.TabIndex = 1
        '
        'lblHelp
        '
        Me.lblHelp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHelp.Location = New System.Drawing.Point(0, 0)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(612, 321)
        Me.lblHelp.TabIndex = 1
        Me.lblHelp.Text = resources.GetString("lblHelp.Text")
        Me.lblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbZoom
        '
        Me.pbZoom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbZoom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbZoom.Location = New System.Drawing.Point(226, 4)
        Me.pbZoom.Name = "pbZoom"
        Me.pbZoom.Size = New System.Drawing.Size(21, 21)
        Me.pbZoom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbZoom.TabIndex = 2
        Me.pbZoom.TabStop = False
        '
        'btnClipboard
        '
        Me.btnClipboard.AutoSize = True
        Me.btnClipboard.Location = New System.Drawing.Point(469, 3)
        Me.btnClipboard.Name = "btnClipboard"
        Me.btnClipboard.Size = New System.Drawing.Size(44, 23)
        Me.btnClipboard.TabIndex = 1
        Me.btnClipboard.Text = "Paste"
        Me.ToolTip1.SetToolTip(Me.btnClipboard, "Paste from Clipboard")
        Me.btnClipboard.UseVisualStyleBackColor = True
        '
        'cbMonitors
        '
        Me.cbMonitors.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbMonitors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMonitors.FormattingEnabled = True
        Me.cbMonitors.Location = New System.Drawing.Point(253, 4)
        Me.cbMonitors.Name = "cbMonitors"
        Me.cbMonitors.Size = New System.Drawing.Size(121, 21)
        Me.cbMonitors.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cbMonitors, "Select your display device")
        Me.cbMonitors.Visible = False
        '
        'cbKeepImage
        '
        Me.cbKeepImage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbKeepImage.AutoSize = True
        Me.cbKeepImage.Checked = True
        Me.cbKeepImage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbKeepImage.Location = New System.Drawing.Point(380, 6)
        Me.cbKeepImage.Name = "cbKeepImage"
        Me.cbKeepImage.Size = New System.Drawing.Size(83, 17)
        Me.cbKeepImage.TabIndex = 7
        Me.cbKeepImage.Text = "Keep Image"
        Me.ToolTip1.SetToolTip(Me.cbKeepImage, "Keep image in memory when closing action editor Window")
        Me.cbKeepImage.UseVisualStyleBackColor = True
        '
        'TimerShowZoom
        '
        Me.TimerShowZoom.Interval = 50
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(623, 358)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 7
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pbZoom, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblColor, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbMonitors, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnClipboard, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbKeepImage, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblCoords, 6, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(617, 29)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Color"
        '
        'lblColor
        '
        Me.lblColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblColor.BackColor = System.Drawing.Color.White
        Me.lblColor.Location = New System.Drawing.Point(41, 4)
        Me.lblColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(179, 21)
        Me.lblColor.TabIndex = 3
        Me.lblColor.Text = "R=000  G=000  B=000 (#000000)"
        Me.lblColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCoords
        '
        Me.lblCoords.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCoords.AutoSize = True
        Me.lblCoords.Location = New System.Drawing.Point(559, 8)
        Me.lblCoords.Name = "lblCoords"
        Me.lblCoords.Size = New System.Drawing.Size(55, 13)
        Me.lblCoords.TabIndex = 5
        Me.lblCoords.Text = "x: 0 / y: 0"
        '
        'PixelFromScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(647, 382)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(663, 409)
        Me.Name = "PixelFromScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Get pixel from screenshot"
        CType(Me.pbScreenShot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel.ResumeLayout(False)
        CType(Me.pbZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbScreenShot As PictureBox
    Friend WithEvents Panel As Panel
    Friend WithEvents lblHelp As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents pbZoom As PictureBox
    Friend WithEvents TimerShowZoom As Timer
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents lblColor As Label
    Friend WithEvents cbMonitors As ComboBox
    Friend WithEvents lblCoords As Label
    Friend WithEvents btnClipboard As Button
    Friend WithEvents cbKeepImage As CheckBox
End Class
