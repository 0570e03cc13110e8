' Lets the user pick an HTML export template and confirm. Each showing rescans the HTMLExport
' folder for VMhtmlExport*.* files, adding names to the combo box and extensions to Extensions in
' the same order, so one index serves both. Export closes with OK; a missing folder or no
' templates closes with Cancel.
Imports System.IO

Public Class HTMLExport
    Public Extensions As New List(Of String)

    Private Sub HTMLExport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim recentSel As Integer = cbTemplates.SelectedIndex
        cbTemplates.Items.Clear()
        ' Both lists are cleared together to keep their indexes aligned across repeated showings.
        Extensions.Clear()
        If Not IO.Directory.Exists(Main.MyStartupPath & "HTMLExport") Then
            MsgBox("Could not find HTMLExport folder in Datadirectory!" & vbCrLf & "Make sure this folder exists and has at least 1 template in it (VMhtmlExport*.*)", MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
            DialogResult = DialogResult.Cancel
            Close()
            Return
        End If
        Dim datapath = Main.MyStartupPath & "HTMLExport"
        Dim di As New IO.DirectoryInfo(datapath)
        For Each fl As FileInfo In di.GetFiles("VMhtmlExport*.*")
            ' Dropping the 12-character prefix lists VMhtmlExportDefault.html as Default, with
            ' .html stored in Extensions.
            cbTemplates.Items.Add(Path.GetFileNameWithoutExtension(fl.Name).Substring(12))
            Extensions.Add(Path.GetExtension(fl.Name))
        Next
        If cbTemplates.Items.Count = 0 Then
            MsgBox("Could not find a template in HTMLExport folder!" & vbCrLf & "Make sure there is at least 1 template in it (VMhtmlExport*.*)", MsgBoxStyle.OkOnly, "VoiceMacro - Error!")
            DialogResult = DialogResult.Cancel
            Close()
        Else
            ' An index outside the new list, including -1 on first showing, falls back to the
            ' first template.
            If recentSel > 0 And recentSel < cbTemplates.Items.Count Then
                cbTemplates.SelectedIndex = recentSel
            Else
                cbTemplates.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub Export_Button_Click(sender As Object, e As EventArgs) Handles Export_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub cbDescToCommand_CheckedChanged(sender As Object, e As EventArgs) Handles cbDescToCommand.CheckedChanged
        If cbDescToCommand.Checked Then
            cbUseTags.Enabled = True
        Else
            ' Unchecking also clears the tag option so it never stays set while disabled.
            cbUseTags.Enabled = False
            cbUseTags.Checked = False
        End If
    End Sub
End Class
