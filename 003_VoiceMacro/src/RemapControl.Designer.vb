Imports System.Windows.Forms
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RemapControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.tpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblControllerID = New System.Windows.Forms.Label()
        Me.lblNewControllerName = New System.Windows.Forms.Label()
        Me.dudNewController = New VoiceMacro.DomainUpDownUpDownFix()
        Me.tpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpMain
        '
        Me.tpMain.AutoSize = True
        Me.tpMain.ColumnCount = 3
        Me.tpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tpMain.Controls.Add(Me.lblControllerID, 0, 0)
        Me.tpMain.Controls.Add(Me.lblNewControllerName, 2, 0)
        Me.tpMain.Controls.Add(Me.dudNewController, 1, 0)
        Me.tpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tpMain.Location = New System.Drawing.Point(0, 0)
        Me.tpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tpMain.Name = "tpMain"
        Me.tpMain.RowCount = 1
        Me.tpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tpMain.Size = New System.Drawing.Size(454, 27)
        Me.tpMain.TabIndex = 0
        '
        'lblControllerID
        '
        Me.lblControllerID.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblControllerID.AutoSize = True
        Me.lblControllerID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblControllerID.Location = New System.Drawing.Point(43, 7)
        Me.lblControllerID.Margin = New System.Windows.Forms.Padding(0)
        Me.lblControllerID.Name = "lblControllerID"
        Me.lblControllerID.Size = New System.Drawing.Size(14, 13)
        Me.lblControllerID.TabIndex = 0
        Me.lblControllerID.Text = "1"
        '
        'lblNewControllerName
        '
        Me.lblNewControllerName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNewControllerName.AutoSize = True
        Me.lblNewControllerName.Location = New System.Drawing.Point(250, 7)
        Me.lblNewControllerName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNewControllerName.Name = "lblNewControllerName"
        Me.lblNewControllerName.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblNewControllerName.Size = New System.Drawing.Size(48, 13)
        Me.lblNewControllerName.TabIndex = 5
        Me.lblNewControllerName.Text = "(ignore)"
        '
        'dudNewController
        '
        Me.dudNewController.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dudNewController.Items.Add("ignore")
        Me.dudNewController.Location = New System.Drawing.Point(100, 3)
        Me.dudNewController.Margin = New System.Windows.Forms.Padding(0)
        Me.dudNewController.Name = "dudNewController"
        Me.dudNewController.Size = New System.Drawing.Size(150, 21)
        Me.dudNewController.TabIndex = 4
        Me.dudNewController.Text = "ignore"
        Me.dudNewController.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RemapControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.Controls.Add(Me.tpMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "RemapControl"
        Me.Size = New System.Drawing.Size(454, 27)
        Me.tpMain.ResumeLayout(False)
        Me.tpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tpMain As TableLayoutPanel
    Friend WithEvents lblControllerID As Label
    Friend WithEvents lblNewControllerName As Label
    Friend WithEvents dudNewController As DomainUpDownUpDownFix
End Class
