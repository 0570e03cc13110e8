''' <summary>
''' Dialog for choosing whether a step minimizes, restores or toggles the program's own window.
''' Unlike AddIfElseIf or AddMouse it stores nothing itself: OK puts the GetMinRestToggle code into
''' Tag for the caller to read, and SetRadioButtons loads a stored code before showing.
''' </summary>
Public Class AddMiniMaxiMain
  Public AddNew As Boolean

  Private Sub AddMiniMaxiMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    If AddNew Then
      Me.Text = "Add minimize/restore VoiceMacro window"
    Else
      Me.Text = "Edit minimize/restore VoiceMacro window"
    End If
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    ' Setting DialogResult closes the modal dialog once this handler returns, so Tag is filled in
    ' before the caller reads it.
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    ' Callers read Tag after ShowDialog returns OK.
    Me.Tag = GetMinRestToggle()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  ''' <summary>
  ''' Returns minimize 0, restore 1, toggle 2.
  ''' </summary>
  Public Function GetMinRestToggle() As Int16
    If rbRestore.Checked = True Then
      Return 1
    ElseIf rbToggle.Checked = True Then
      Return 2
    End If
    Return 0
  End Function

  ''' <summary>
  ''' Values other than 0, 1 or 2 leave the current choice unchanged.
  ''' </summary>
  Public Sub SetRadioButtons(value As Int16)
    If value = 0 Then rbMinimize.Checked = True
    If value = 1 Then rbRestore.Checked = True
    If value = 2 Then rbToggle.Checked = True
  End Sub

End Class
