''' <summary>
''' Modal dialog whose OK and Cancel buttons set DialogResult and close, giving the opener the
''' user's choice. Import options cascade: cbReplaceWithSameNames is enabled only while
''' rbImportChoice3 is selected, and cbKeepOldGUID only while that checkbox is also checked.
''' </summary>
Public Class DialogImport
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub rbImportChoice3_CheckedChanged(sender As Object, e As EventArgs) Handles rbImportChoice3.CheckedChanged
        ' Disabling only greys the checkboxes out. Their Checked values stay as they were.
        If rbImportChoice3.Checked Then
            cbReplaceWithSameNames.Enabled = True

            If cbReplaceWithSameNames.Checked Then
                cbKeepOldGUID.Enabled = True
            Else
                cbKeepOldGUID.Enabled = False
            End If

        Else
            cbReplaceWithSameNames.Enabled = False
            cbKeepOldGUID.Enabled = False
        End If
    End Sub

    Private Sub cbReplaceWithSameNames_CheckedChanged(sender As Object, e As EventArgs) Handles cbReplaceWithSameNames.CheckedChanged
        ' Mirrors the nested check in rbImportChoice3_CheckedChanged.
        If cbReplaceWithSameNames.Checked Then
            cbKeepOldGUID.Enabled = True
        Else
            cbKeepOldGUID.Enabled = False
        End If
    End Sub
End Class
