''' <summary>
''' Lets the user choose one of three modes and encodes the choice as an Int16: stop is 0, start is
''' 1 and toggle is 2. A caller can preselect a mode with SetRadioButtons. When OK is clicked, the
''' chosen code is stored in Tag alongside the dialog result. Each CheckedChanged handler clears the
''' other two buttons, so at most one stays checked.
''' </summary>
Public Class AddStartStop
  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    ' The caller reads Tag after the dialog returns OK to get the selected code.
    Me.Tag = GetStartStopToggle()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub rbStart_CheckedChanged(sender As Object, e As EventArgs) Handles rbStart.CheckedChanged
    If rbStart.Checked = True Then
      rbStop.Checked = False
      rbToggle.Checked = False
    End If
  End Sub

  Private Sub rbStop_CheckedChanged(sender As Object, e As EventArgs) Handles rbStop.CheckedChanged
    If rbStop.Checked = True Then
      rbStart.Checked = False
      rbToggle.Checked = False
    End If
  End Sub

  Private Sub rbToggle_CheckedChanged(sender As Object, e As EventArgs) Handles rbToggle.CheckedChanged
    If rbToggle.Checked = True Then
      rbStart.Checked = False
      rbStop.Checked = False
    End If
  End Sub

  ''' <summary>
  ''' If no button is checked, control falls past every branch and the Int16 default of 0 is
  ''' returned, the same value as stop.
  ''' </summary>
  Public Function GetStartStopToggle() As Int16
    If rbStop.Checked = True Then
      Return 0
    ElseIf rbStart.Checked = True Then
      Return 1
    ElseIf rbToggle.Checked = True Then
      Return 2
    End If

  End Function

  ''' <summary>
  ''' A value other than 0, 1 or 2 changes no button and leaves the current selection in place.
  ''' </summary>
  Public Sub SetRadioButtons(value As Int16)
    If value = 0 Then
      rbStop.Checked = True
    End If
    If value = 1 Then
      rbStart.Checked = True
    End If
    If value = 2 Then
      rbToggle.Checked = True
    End If
  End Sub

End Class
