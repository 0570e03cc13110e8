' Handles the profile editor's add, edit and save buttons and builds readable text for keyboard,
' mouse and controller bindings. Saving copies the working CurrentProfiles array, with every
' profile's Commands cloned one by one, into Main._Profiles. It then copies the default and global
' profile choices into Main._AppConfig and calls Main.SaveData. The two description functions
' build their strings from flag fields, and onlyValues drops the leading label.
Imports System.Drawing
Imports System.Windows.Forms
Imports VoiceMacro.Modules
Partial Public Class ProfilesMacros
    Inherits System.Windows.Forms.Form

    Private Sub btnAddProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddProfile.Click
        Dim frm = AddProfile
        ' The AddProfile dialog is shown modally with AddNew set to True, while the edit handler
        ' below sets it to False.
        frm.AddNew = True
        frm.ShowDialog(Me)
    End Sub


    ''' <summary>
    ''' Also runs when the target window label is clicked, and exits early when no profile is named
    ''' or the working list is empty.
    ''' </summary>
    Private Sub btnEditProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditProfile.Click, lblTargetWindow.Click

        If cbProfiles.Text = "" Then
            Exit Sub
        End If
        If CurrentProfiles.Length = 0 Then
            Exit Sub
        End If

        Dim frm = AddProfile
        frm.AddNew = False
        frm.ShowDialog(Me)
        ' CurrentProfiles is checked again after the modal dialog returns, and if it is now empty
        ' the macro grid is cleared so no stale rows remain.
        If CurrentProfiles.Count = 0 Then
            dgMacros.Rows.Clear()
        End If
    End Sub


    Public Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click

        If CurrentProfiles.Length > 0 Then
            ' The target array is sized to match, since VB array bounds are upper indexes (Length
            ' - 1).
            Main._Profiles = New Main.VoiceMacroProfile(CurrentProfiles.Length - 1) {}

            For j As Integer = 0 To CurrentProfiles.Length - 1

                Main._Profiles(j) = CurrentProfiles(j).Deepclone

                If CurrentProfiles(j).Commands Is Nothing = False Then
                    ' Commands get a fresh array filled with per-command Deepclone copies, so
                    ' Main's saved profile holds its own Commands array rather than the working
                    ' profile's.
                    Main._Profiles(j).Commands = New Main.Commands(CurrentProfiles(j).Commands.Length - 1) {}
                    For i = 0 To CurrentProfiles(j).Commands.Length - 1
                        Main._Profiles(j).Commands(i) = CurrentProfiles(j).Commands(i).Deepclone
                    Next
                End If
            Next
        Else

            ' An empty working list is saved as Nothing rather than as an empty array.
            Main._Profiles = Nothing
        End If

        Main._AppConfig.DefaultProfile = DefaultProfile
        Main._AppConfig.GlobalProfile = GlobalProfile

        Main.LastNextEvent = DateTime.MinValue
        Main.SaveData()

        ' Without Control held, the form closes and profile switching is re-enabled. With Control
        ' held, the form stays open, Main is refreshed and a log entry is added. In both cases the
        ' current profile follows the combo selection only when auto profile is off.
        If HasControlPressed = False Then
            Close()
            Main.AllowProfileSwitch = True
            If Main.cbAutoProfile.Checked = False Then
                Main.CurrentProfileIndex = cbProfiles.SelectedIndex
            End If
        Else
            If Main.cbAutoProfile.Checked = False Then
                Main.CurrentProfileIndex = cbProfiles.SelectedIndex
            End If
            Main.UpdateMe()
            Main.AddLogEntry("Profile(s) saved", Color.Black, "-1", "i", "Profile(s) saved")
        End If

    End Sub


    Public Function GetShortCutDesc(ByVal ShortCut As Main.ShortCut, Optional ByVal onlyValues As Boolean = False) As String

        Dim ReturnString As String = ""

        If onlyValues = False Then ReturnString = "Key: "

        Dim multiClick As Boolean = False

        ' When only modifiers are set and no key, button or scroll is, the click count goes first.
        ' Otherwise it is placed after the modifiers below. Click counts above 3 add no prefix.
        If ShortCut.Key = Keys.None And ShortCut.lButton = False And ShortCut.rButton = False And ShortCut.mButton = False And ShortCut.xButton1 = False And ShortCut.xButton2 = False And ShortCut.ScrollUp = False And ShortCut.ScrollDown = False And ShortCut.ScrollLeft = False And ShortCut.ScrollRight = False And ShortCut.Clicks > 1 Then
            multiClick = True
            Select Case ShortCut.Clicks
                Case 2
                    ReturnString += "(2x) "
                Case 3
                    ReturnString += "(3x) "
            End Select
        End If

        If ShortCut.Alt = True Then ReturnString += "lAlt + "

        If ShortCut.lShift = True Then ReturnString += "lShift + "

        If ShortCut.lCTRL = True Then ReturnString += "lCTRL + "

        If ShortCut.LWin = True Then ReturnString += "lWIN + "

        If ShortCut.ALTGR = True Then ReturnString += "rAlt + "

        If ShortCut.rShift = True Then ReturnString += "rShift + "

        If ShortCut.rCTRL = True Then ReturnString += "rCTRL + "

        If ShortCut.RWin = True Then ReturnString += "rWIN + "

        If ShortCut.Clicks > 1 And multiClick = False Then
            Select Case ShortCut.Clicks
                Case 2
                    ReturnString += "(2x) "
                Case 3
                    ReturnString += "(3x) "
            End Select
        End If

        ' For example, lAlt with a key and OnKeyAction 1 gives "Key: lAlt + " followed by the
        ' KEYCODES_TEXT entry for the key and " (down)".
        If ShortCut.Key <> Keys.None Then ReturnString += Main.KEYCODES_TEXT(ShortCut.Key)

        If ShortCut.lButton = True Then ReturnString += "Mouse lButton"
        If ShortCut.rButton = True Then ReturnString += "Mouse rButton"
        If ShortCut.mButton = True Then ReturnString += "Mouse mButton"
        If ShortCut.xButton1 = True Then ReturnString += "Mouse xButton1"
        If ShortCut.xButton2 = True Then ReturnString += "Mouse xButton2"

        If ShortCut.ScrollUp = True Then ReturnString += "Mouse ScrollUp"
        If ShortCut.ScrollDown = True Then ReturnString += "Mouse ScrollDown"
        If ShortCut.ScrollLeft = True Then ReturnString += "Mouse ScrollLeft"
        If ShortCut.ScrollRight = True Then ReturnString += "Mouse ScrollRight"

        If ReturnString.StartsWith(" + ") Then ReturnString = ReturnString.Substring(3)
        ' Drops the trailing separator left when only modifiers are set, so "Key: lCTRL + "
        ' becomes "Key: lCTRL".
        If ReturnString.EndsWith(" + ") Then ReturnString = Strings.Left(ReturnString, ReturnString.Length - 3)

        Select Case ShortCut.OnKeyAction
            Case 1
                ReturnString += " (down)"
            Case 2
                ReturnString += " (up)"
        End Select

        ' Only reached with an empty string when onlyValues is True, because otherwise the "Key: "
        ' label is already present.
        If ReturnString = "" Then ReturnString = "None"
        Return ReturnString
    End Function


    Public Function GetControllerDesc(ByVal JoyGpad As Main.Controller, Optional ByVal onlyValues As Boolean = False) As String

        Dim ReturnString As String = ""

        If onlyValues = False Then ReturnString = "Controller: "

        If JoyGpad = Nothing Then
            ReturnString += "None"
            Return ReturnString
        End If

        Select Case JoyGpad.Clicks
            Case 2
                ReturnString += "(2x) "
            Case 3
                ReturnString += "(3x) "
        End Select


        ' The modifier button is written before the main button, and both are tagged with the au
        ' value as an integer, e.g. "C1 <modifier> + C1 <button>".
        If JoyGpad.ControllerModifier > 0 Then
            ReturnString += "C" & CStr(CInt(JoyGpad.au)) & " " & GetButtonDesc(JoyGpad.ButtonModifier, True) & " + "
        End If
        ReturnString += "C" & CStr(CInt(JoyGpad.au)) & " " & GetButtonDesc(JoyGpad.Button, True)

        ' OnBtnAction 1 appends nothing, and only 2 adds " (up)".
        Select Case JoyGpad.OnBtnAction
            Case 1

            Case 2
                ReturnString += " (up)"
        End Select

        Return ReturnString

    End Function

End Class
