<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnButton1 = New System.Windows.Forms.Button()
        Me.btnButton2 = New System.Windows.Forms.Button()
        Me.btnButton3 = New System.Windows.Forms.Button()
        Me.lblText = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TimerTimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnButton1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnButton2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnButton3, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(45, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 5, 8, 5)
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(191, 41)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnButton1
        '
        Me.btnButton1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnButton1.AutoSize = True
        Me.btnButton1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnButton1.Location = New System.Drawing.Point(3, 8)
        Me.btnButton1.Name = "btnButton1"
        Me.btnButton1.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnButton1.Size = New System.Drawing.Size(55, 25)
        Me.btnButton1.TabIndex = 0
        Me.btnButton1.Text = "Button1"
        '
        'btnButton2
        '
        Me.btnButton2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnButton2.AutoSize = True
        Me.btnButton2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnButton2.Location = New System.Drawing.Point(64, 8)
        Me.btnButton2.Name = "btnButton2"
        Me.btnButton2.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnButton2.Size = New System.Drawing.Size(55, 25)
        Me.btnButton2.TabIndex = 1
        Me.btnButton2.Text = "Button2"
        '
        'btnButton3
        '
        Me.btnButton3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnButton3.AutoSize = True
        Me.btnButton3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnButton3.Location = New System.Drawing.Point(125, 8)
        Me.btnButton3.Name = "btnButton3"
        Me.btnButton3.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnButton3.Size = New System.Drawing.Size(55, 25)
        Me.btnButton3.TabIndex = 2
        Me.btnButton3.Text = "Button3"
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.BackColor = System.Drawing.SystemColors.Window
        Me.lblText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblText.Location = New System.Drawing.Point(0, 0)
        Me.lblText.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lblText.Name = "lblText"
        Me.lblText.Padding = New System.Windows.Forms.Padding(8, 23, 8, 15)
        Me.lblText.Size = New System.Drawing.Size(72, 51)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Dialogtext"
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(239, 47)
        Me.Panel1.TabIndex = 2
        '
        'TimerTimeOut
        '
        Me.TimerTimeOut.Interval = 1
        '
        'Dialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(239, 101)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DialogTitle"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnButton1 As Button
    Friend WithEvents btnButton3 As Button
    Friend WithEvents btnButton2 As Button
    Friend WithEvents lblText As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TimerTimeOut As Timer
End Class
