Option Strict On

Imports System.Windows.Forms

Public Class RemapControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub dudNewController_SelectedItemChanged(sender As Object, e As EventArgs) Handles dudNewController.SelectedItemChanged
        lblNewControllerName.Text = RemapControllers.GetControllerName(dudNewController.Text)
    End Sub
End Class

Public Class DomainUpDownUpDownFix : Inherits DomainUpDown
    'Workaround to UpDown not being able to count up past reaching the end without going out of bounds
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        Dim handledArgs As HandledMouseEventArgs = TryCast(e, HandledMouseEventArgs)
        ' Marking the event handled stops Windows passing the wheel on to the parent control.
        If handledArgs IsNot Nothing Then handledArgs.Handled = True
        ' MyBase is never called, so each event moves exactly one item whatever its Delta,
        ' stopping at either end.
        If e.Delta > 0 Then
            ' user spun the wheel forward
            If (Me.SelectedIndex > 0) Then
                ' Forward lowers the index, like the up arrow.
                Me.SelectedIndex -= 1
            End If
        ElseIf e.Delta < 0 Then
            ' user spun the wheel backwards
            If Me.SelectedIndex < Me.Items.Count - 1 Then
                Me.SelectedIndex += 1
            End If
        End If
    End Sub
End Class
