Class ToolStripEx : Inherits ToolStrip
    ' Required: two of ToolStrip's constructors take no arguments.
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Gives the tool strip focus when a mouse button activates it.</summary>
    ''' <param name="m">The message to be received.</param>
    ''' <remarks>Overrides the WndProc method within the ToolStrip.</remarks>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' 33 is the Windows WM_MOUSEACTIVATE message.
        Const WM_MOUSEACTIVATE As Integer = 33

        Try
            ' Are we receiving a message that has just triggered a mouse button press?
            ' If the component control is sensitive to focus, then it has the ability to
            ' set the focus to itself, so we need to reassign focus.
            If (m.Msg = WM_MOUSEACTIVATE) _
                AndAlso (Me.CanFocus) AndAlso (Not Me.Focused) Then
                ' Assign focus to the control.
                Me.Focus()
            End If

            ' The base handler still runs after focusing, so the same click also reaches the
            ' toolbar items.
            MyBase.WndProc(m)

        Catch ex As Exception
            ' Pass the exception on so the failed action is reported.
            Throw

        End Try

    End Sub
End Class
