<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OSD
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TimerDelay = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDispose = New System.Windows.Forms.Timer(Me.components)
        Me.TimerToFront = New System.Windows.Forms.Timer(Me.components)
        Me.TimerFade = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'TimerDelay
        '
        Me.TimerDelay.Interval = 1600
        '
        'TimerDispose
        '
        Me.TimerDispose.Interval = 3600000
        '
        'TimerToFront
        '
        Me.TimerToFront.Interval = 1500
        '
        'TimerFade
        '
        Me.TimerFade.Interval = 9
        '
        'OSD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(450, 70)
        Me.ControlBox = False
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(10, 20)
        Me.Name = "OSD"
        Me.Opacity = 0R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "OSD"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TimerDelay As Timer
    Friend WithEvents TimerDispose As Timer
    Friend WithEvents TimerToFront As Timer
    Friend WithEvents TimerFade As Timer
End Class
