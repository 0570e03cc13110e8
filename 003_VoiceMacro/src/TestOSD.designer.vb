<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestOSD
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
        Me.LblOSD = New VoiceMacro.Modules.OutlineLabel()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'LblOSD
        '
        Me.LblOSD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblOSD.BackColor = System.Drawing.Color.Transparent
        Me.LblOSD.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOSD.ForeColor = System.Drawing.Color.Lime
        Me.LblOSD.Location = New System.Drawing.Point(0, 0)
        Me.LblOSD.Margin = New System.Windows.Forms.Padding(0)
        Me.LblOSD.Name = "LblOSD"
        Me.LblOSD.Size = New System.Drawing.Size(450, 42)
        Me.LblOSD.TabIndex = 0
        Me.LblOSD.Tag = "Text 1"
        Me.LblOSD.Text = "OSD Text 1"
        Me.LblOSD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer2
        '
        Me.Timer2.Interval = 1500
        '
        'TestOSD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.DarkGreen
        Me.ClientSize = New System.Drawing.Size(450, 70)
        Me.Controls.Add(Me.LblOSD)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimumSize = New System.Drawing.Size(10, 20)
        Me.Name = "TestOSD"
        Me.Opacity = 0.8R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "OSD"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LblOSD As Modules.OutlineLabel
    Friend WithEvents Timer2 As Timer
End Class
